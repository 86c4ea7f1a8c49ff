' Manages the line detail of a supplier return form: it loads the lines of a movement into
' dtDetalleDevolucion, which is bound to GridArti, and re-prices a line when its returned quantity
' is edited. It also posts or unposts the movement selected in Grid. RellenaGridDetalle fills the
' table, and GridArti_CellEndEdit then changes rows of that same table in place and sums them into
' the total text boxes. Returned quantities and amounts are kept negative, so the totals filter on
' CantDevPro<0. The two posting buttons read the selected movement's status into EstatusDevPro
' before Actualizar or DesActualizar checks it, then refresh through RellenaGrid.
Imports System.Data.SqlClient
Partial Public Class frmDevolucion_Proveedor
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

    ''' <summary>
    ''' Recalculates one line and the form totals after a returned quantity is typed. It acts only
    ''' on the ColDevuelto column and only while AccionDevoluciones is 1 or 2, so edits in other
    ''' columns or in other modes change nothing here.
    ''' </summary>
    Private Sub GridArti_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridArti.CellEndEdit
        Dim dTotImporte As Double
        Dim dTotImpuesto As Double
        Dim dtotdscto As Double
        Dim dTotSubtotal As Double
        Dim dTotArticulos As Double
        Dim dTotrenglones As Double
        ' VB's And does not short-circuit, so all three conditions are evaluated even when the
        ' grid is empty.
        If GridArti.Rows.Count > 0 And GridArti.Columns(e.ColumnIndex).Name.Trim.ToUpper = "COLDEVUELTO" And (AccionDevoluciones = 1 Or AccionDevoluciones = 2) Then
            Dim dcantrecped As Double
            Dim dCantDevPr As Double
            Dim drecpros As Double
            Dim dDevolucion As Double
            Dim dnRecpedpros As Double
            Dim dDevolucionpros As Double
            Dim dPorcDscto As Double
            Dim dImporte As Double
            Dim dIva As Double
            Dim TotImporte, TotImpuesto, totsubtotal As Double

            dcantrecped = Val(GridArti.Rows(e.RowIndex).Cells("ColCantRecPed").Value)

            ' An empty or non-numeric entry is treated as returning the whole received quantity.
            If IsNumeric(GridArti.Rows(e.RowIndex).Cells("ColDevuelto").Value) Then
                dDevolucion = Val(GridArti.Rows(e.RowIndex).Cells("ColDevuelto").Value)
            Else
                dDevolucion = dcantrecped
            End If

            ' The entry may be typed with either sign, and the result is stored negative and
            ' capped at the received quantity. With CantRecPed 10: entering 4 gives -4, 15 is
            ' capped to 10 and gives -10, -12 is capped to -10, and -3 stays -3. When CantRecPed
            ' is non-negative, the result always lies between -CantRecPed and 0.
            If dDevolucion < 0 Then
                If dDevolucion < (dcantrecped * -1) Then
                    dDevolucion = dcantrecped * -1
                End If

            Else
                If dDevolucion > dcantrecped Then
                    dDevolucion = dcantrecped
                End If
                dDevolucion = dDevolucion * -1
            End If

            dImporte = Val(GridArti.Rows(e.RowIndex).Cells("Costo").Value)
            dIva = Val(GridArti.Rows(e.RowIndex).Cells("ColIva").Value)
            dPorcDscto = Val(GridArti.Rows(e.RowIndex).Cells("colPorcDscto").Value)

            ' The amounts inherit the negative sign of the quantity. For example, Costo 25, IVA 16
            ' and a return of -4 give importe -100, impuesto -16 and subtotal -116.
            TotImporte = dImporte * dDevolucion
            TotImpuesto = TotImporte * (dIva / 100)
            totsubtotal = TotImporte + TotImpuesto

            ' The edited grid row is mapped to the DataTable row it is bound to, so the grid's
            ' display order does not matter.
            Dim rowDev As System.Data.DataRow = CType(GridArti.Rows(e.RowIndex).DataBoundItem, System.Data.DataRowView).Row
            ' Writing to the bound DataRow rather than to the grid cells keeps the table, which
            ' the totals below read, as the single source of the values. Amounts pass through
            ' FormatNumber, so they are rounded to two decimals before they are stored.
            rowDev("CantDevPro") = dDevolucion
            rowDev("subtotalDevPro") = FormatNumber(totsubtotal, 2)
            rowDev("impuestoDevPro") = FormatNumber(TotImpuesto, 2)
            rowDev("ImporteDevPro") = FormatNumber(TotImporte, 2)


            ' The totals are recomputed over the whole table on each edit, so editing the same
            ' line twice never counts it twice. Compute returns DBNull when no row matches, and
            ' that case becomes 0. IIf evaluates both branches, so each Compute call runs twice.
            dTotArticulos = IIf(IsDBNull(dtDetalleDevolucion.Compute("sum(CantDevPro)", "CantDevPro<0")), 0, dtDetalleDevolucion.Compute("sum(CantDevPro)", "CantDevPro<0"))
            dtotdscto = IIf(IsDBNull(dtDetalleDevolucion.Compute("sum(dsctoDevPro)", "CantDevPro<0")), 0, dtDetalleDevolucion.Compute("sum(dsctoDevPro)", "CantDevPro<0"))
            dTotimpuesto = IIf(IsDBNull(dtDetalleDevolucion.Compute("sum(ImpuestoDevPro)", "CantDevPro<0")), 0, dtDetalleDevolucion.Compute("sum(ImpuestoDevPro)", "CantDevPro<>0"))
            dTotrenglones = IIf(IsDBNull(dtDetalleDevolucion.Compute("count(Articulo)", "CantDevPro<0")), 0, dtDetalleDevolucion.Compute("count(Articulo)", "CantDevPro<0"))
            dTotImporte = IIf(IsDBNull(dtDetalleDevolucion.Compute("sum(ImporteDevPro)", "CantDevPro<0")), 0, dtDetalleDevolucion.Compute("sum(ImporteDevPro)", "CantDevPro<0"))
            dTotSubtotal = IIf(IsDBNull(dtDetalleDevolucion.Compute("sum(SubtotalDevPro)", "CantDevPro<0")), 0, dtDetalleDevolucion.Compute("sum(SubtotalDevPro)", "CantDevPro<0"))

            ' Articles and line counts are shown without decimals and money amounts with two.
            TxtTotArticulos.Text = FormatNumber(dTotArticulos, 0)
            txtTotDescuentos.Text = FormatNumber(dtotdscto, 2)
            TxtTotImpIva.Text = FormatNumber(dTotimpuesto, 2)
            TxtTotRenglones.Text = FormatNumber(dTotrenglones, 0)
            TxtTotSubTotal.Text = FormatNumber(dTotImporte, 2)
            txtTotImporte.Text = FormatNumber(dTotSubtotal, 2)

        End If
    End Sub

    ''' <summary>
    ''' Loads the lines of a movement into dtDetalleDevolucion and binds them to GridArti. With iOpc
    ''' = 1, the lines of the return Movimiento are read and paired with the received-order lines of
    ''' MovimientoRecPed for comparison. With any other value, the received order's own lines are
    ''' loaded as a proposed return of everything received.
    ''' </summary>
    Sub RellenaGridDetalle(ByVal Movimiento As String, ByVal MovimientoRecPed As String, ByVal iOpc As Integer)
        On Error GoTo Err_LLena
        Dim sSql As String
        Dim cmd As SqlCommand
        Dim iRenglones As Integer = 0
        Dim dr As SqlDataReader

        If iOpc = 1 Then
            sSql = " SELECT DEV.*, A.nombre, RecPed.cantidad as CantRecPed,  A.unidadvta, "
            sSql = sSql & " RecPed.costoneto  * RecPed.cantidad as ImporteRecPed,  "
            sSql = sSql & " ((RecPed.costoneto * RecPed.cantidad) * (RecPed.iva/100))  as impuestoRecPed, "
            sSql = sSql & " 0 as DsctoRecPed, (RecPed.costoneto  * RecPed.cantidad)  + ((RecPed.costoneto * RecPed.cantidad) * (RecPed.iva/100))   as SubtotalRecPed"
            sSql = sSql & " From ("
            sSql = sSql & " Select  D.Id_Empresa, D.articulo,D.renglon, D.cantidad , "
            sSql = sSql & " D.costoneto AS Costo ,D.iva, D.costoneto  * D.cantidad as Importe,((D.costoneto * D.cantidad) * (D.iva/100)) as Impuesto,"
            sSql = sSql & " 0 as PorcDscto, 0 as Dscto, (D.costoneto  * D.cantidad)  + ((D.costoneto * D.cantidad) * (D.iva/100))   as Subtotal"
            sSql = sSql & " From movtosinventdet  D"
            sSql = sSql & " WHERE D.movimiento = @Movimiento) DEV "
            sSql = sSql & " Inner Join alm.Articulos A on A.articulo = DEV.articulo"
            ' The left join keeps return lines whose article has no line in the received order,
            ' and CantRecPed then comes back as NULL. Lines are matched by article, not by line
            ' number.
            sSql = sSql & " left join movtosinventdet RecPed on RecPed.articulo =DEV.articulo  AND  RecPed.movimiento= @MovimientoRecPed"
        Else
            ' Here cantidad and CantRecPed come from the same received line, so each proposed
            ' return starts equal to the full quantity received.
            sSql = " Select  D.articulo,D.renglon, A.nombre, D.cantidad ,D.cantidad as CantRecPed,"
            sSql = sSql & " A.unidadvta, D.costoneto AS Costo ,D.iva,"
            sSql = sSql & " D.costoneto  * D.cantidad as Importe,"
            sSql = sSql & " D.costoneto  * D.cantidad as ImporteRecPed,"
            sSql = sSql & " ((D.costoneto * D.cantidad) * (D.iva/100))  as impuestoRecPed,"
            sSql = sSql & " ((D.costoneto * D.cantidad) * (D.iva/100)) as Impuesto,"
            sSql = sSql & " 0 as PorcDscto, 0 as Dscto, 0 as DsctoRecPed,"
            sSql = sSql & " (D.costoneto  * D.cantidad)  + ((D.costoneto * D.cantidad) * (D.iva/100))   as SubtotalRecPed,"
            sSql = sSql & " (D.costoneto  * D.cantidad)  + ((D.costoneto * D.cantidad) * (D.iva/100))   as Subtotal"
            sSql = sSql & " From movtosinventdet  D "
            sSql = sSql & " Inner Join alm.Articulos A on A.articulo = D.articulo "
            sSql = sSql & " WHERE D.movimiento = @MovimientoRecPed"
        End If

        ' Both parameters are always added, even though only the iOpc = 1 query uses @Movimiento;
        ' SQL Server accepts the unused one.
        cmd = New SqlCommand(sSql, Conexiones.Glb_cnnServer)
        cmd.Parameters.AddWithValue("@Movimiento", Trim(Movimiento))
        cmd.Parameters.AddWithValue("@MovimientoRecPed", Trim(MovimientoRecPed))
        dr = cmd.ExecuteReader()
        Cursor = Cursors.WaitCursor
        ' The table is cleared before reading so that lines from a previously shown movement do
        ' not stay in the grid.
        dtDetalleDevolucion.Rows.Clear()

        If dr.HasRows Then
            While dr.Read
                RowTemDetalle = dtDetalleDevolucion.NewRow
                RowTemDetalle("articulo") = Trim(dr.Item("articulo"))
                RowTemDetalle("renglon") = Trim(dr.Item("renglon"))
                RowTemDetalle("Descripcion") = dr.Item("Nombre").ToString.Trim
                RowTemDetalle("CantRecPed") = dr.Item("CantRecPed")
                ' Quantities and amounts from the query are positive and are negated here, which
                ' makes every loaded line match the CantDevPro<0 filters used for the totals.
                RowTemDetalle("CantDevPro") = dr.Item("cantidad") * -1
                RowTemDetalle("unidadvta") = dr.Item("unidadvta")
                RowTemDetalle("Costo") = dr.Item("Costo")
                RowTemDetalle("iva") = dr.Item("iva")
                RowTemDetalle("Porcdscto") = dr.Item("porcdscto") * -1
                RowTemDetalle("ImporteRecPed") = dr.Item("ImporteRecPed")
                RowTemDetalle("importeDevPro") = dr.Item("importe") * -1
                RowTemDetalle("impuestoRecPed") = dr.Item("impuestoRecPed")
                RowTemDetalle("impuestoDevPro") = dr.Item("impuesto") * -1
                RowTemDetalle("dsctoRecPed") = dr.Item("dsctoRecPed")
                RowTemDetalle("dsctoDevPro") = dr.Item("dscto") * -1
                RowTemDetalle("SubtotalRecPed") = dr.Item("SubtotalRecPed")
                RowTemDetalle("subtotalDevPro") = dr.Item("subtotal") * -1
                RowTemDetalle("MovimientoRecPed") = Trim(MovimientoRecPed)
                RowTemDetalle("MovimientoDevPro") = Trim(Movimiento)
                dtDetalleDevolucion.Rows.Add(RowTemDetalle)
            End While
        End If
        Cursor = Cursors.Default
        ' The grid is bound only after all rows are added, so it shows the completed table.
        GridArti.DataSource = dtDetalleDevolucion
        iRenglones = dtDetalleDevolucion.Rows.Count
        Barra.Value = Barra.Maximum
        ' The window title shows the number of lines loaded.
        Me.Text = My.Application.Info.ProductName & " (" & iRenglones & ") Renglones "
        dr.Close()
        dr = Nothing
        Exit Sub
' Any failure in the method jumps here. The reader is closed if it is still open, because an open
' reader blocks further commands on the shared Glb_cnnServer connection. The error text is then
' shown to the user.
Err_LLena:
        Cursor = Cursors.Default
        If Not dr Is Nothing AndAlso Not dr.IsClosed Then dr.Close()
        dr = Nothing
        MsgBox(Err.Description, , "Error ( RellenaGridDetalle )")
    End Sub


    ''' <summary>
    ''' A non-numeric supplier code clears both fields. Otherwise the name is looked up, and the
    ''' supplier is rejected unless Glb_EstatusProveedor begins with NORM. On Error Resume Next lets
    ''' a failed lookup pass silently.
    ''' </summary>
    Private Sub txtProveedorConsulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedorConsulta.LostFocus
        On Error Resume Next
        If IsNumeric(txtProveedorConsulta.Text) = False Then
            Me.txtProveedorConsulta.Text = ""
            Me.txtNomProveedorConsulta.Text = ""
        Else
            txtNomProveedorConsulta.Text = Conexiones.TraeProveedor(Trim(txtProveedorConsulta.Text), "", "PROVEEDOR")
            If Mid(UCase(Trim(Glb_EstatusProveedor)), 1, 4) <> "NORM" Then
                Beep()
                MsgBox("El Proveedor : " & Trim(txtProveedorConsulta.Text) & " - " & Trim(txtNomProveedorConsulta.Text) & " No Presenta un Estatus NORMAL", vbCritical, "Proveedor no Valido")
                txtProveedorConsulta.Text = ""
                txtNomProveedorConsulta.Text = ""
                txtProveedorConsulta.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the supplier picker as a modal dialog, takes the selected code from Glb_Proveedor once
    ''' it closes, and fills in the supplier's name.
    ''' </summary>
    Private Sub cmdBuscaProvConsulta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscaProvConsulta.Click
        On Error Resume Next
        Call frmSelProveedor.ShowDialog()
        Me.txtProveedorConsulta.Text = Glb_Proveedor
        Me.txtNomProveedorConsulta.Text = Conexiones.TraeProveedor(Trim(txtProveedorConsulta.Text), "", "PROVEEDOR")
        txtProveedorConsulta.Focus()
    End Sub

    Private Sub GridArti_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridArti.CellContentClick

    End Sub


    ''' <summary>
    ''' Needs at least one row in Grid. The status is read again from the database for the selected
    ''' movement, not from the grid, so that Actualizar checks the movement's current state.
    ''' </summary>
    Private Sub BtnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnActualizar.Click
        Dim TipoMovimiento As String
        Dim iRow As Integer
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        Else
            iRow = Grid.CurrentRow.Index
            MovimientoDevPro = Me.Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
            Dim IdSucursal As String = Me.Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString

            EstatusDevPro = Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, IdSucursal, MovimientoDevPro, "Estatus")
            TipoMovimiento = Grid.Rows(iRow).Cells("ColTipoMovimiento").Value
            Actualizar(TipoMovimiento, MovimientoDevPro, IdSucursal)
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation and posts the movement only when its status is CAPTURA. On success it
    ''' refreshes the main grid with RellenaGrid; if the user answers No, nothing changes.
    ''' </summary>
    Public Sub Actualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        Dim iRespuesta As Integer
        Dim x As Integer
        iRespuesta = MsgBox("Deseas Actualizar  el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar")

        If iRespuesta = vbNo Then Exit Sub
        If EstatusDevPro.Trim.ToUpper = "CAPTURA" Then
            x = Conexiones.ALM_SP_Actualizar_MovtosInvent(Glb_Id_Empresa, sId_Sucursal.Trim, sMovto.Trim)
            If x = True Then
                MsgBox("El Movimiento se Actualizo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as BtnActualizar_Click: it checks that Grid has rows, reads the
    ''' current status, and passes the selected movement on to DesActualizar.
    ''' </summary>
    Private Sub btnDesactualizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDesactualizar.Click
        Dim TipoMovimiento As String
        Dim iRow As Integer

        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        Else
            iRow = Grid.CurrentRow.Index
            MovimientoDevPro = Me.Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString

            Dim IdSucursal As String = Me.Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString
            EstatusDevPro = Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, IdSucursal, MovimientoDevPro, "Estatus")

            TipoMovimiento = Grid.Rows(iRow).Cells("ColTipoMovimiento").Value
            DesActualizar(TipoMovimiento, MovimientoDevPro, IdSucursal)
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation and reverses the posting only when the stored status equals ACTUALIZAD
    ''' exactly, compared after trimming and upper-casing. On success it refreshes the main grid.
    ''' </summary>
    Public Sub DesActualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        Dim iRespuesta As Integer
        Dim x As Integer
        iRespuesta = MsgBox("Deseas Desctualizar el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar")
        If iRespuesta = vbNo Then Exit Sub
        If EstatusDevPro.Trim.ToUpper = "ACTUALIZAD" Then
            x = Conexiones.SP_DesactualizarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim)
            If x = True Then
                MsgBox("El Movimiento se Desactualizo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus ACTUALIZAD", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Hands off to GenerarReporte, which builds the summarized report.
    ''' </summary>
    Private Sub CmdReporteResumido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdReporteResumido.Click
        GenerarReporte()
    End Sub

End Class
