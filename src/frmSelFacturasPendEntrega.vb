Imports System.Data.SqlClient

''' <summary>
''' Picks an invoice of the current company that is pending delivery: one that no delivery order
''' (other than a cancelled one) holds, of the branch in txtSucursalDefault (every branch when
''' empty). Aceptar or a double click leaves it in the selFact_ globals; closing it otherwise
''' leaves selFact_Movimiento empty.
''' </summary>
Public Class frmSelFacturasPendEntrega

    Private Sub frmSelFacturasPendEntrega_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ' Only Aceptar sets the movement again, so Cancelar or the close box leave it empty, while
        ' the other selFact_ globals keep whatever they held before.
        selFact_Movimiento = ""
        Buscar()
        ' Focus goes to the grid, since the form has no search text box.
        ActiveControl = Grid
    End Sub

    Private Sub Buscar()
        ' An invoice is listed when it is of the company, not CANCELADA, and no detail row of an
        ' order whose status is not CANCELADO holds its movement; so an invoice whose only order
        ' was cancelled shows again. The UUID comes from the Cli_edocta row whose key is movement
        ' followed by customer id, e.g. A100 and 55 give A10055, and Coalesce turns a missing UUID
        ' or concept into "".
        Dim Cmd As New SqlCommand("Select F.Movimiento, F.SerieFiscal As Serie, F.Folio, F.Id_Sucursal As Sucursal, F.Fecha, F.Total, F.Id_Cliente, F.NomFac As Cliente," &
                                  " F.Renglones, Coalesce(C.cfdi_UUID, '') As UUID, Coalesce(F.Concepto, '') As Concepto" &
                                  " From Facturas F Left Join Cli_edocta C On C.Cve_Documento = Concat(F.Movimiento, F.Id_Cliente)" &
                                  " Where F.Id_Empresa = @Id_Empresa And F.Estatus <> 'CANCELADA'" &
                                  " And Not Exists (Select 1 From Alm_OrdenesRepartoDet D Inner Join Alm_OrdenesReparto R On R.Orden = D.Orden" &
                                  " Where D.Movimiento = F.Movimiento And R.Estatus <> 'CANCELADO')", Glb_cnnServer)
        ' The company id is trimmed before binding.
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        ' The branch condition is appended after the Not Exists, so it is ANDed with the rest; the
        ' order goes last.
        If txtSucursalDefault.Text.Trim <> "" Then
            Cmd.CommandText &= " And F.Id_Sucursal = @Id_Sucursal"
            Cmd.Parameters.AddWithValue("@Id_Sucursal", txtSucursalDefault.Text.Trim)
        End If
        Cmd.CommandText &= " Order By F.Fecha, F.Movimiento"
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Dt)
        End Using
        Grid.DataSource = Dt
    End Sub

    Private Sub CmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdBuscar.Click
        Buscar()
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona una Factura de la lista", MsgBoxStyle.Exclamation, "Facturas Pendientes de Entrega")
            Exit Sub
        End If
        ' Fields are read through the bound DataRowView by the aliases of the Select, so renaming
        ' a column in the query needs the same change here.
        Dim Fila As DataRowView = CType(Grid.CurrentRow.DataBoundItem, DataRowView)
        selFact_Serie = Fila("Serie").ToString.Trim
        selFact_Folio = Fila("Folio").ToString.Trim
        selFact_Sucursal = Fila("Sucursal").ToString.Trim
        ' The date is stored as text in day/month/year form with two-digit day and month.
        selFact_Fecha = Format(Fila("Fecha"), "dd/MM/yyyy")
        ' Total and Renglones are assigned as they come from the row, with no conversion here.
        selFact_Total = Fila("Total")
        selFact_Id_Cli = Fila("Id_Cliente").ToString.Trim
        selFact_NomCli = Fila("Cliente").ToString.Trim
        selFact_Renglones = Fila("Renglones")
        selFact_UUId = Fila("UUID").ToString.Trim
        selFact_Concepto = Fila("Concepto").ToString.Trim
        ' The movement is set last, just before closing; callers tell a selection by it being
        ' non-empty.
        selFact_Movimiento = Fila("Movimiento").ToString.Trim
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' A double click on the header gives RowIndex -1 and is ignored.
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

End Class
