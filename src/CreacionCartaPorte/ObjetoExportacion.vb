' Pairs a traslado key with a carta porte key. The constructor sets both, and they stay writable
' through their public properties.
Option Strict Off

Namespace CreacionCartaPorte
Public Class ObjetoExportacion
    Public Property LlaveGeneradaTraslado As String
    Public Property LlaveGeneradaCartaPorte As String

    Public Sub New(ByVal llaveGeneradaTraslado As String, ByVal llaveGeneradaCartaPorte As String)
        Me.LlaveGeneradaTraslado = llaveGeneradaTraslado
        Me.LlaveGeneradaCartaPorte = llaveGeneradaCartaPorte
    End Sub
End Class
End Namespace
