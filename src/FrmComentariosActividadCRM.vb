Imports System.Data.SqlClient

''' <summary>
''' The comments of one CRM activity (CrmActividadesDet), whose id the caller puts in
''' TxtIdActividad before showing it. Showing them marks as LEIDO those that other users wrote;
''' Aceptar adds the comment written, PENDIENTE until the other side reads it.
''' </summary>
Public Class FrmComentariosActividadCRM

    Private Sub FrmComentariosActividadCRM_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim Cmd As New SqlCommand("Update CrmActividadesDet Set Estatus = 'LEIDO' Where Id_Actividad = @Id_Actividad And Id_Usuario <> @Id_Usuario And Estatus = 'PENDIENTE'", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Actividad", CLng(Val(TxtIdActividad.Text)))
        Cmd.Parameters.AddWithValue("@Id_Usuario", Trim(Glb_Usuario))
        Cmd.ExecuteNonQuery()

        Cmd = New SqlCommand("Select Fum, Id_Usuario, Comentario, Estatus From CrmActividadesDet Where Id_Actividad = @Id_Actividad Order By Fum", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Actividad", CLng(Val(TxtIdActividad.Text)))
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Dt)
        End Using
        GridComentarios.DataSource = Dt
        ActiveControl = TxtComentario
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Trim(TxtComentario.Text) = "" Then
            MsgBox("Escribe el Comentario de la Actividad", MsgBoxStyle.Exclamation, "Comentario Vacio")
            TxtComentario.Focus()
            Exit Sub
        End If
        AgregaComentarioActividadCRM(TxtIdActividad.Text, TxtComentario.Text)
        Close()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

End Class
