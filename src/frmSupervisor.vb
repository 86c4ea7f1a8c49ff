Imports System.Data.SqlClient

''' <summary>
''' Asks for a supervisor's user and password before a protected operation. On success it sets
''' Supervisor to "SI" and Glb_Reg_Supervisor to the supervisor's user; otherwise Supervisor is
''' "NO". A supervisor is an active user of Gob_Usuarios with the SUPERVISOR or ADMINISTRADOR
''' profile; when the caller puts a permission in txtPermisoAutorizacion, the supervisor must
''' also hold it in Gob_UsuariosPermisos.
''' </summary>
Public Class frmSupervisor

    Private Sub frmSupervisor_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Supervisor = "NO"
        Glb_Reg_Supervisor = ""
        txtUsuario.Text = ""
        txtPassword.Text = ""
        LblPermiso.Visible = txtPermisoAutorizacion.Text.Trim.Length > 0
        txtPermisoAutorizacion.Visible = LblPermiso.Visible
        ActiveControl = txtUsuario
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If txtUsuario.Text.Trim.Length = 0 Or txtPassword.Text.Length = 0 Then
            MsgBox("Captura el Usuario y la Contraseña del Supervisor", MsgBoxStyle.Exclamation, "Datos Incompletos")
            txtUsuario.Focus()
            Exit Sub
        End If

        Dim Sql As String = "Select Count(*) From Gob_Usuarios U Where U.Usuario = @Usuario And U.Password = @Password And U.Estatus = 'ACTIVO'" &
                            " And U.Perfil In ('SUPERVISOR', 'ADMINISTRADOR')"
        If txtPermisoAutorizacion.Text.Trim.Length > 0 Then
            Sql &= " And Exists (Select 1 From Gob_UsuariosPermisos P Where P.Id_Usuario = U.Usuario And P.TipoPermiso = @Permiso)"
        End If
        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Usuario", txtUsuario.Text.Trim)
        Cmd.Parameters.AddWithValue("@Password", txtPassword.Text)
        If txtPermisoAutorizacion.Text.Trim.Length > 0 Then Cmd.Parameters.AddWithValue("@Permiso", txtPermisoAutorizacion.Text.Trim)

        If CInt(Cmd.ExecuteScalar()) = 0 Then
            MsgBox("Usuario o Contraseña de Supervisor no validos" & If(txtPermisoAutorizacion.Text.Trim.Length > 0, ", o sin el permiso " & txtPermisoAutorizacion.Text.Trim, ""),
                   MsgBoxStyle.Critical, "Autorizacion Denegada")
            txtPassword.Text = ""
            txtPassword.Focus()
            Exit Sub
        End If

        Supervisor = "SI"
        Glb_Reg_Supervisor = txtUsuario.Text.Trim
        Close()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Supervisor = "NO"
        Close()
    End Sub

    ' The permission asked for holds for this showing only.
    Private Sub frmSupervisor_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        txtPermisoAutorizacion.Text = ""
    End Sub

End Class
