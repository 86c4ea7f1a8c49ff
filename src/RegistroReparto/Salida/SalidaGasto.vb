Namespace RegistroReparto.Salida
''' <summary>A travel-expense request (an order of type GASTO) that an exit carries.</summary>
Public Class SalidaGasto
    Public Property IdSolicitud As String = String.Empty
    Public Property Solicita As String = String.Empty
    Public Property Concepto As String = String.Empty
    Public Property Fecha As Date
End Class
End Namespace
