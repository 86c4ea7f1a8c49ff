''' <summary>
''' Picks an active employee of the user's branches by number or name (ConsultasActivos.TraerEmpleados).
''' Aceptar or a double click leaves the employee in id_empl and id_nomEmpl; closing without a
''' choice leaves id_empl = "-1".
''' </summary>
Public Class FrmModalEmpleado

    Public id_empl As String = "-1"
    Public id_nomEmpl As String = ""
    Private _consActivos As New ConsultasActivos()

    Private Sub FrmModalEmpleado_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Buscar()
        ActiveControl = txtBuscar
    End Sub

    Private Sub Buscar()
        Dim Texto As String = txtBuscar.Text.Trim
        ' A number searches by employee number, any other text by name.
        If IsNumeric(Texto) Then
            Grid.DataSource = _consActivos.TraerEmpleados(Texto, "")
        Else
            Grid.DataSource = _consActivos.TraerEmpleados("", Texto)
        End If
    End Sub

    Private Sub CmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdBuscar.Click
        Buscar()
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Buscar()
        End If
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona un empleado de la lista", MsgBoxStyle.Exclamation, "Seleccion de Empleado")
            Exit Sub
        End If
        id_empl = Grid.CurrentRow.Cells("Id_Empleado").Value.ToString.Trim
        id_nomEmpl = Grid.CurrentRow.Cells("Nombre").Value.ToString.Trim
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

End Class
