Namespace RegistroReparto.Configuracion
''' <summary>
''' One rental of a vehicle (regrep.vehiculosrentaperiodos): open while it has no end date and no
''' purchase order.
''' </summary>
Public Class VehiculoRentaPeriodo
    Public Property IdRenta As Integer
    Public Property IdVehiculo As Integer
    Public Property FechaInicioRenta As Date = Date.Today
    Public Property FechaFinRenta As Date?
    Public Property OrdenCompra As String = String.Empty
End Class
End Namespace
