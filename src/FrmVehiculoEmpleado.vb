''' <summary>
''' Picks a vehicle assigned to an employee of the user's branches (ConsultasActivos.TraerVehiculosEmpleados),
''' filtered by driver, vehicle and plates. Aceptar or a double click leaves the vehicle, its driver,
''' plates and last odometer in the public fields; closing without a choice leaves Id_Responsable = "-1".
''' </summary>
Public Class FrmVehiculoEmpleado

    Public Id_Responsable As String = "-1"
    Public Nom_Responsable As String = ""
    Public Id_Vehiculo As String = ""
    Public Nombre_Vehiculo As String = ""
    Public Placas As String = ""
    Public Odometro_Ant As String = ""
    Private _consActivos As New ConsultasActivos()

    Private Sub FrmVehiculoEmpleado_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Buscar()
        ActiveControl = txtEmpleado
    End Sub

    Private Sub Buscar()
        Grid.DataSource = _consActivos.TraerVehiculosEmpleados(txtEmpleado.Text.Trim, txtVehiculo.Text.Trim, txtPlacas.Text.Trim)
    End Sub

    Private Sub CmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' One handler serves all three filter boxes. Suppressing the key press means Enter only runs
    ''' the search and is not passed on to the text box.
    ''' </summary>
    Private Sub Filtro_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtEmpleado.KeyDown, txtVehiculo.KeyDown, txtPlacas.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Buscar()
        End If
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        ' With no rows there is no current row, so this check must run before any cell is read.
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona un vehículo de la lista", MsgBoxStyle.Exclamation, "Seleccion de Vehículo")
            Exit Sub
        End If
        Dim Fila As DataGridViewRow = Grid.CurrentRow
        ' The cells are read by column name, so these names must match the columns returned by
        ' TraerVehiculosEmpleados. Values come from the current row.
        Id_Vehiculo = Fila.Cells("Id_Vehiculo").Value.ToString.Trim
        Id_Responsable = Fila.Cells("Id_Empleado").Value.ToString.Trim
        Nom_Responsable = Fila.Cells("Conductor").Value.ToString.Trim
        Nombre_Vehiculo = Fila.Cells("Vehiculo").Value.ToString.Trim
        Placas = Fila.Cells("Placas").Value.ToString.Trim
        Odometro_Ant = Fila.Cells("Kilometraje").Value.ToString.Trim
        ' All public fields are filled before closing, so the caller can read them once the form
        ' has closed.
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' A header double-click has a RowIndex of -1 and is ignored. Otherwise the Accept handler
        ' is reused, which reads the row the double-click made current.
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

End Class
