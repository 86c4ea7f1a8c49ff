Imports System.Data.SqlClient

''' <summary>
''' The machines in which the article of lblArticulo (described in lblDescripcion, both set by
''' the caller) applies, for the current company: the active rows (estatus 1) of
''' Aplicaciones_Art_Maq. Agregar adds a machine picked in frmSelMaquinaria; Quitar sets the
''' selected application's estatus to 0.
''' </summary>
Public Class frmAplicacionArtMaq

    ''' <summary>
    ''' VisibleChanged fires on both show and hide. The grid reloads only when the form becomes
    ''' visible, so it reflects the article the caller put in lblArticulo before showing the form.
    ''' </summary>
    Private Sub frmAplicacionArtMaq_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Visible Then RellenaGrid()
    End Sub

    Private Sub RellenaGrid()
        ' The left join keeps an application even when its machine row is missing; that machine's
        ' columns then come back null. The appended column and join fragments must not reuse the
        ' aliases A and M.
        Dim Cmd As New SqlCommand("Select A.Id_Aplicacion, " & ColumnasMaquinaria &
                                  " From Aplicaciones_Art_Maq A Left Join Maquinaria M On M.Id_Maquinaria = A.Id_Maquinaria" & JoinsMaquinaria &
                                  " Where A.Id_Empresa = @Id_Empresa And A.Articulo = @Articulo And A.Estatus = 1 Order By A.Id_Aplicacion", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(lblArticulo.Text))
        LlenaGridMaquinaria(Grid, Cmd)
    End Sub

    Private Sub CmdAgregar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAgregar.Click
        frmSelMaquinaria.TxtEstatusTaller.Text = "TODOS"
        frmSelMaquinaria.ShowDialog()
        ' A zero id means no machine was picked, so nothing is inserted.
        If iId_MaquinariaSel = 0 Then Exit Sub
        Dim Cmd As New SqlCommand("Insert Into Aplicaciones_Art_Maq (Id_Empresa, Articulo, Id_Maquinaria, Estatus, Fum, Id_Usuario) Values (@Id_Empresa, @Articulo, @Id_Maquinaria, 1, GetDate(), @Id_Usuario)", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(lblArticulo.Text))
        Cmd.Parameters.AddWithValue("@Id_Maquinaria", iId_MaquinariaSel)
        Cmd.Parameters.AddWithValue("@Id_Usuario", Glb_Usuario)
        Cmd.ExecuteNonQuery()
        RellenaGrid()
    End Sub

    Private Sub CmdQuitar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdQuitar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona una Aplicacion de la lista", MsgBoxStyle.Exclamation, "Quitar Aplicacion")
            Exit Sub
        End If
        ' Removal is a soft delete. The row stays in the table, and estatus 0 drops it from
        ' RellenaGrid's filter, while Fum and Id_Usuario record when and by whom.
        Dim Cmd As New SqlCommand("Update Aplicaciones_Art_Maq Set Estatus = 0, Fum = GetDate(), Id_Usuario = @Id_Usuario Where Id_Aplicacion = @Id_Aplicacion", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Usuario", Glb_Usuario)
        ' The id of the current row identifies a single application, so the update changes only
        ' that row.
        Cmd.Parameters.AddWithValue("@Id_Aplicacion", CInt(Grid.CurrentRow.Cells("ColId_Aplicacion").Value))
        Cmd.ExecuteNonQuery()
        RellenaGrid()
    End Sub

    Private Sub CmdCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCerrar.Click
        Close()
    End Sub

End Class
