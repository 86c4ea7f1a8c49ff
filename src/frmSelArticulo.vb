Imports System.Data.SqlClient

''' <summary>
''' Picks an article of alm.Articulos by code or name, with the status filter cmbEstatus (the
''' callers may set and lock it). Aceptar or a double click leaves the article in Glb_Articulo
''' and Glb_NombreArticulo; Cancelar leaves both empty.
''' </summary>
Public Class frmSelArticulo

    ''' <summary>
    ''' Set only when Aceptar stores an article; FormClosing empties the globals while it is False,
    ''' so Cancelar and the window's close box both return empty values.
    ''' </summary>
    Private bAceptado As Boolean

    Private Sub frmSelArticulo_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' The event also fires on hiding, so it stops then; each showing resets the flag so an
        ' earlier acceptance does not carry over.
        If Not Visible Then Exit Sub
        bAceptado = False
        ' The status defaults to ACTIVO only when none is selected, so a status a caller chose
        ' beforehand is kept.
        If cmbEstatus.SelectedIndex < 0 Then cmbEstatus.Text = "ACTIVO"
        Buscar()
        ActiveControl = txtBuscar
    End Sub

    Private Sub Buscar()
        ' The parentheses keep the Or together when the status condition is appended with And.
        Dim Cmd As New SqlCommand("Select Articulo, Nombre, UnidadVta, Division, Depto, Familia, Estatus From alm.Articulos Where (Articulo Like @Buscar Or Nombre Like @Buscar)", Glb_cnnServer)
        ' The text is bound as a parameter and wrapped in %, so it matches anywhere in code or
        ' name; an empty box gives "%%" and lists every article.
        Cmd.Parameters.AddWithValue("@Buscar", "%" & txtBuscar.Text.Trim & "%")
        If cmbEstatus.Text <> "TODOS" Then
            Cmd.CommandText &= " And Estatus = @Estatus"
            Cmd.Parameters.AddWithValue("@Estatus", cmbEstatus.Text)
        End If
        ' The order goes last, after the optional status condition.
        Cmd.CommandText &= " Order By Nombre"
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
            ' Suppressing the key keeps Enter from reaching the text box or the form's buttons.
            e.SuppressKeyPress = True
            Buscar()
        End If
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona un Articulo de la lista", MsgBoxStyle.Exclamation, "Seleccion de Articulo")
            Exit Sub
        End If
        ' Cells 0 and 1 are Articulo and Nombre, by the column order of the Select.
        Glb_Articulo = Grid.CurrentRow.Cells(0).Value.ToString.Trim
        Glb_NombreArticulo = Grid.CurrentRow.Cells(1).Value.ToString.Trim
        bAceptado = True
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' A double click on the header gives RowIndex -1 and is ignored.
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

    Private Sub frmSelArticulo_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not bAceptado Then
            Glb_Articulo = ""
            Glb_NombreArticulo = ""
        End If
    End Sub

End Class
