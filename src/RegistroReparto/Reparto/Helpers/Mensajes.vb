Namespace RegistroReparto.Reparto.Helpers

    ''' <summary>
    ''' The texts of the screens' messages, by key.
    ''' </summary>
    Public Class Mensajes

        ''' <summary>The text of a message key; the key itself when it has none.</summary>
        Public Shared Function ObtenerMensaje(ByVal sClave As String) As String
            Select Case sClave
                Case "RENGLON_NO_SEL"
                    Return "Selecciona un renglon de la lista e intenta de nuevo"
            End Select
            Return sClave
        End Function

    End Class

End Namespace
