Imports System.Data.SqlClient

''' <summary>
''' Picks a purchase order of the supplier and branch in TxtProovedor and Txt_Id_Sucursal that
''' still has lines to receive. Aceptar or a double click leaves it in sOC_Sel (and its concept
''' in sConcepto_OC_Sel); Cancelar leaves both empty.
''' </summary>
Public Class frmSelOrdenCompra

    ''' <summary>
    ''' Tells FormClosing whether the close came from Aceptar; any other way out, whether Cancelar
    ''' or the window's close box, clears the selection.
    ''' </summary>
    Private bAceptado As Boolean

    Private Sub frmSelOrdenCompra_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ' Reset on each showing, so an instance shown again after an earlier acceptance does not
        ' keep the old order when the user later cancels.
        bAceptado = False
        ' Having keeps orders whose pending quantities add up above zero: lines pending 3 and 0
        ' give Pendiente 3 and the order is listed, while an order whose lines are all at 0 is
        ' left out. Cancelled orders never appear, whatever they have pending.
        Dim Cmd As New SqlCommand("Select P.Pedido, P.Fecha, Coalesce(P.Observ1,'') As Concepto, Sum(D.CantPendiente) As Pendiente From Pedidos P Inner Join PedidosDet D On D.Pedido = P.Pedido Where P.Id_Empresa = @Id_Empresa And P.Proveedor = @Proveedor And P.Id_Sucursal = @Id_Sucursal And P.Estatus <> 'CANCELADO' Group By P.Pedido, P.Fecha, P.Observ1 Having Sum(D.CantPendiente) > 0 Order By P.Pedido", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Proveedor", TxtProovedor.Text.Trim)
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Txt_Id_Sucursal.Text.Trim)
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Dt)
        End Using
        ' The grid takes its column names from the query aliases, and CmdAceptar reads the cells
        ' by those names ("Pedido", "Concepto").
        Grid.DataSource = Dt
        ActiveControl = Grid
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona una Orden de Compra de la lista", MsgBoxStyle.Exclamation, "Seleccion de Orden de Compra")
            Exit Sub
        End If
        sOC_Sel = Grid.CurrentRow.Cells("Pedido").Value.ToString.Trim
        ' Concepto comes from Coalesce, so an order without Observ1 yields an empty text instead
        ' of a null.
        sConcepto_OC_Sel = Grid.CurrentRow.Cells("Concepto").Value.ToString.Trim
        bAceptado = True
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' RowIndex is -1 on the header row, so double clicking a header does not accept.
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

    ''' <summary>
    ''' FormClosing also runs on the close that follows Aceptar, which is why the flag is checked
    ''' before clearing.
    ''' </summary>
    Private Sub frmSelOrdenCompra_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not bAceptado Then
            sOC_Sel = ""
            sConcepto_OC_Sel = ""
        End If
    End Sub

End Class
