Imports calvaTix.RegistroReparto.Configuracion

Namespace RegistroReparto.Factura
''' <summary>
''' The configuration of one delivery (Entrega) of a daily request (IdSolicitud): minutes to
''' unload (Service) and to load (Setup), the skills it needs and, when EsEntregaParcial, how much
''' of each article goes.
''' </summary>
Public Class FacturaRepartoConfiguracion
    Public Property IdSolicitud As String = String.Empty
    Public Property Entrega As Integer
    Public Property NombreCliente As String = String.Empty
    Public Property Direccion As String = String.Empty
    Public Property Service As Integer
    Public Property Setup As Integer
    Public Property EsEntregaParcial As Boolean
    Public Property Necesidades As New List(Of Skill)
    Public Property Articulos As New List(Of EntregaParcial)
End Class
End Namespace
