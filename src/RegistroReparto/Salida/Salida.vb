Namespace RegistroReparto.Salida
''' <summary>
''' An exit of a vehicle with its operator: km and times of departure and return, the fuel order,
''' the invoices it delivers (DtInfo: factura, folio, cliente, direccion, vendedor, retraso) and
''' its travel expenses.
''' </summary>
Public Class Salida
    Public Property IdSalida As String = String.Empty
    Public Property Sucursal As String = String.Empty
    Public Property IdEmpleado As String = String.Empty
    Public Property KmPrevio As Decimal
    Public Property KmFinal As Decimal
    Public Property FechaSalida As Date
    Public Property FechaLlegada As Date
    Public Property HoraSalida As String = String.Empty
    Public Property HoraLlegada As String = String.Empty
    Public Property UsoPedidoGasolina As Boolean
    Public Property Pedido As String = String.Empty
    Public Property OcurreSalida As Boolean
    Public Property OcurreRetorno As Boolean
    Public Property DtInfo As DataTable
    Public ReadOnly Property Gastos As IList(Of SalidaGasto) = New List(Of SalidaGasto)

    ''' <summary>Adds a travel expense, once.</summary>
    Public Sub GastoAnade(gasto As SalidaGasto)
        If Gastos.Any(Function(g) g.IdSolicitud = gasto.IdSolicitud) Then Exit Sub
        Gastos.Add(gasto)
    End Sub

    Public Sub GastoRemueve(idGasto As String)
        For Each g As SalidaGasto In Gastos.Where(Function(x) x.IdSolicitud = idGasto).ToList()
            Gastos.Remove(g)
        Next
    End Sub
End Class
End Namespace
