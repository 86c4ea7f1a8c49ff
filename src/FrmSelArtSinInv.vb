Imports System.Data.SqlClient

''' <summary>
''' Picks an active article kept outside the inventory (ArticulosSinInv) of the current company by
''' code or name. Aceptar or a double click leaves its code in Glb_Articulo; Cancelar leaves it empty.
''' </summary>
Public Class FrmSelArtSinInv

    ''' <summary>
    ''' Set to True only by CmdAceptar just before Close, and read in FormClosing. Any other way of
    ''' closing (Cancelar, the window's close box) therefore leaves Glb_Articulo empty.
    ''' </summary>
    Private bAceptado As Boolean

    ''' <summary>
    ''' VisibleChanged also fires when the form is hidden, so the work runs only when it becomes
    ''' visible. The flag is reset on each showing so that an Aceptar from an earlier use does not
    ''' carry over.
    ''' </summary>
    Private Sub FrmSelArtSinInv_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        bAceptado = False
        Buscar()
        ActiveControl = txtBuscar
    End Sub

    Private Sub Buscar()
        ' Both Articulo and Nombre are matched against the same pattern, so one search box covers
        ' code and name. CmdAceptar relies on Articulo being the first selected column.
        Dim Cmd As New SqlCommand("Select Articulo, Nombre, Unidad_Operacion From ArticulosSinInv Where Id_Empresa = @Id_Empresa And Estatus = 'ACTIVO' And (Articulo Like @Buscar Or Nombre Like @Buscar) Order By Nombre", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        ' The text is wrapped in % on both sides, so "tor" becomes "%tor%" and matches any code or
        ' name containing it. An empty box becomes "%%", which lists every active article of the
        ' company.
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
            ' Marks the Enter key as handled so it is not passed on to the text box after the
            ' search runs.
            e.SuppressKeyPress = True
            Buscar()
        End If
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona un Articulo de la lista", MsgBoxStyle.Exclamation, "Seleccion de Articulo")
            Exit Sub
        End If
        Glb_Articulo = Grid.CurrentRow.Cells(0).Value.ToString.Trim
        bAceptado = True
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' RowIndex is -1 on the header row, which is ignored. Going through CmdAceptar keeps the
        ' same empty-row check and the same acceptance flag.
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

    Private Sub FrmSelArtSinInv_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not bAceptado Then Glb_Articulo = ""
    End Sub

End Class
