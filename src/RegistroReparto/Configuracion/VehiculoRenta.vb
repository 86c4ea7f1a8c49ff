Namespace RegistroReparto.Configuracion
''' <summary>
''' A rental vehicle (regrep.vehiculosrenta) with its skills and measures (one of each in the
''' catalogue) and its rentals. Id 0: a new vehicle.
''' </summary>
Public Class VehiculoRenta
    Public Property Id As Integer
    Public Property Sucursal As String = String.Empty
    Public Property Placas As String = String.Empty
    Public Property IdProveedor As Integer
    Public Property IdEmpleado As String = String.Empty
    Public Property Activo As Boolean
    Public Property Skills As New List(Of Skill)
    Public Property Medidas As New List(Of Medida)
    Public Property Rentas As New List(Of VehiculoRentaPeriodo)
End Class
End Namespace
