Namespace RegistroReparto.Factura
''' <summary>
''' One article of an invoice in a delivery: what is pending to deliver and what this delivery
''' takes of it.
''' </summary>
Public Class EntregaParcial
    Public Property IdMovimiento As String = String.Empty
    Public Property RenglonArticulo As Integer
    Public Property Articulo As String = String.Empty
    Public Property Nombre As String = String.Empty
    Public Property Unidad As String = String.Empty
    Public Property CantidadDisponible As Decimal
    Public Property CantidadProgramada As Decimal
End Class
End Namespace
