Namespace RegistroReparto.Reparto.Helpers
''' <summary>
''' The texts of the delivery screens' messages, by key. Some take the name of a field ({0}) and
''' a length ({1}) through String.Format. A key that is not in the table (the screens also ask
''' for "") gives the general message.
''' </summary>
Public Class Mensajes

    Private Const GENERAL As String = "Verifique la información e intente de nuevo."

    Private Shared ReadOnly Tabla As New Dictionary(Of String, String) From {
        {"RENGLON_NO_SEL", "Seleccione un renglón."},
        {"CAMPO_REQUERIDO", "Capture el campo {0}."},
        {"TD_HORA", "El dato del campo {0} no es una hora válida (HH:mm)."},
        {"TD_DECIMAL", "El dato del campo {0} no es un número válido."},
        {"EXCEDE_LONG", "El campo {0} excede la longitud máxima de {1} caracteres."},
        {"EMP_NOEAGLE", "Esta opción solo está disponible para la empresa EAGLE."},
        {"PREGUNTA_RETORNO", "¿Desea registrar el retorno de la salida?"},
        {"SALIDA_NOSALIO", "La salida aún no ha salido."},
        {"SALIDA_OCURETORNO", "La salida ya regresó."},
        {"SALIDA_FACT_NORETR", "La factura no se entregó con retraso."}
    }

    Public Shared Function ObtenerMensaje(clave As String) As String
        Dim texto As String = Nothing
        If clave IsNot Nothing AndAlso Tabla.TryGetValue(clave, texto) Then Return texto
        Return GENERAL
    End Function

End Class
End Namespace
