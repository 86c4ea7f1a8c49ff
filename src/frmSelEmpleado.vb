Imports System.Data.SqlClient

''' <summary>
''' Picks an active employee by number or name. Aceptar or a double click leaves its number in
''' iId_EmpleadoSel and its name in sNombreEmpleadoSel; Cancelar leaves both empty.
''' </summary>
Public Class frmSelEmpleado

    Private bAceptado As Boolean

    Private Sub frmSelEmpleado_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        bAceptado = False
        Buscar()
        ActiveControl = txtBuscar
    End Sub

    Private Sub Buscar()
        Dim Cmd As New SqlCommand("Select Id_Empleado, Nombre, Id_Sucursal From Nom_Empleados Where Estatus = 'ACTIVO' And (Cast(Id_Empleado As varchar(20)) Like @Buscar Or Nombre Like @Buscar) Order By Nombre", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Buscar", "%" & txtBuscar.Text.Trim & "%")
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Dt)
        End Using
        Grid.DataSource = Dt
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
            MsgBox("Selecciona un Empleado de la lista", MsgBoxStyle.Exclamation, "Seleccion de Empleado")
            Exit Sub
        End If
        iId_EmpleadoSel = Grid.CurrentRow.Cells(0).Value.ToString.Trim
        sNombreEmpleadoSel = Grid.CurrentRow.Cells(1).Value.ToString.Trim
        bAceptado = True
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

    Private Sub frmSelEmpleado_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not bAceptado Then iId_EmpleadoSel = "" : sNombreEmpleadoSel = ""
    End Sub

End Class
