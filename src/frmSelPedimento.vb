Imports System.Data.SqlClient

''' <summary>
''' Picks a customs entry (pedimento) of the current company's movements, by pedimento, article
''' code or article name, with the stock left under it. Aceptar or a double click leaves it in
''' Glb_SelPedimento; Cancelar leaves it empty.
''' </summary>
Public Class frmSelPedimento

    ''' <summary>
    ''' Set only by Aceptar and read by FormClosing to decide whether Glb_SelPedimento keeps the
    ''' choice.
    ''' </summary>
    Private bAceptado As Boolean

    Private Sub frmSelPedimento_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ' Cleared on every showing, so a reused instance does not carry over an earlier
        ' acceptance.
        bAceptado = False
        Buscar()
        ActiveControl = txtBuscar
    End Sub

    Private Sub Buscar()
        ' Existencia adds up Entrada - Salida over the lines of posted movements ('ACTUALIZAD')
        ' for each pedimento and article pair. For example, entries 10 and 4 with exits 3 and 0
        ' give 11. There is no Having filter, so pairs at zero or below are listed too.
        Dim Cmd As New SqlCommand("Select D.Pedimento, D.Articulo, A.Nombre, Sum(D.Entrada - D.Salida) As Existencia" &
                                  " From MovtosInventDetPedimento D Inner Join MovtosInvent M On M.Id_Empresa = D.Id_Empresa And M.Movimiento = D.Movimiento" &
                                  " Inner Join alm.Articulos A On A.Articulo = D.Articulo" &
                                  " Where D.Id_Empresa = @Id_Empresa And M.Estatus = 'ACTUALIZAD' And (D.Pedimento Like @Buscar Or D.Articulo Like @Buscar Or A.Nombre Like @Buscar)" &
                                  " Group By D.Pedimento, D.Articulo, A.Nombre Order By D.Pedimento, D.Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        ' The trimmed text is wrapped in % so it matches anywhere inside the pedimento, the
        ' article code or the article name.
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
            ' Suppressing the key press keeps the Enter from reaching the text box as a character,
            ' and Buscar runs instead.
            e.SuppressKeyPress = True
            Buscar()
        End If
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona un Pedimento de la lista", MsgBoxStyle.Exclamation, "Seleccion de Pedimento")
            Exit Sub
        End If
        ' Cells(0) is the first query column, D.Pedimento, so reordering the Select would change
        ' what is returned. A pedimento with several articles shows one row per article, and each
        ' row returns the same pedimento.
        Glb_SelPedimento = Grid.CurrentRow.Cells(0).Value.ToString.Trim
        bAceptado = True
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

    Private Sub frmSelPedimento_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any close without Aceptar, including the window's close box, leaves the global empty for
        ' the caller.
        If Not bAceptado Then Glb_SelPedimento = ""
    End Sub

End Class
