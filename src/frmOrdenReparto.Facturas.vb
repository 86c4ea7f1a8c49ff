' Drives the delivery-order form's grid and detail actions: status changes and odometer capture
' from GridGral, and building the invoice table dtDetallePedidoMO, which backs GridMO, either one
' selected invoice at a time or by reloading an order's invoices from the database. Modal dialogs
' hand back their results through shared globals or flags such as iActualizaGrid, and each handler
' reads them right after ShowDialog returns. Tab changes are gated by iSelectTab, so only code
' that sets that flag before calling SelectTab can move between tabs. Report printing stores the
' chosen order in sOrden, loads its data into dtOrdenServicio and shows it in a viewer.
Imports System.Data.SqlClient

Partial Public Class frmOrdenReparto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scratch row shared by BtnAgregarMO_Click and RellenaGridGralBitacora; each assigns a new row
    ''' to it, fills it, then adds it to dtDetallePedidoMO.
    ''' </summary>
    Dim RowTemDetalle As DataRow
    ''' <summary>
    ''' One-shot permission flag: set to 1 just before a programmatic tab change, then consumed and
    ''' reset to 0 by SSTab_Selecting, which cancels every other tab change.
    ''' </summary>
    Dim iSelectTab As Integer

    ''' <summary>
    ''' Acts on clicks in three columns: ColAccion applies the row's action text as a status change
    ''' after confirmation, while ColKm_Salida and ColKm_Regreso open the mileage dialog for
    ''' departure or return.
    ''' </summary>
    Private Sub GridGral_CellContentClick(ByVal sender As System.Object,
                                          ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridGral.CellContentClick
        ' Any runtime error, such as a null cell value converted to String, lands in the handler
        ' at the end and is shown with its error number.
        On Error GoTo Err_Renamed
        Dim Row As Integer = e.RowIndex
        Dim EstatusOrdenReparto As String
        Dim Orden As String
        Dim Accion As String
        Dim Id_Vehiculo As String
        Dim NomVehiculo As String
        ' Header clicks arrive with RowIndex -1; leaving here avoids indexing Rows with a negative
        ' value.
        If Row < 0 Then
            Exit Sub
        End If
        Orden = GridGral.Rows(Row).Cells("ColOrden").Value
        ' The status is fetched from the database for this order, so the branches below test the
        ' stored status, not what the grid shows.
        EstatusOrdenReparto = DameValorOrdenReparto(Orden, "Estatus")
        Accion = GridGral.Rows(Row).Cells("ColAccion").Value
        Id_Vehiculo = GridGral.Rows(Row).Cells("Col_Id_Vehiculo").Value
        NomVehiculo = GridGral.Rows(Row).Cells("ColVehiculo").Value

        '******************************************
        '--Columna Cambiar Estatus
        '******************************************

        If GridGral.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLACCION" And _
            GridGral.CurrentCell.RowIndex <= GridGral.Rows.Count - 1 And _
           GridGral.Rows.Count >= 1 Then
            ' An empty action or an empty stored status skips the status change entirely.
            If Len(Trim(Accion)) > 0 Then
                If Len(Trim(EstatusOrdenReparto)) > 0 Then
                    If MsgBox("¿Deseas " & Accion & "  la Orden de Reparto " & Orden & "? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Accion) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    ' Parameters are company, order and action text, with the fourth element left
                    ' Nothing.
                    Dim sActualizaEstatusOR As String() = {Glb_Id_Empresa, Orden, Accion, Nothing}
                    Dim vResultadosQuery(4) As String
                    vResultadosQuery = ALM_SP_ActualizaEstausOrdenReparto(sActualizaEstatusOR)
                    ' Val turns the first result into a number; "0" counts as success, while "1"
                    ' shows the error and leaves the grid unrefreshed.
                    If Val(vResultadosQuery(0)) <> 0 Then
                        MsgBox("No se ha podido actualizar correctamente el estatus del Registro", MsgBoxStyle.Information, "Error al actualizar estatus")
                        Exit Sub
                    End If
                    RellenaGridGral()
                End If
            End If
        End If
        '******************************************

        If GridGral.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLKM_SALIDA" And _
            GridGral.CurrentCell.RowIndex <= GridGral.Rows.Count - 1 And _
           GridGral.Rows.Count >= 1 Then

            ' Mileage can only be entered while the order is in CAPTURA or TRANSITO.
            If Trim(EstatusOrdenReparto) = "CAPTURA" Or Trim(EstatusOrdenReparto) = "TRANSITO" Then
                ' Reset before the dialog opens, so the grid is reloaded only if the value is 1
                ' once the dialog closes.
                iActualizaGrid = 0
                frmCapturaKm.lblTitle.Text = "Kilometraje al Salir de Almacén"
                ' "S" marks the departure reading; the return branch below passes "E" instead.
                frmCapturaKm.txtTipo.Text = "S"
                frmCapturaKm.lblVehiculo.Text = Id_Vehiculo
                frmCapturaKm.txtId_Vehiculo.Text = NomVehiculo
                frmCapturaKm.txtMovimiento.Text = Orden
                frmCapturaKm.ShowDialog()
                If iActualizaGrid = 1 Then
                    RellenaGridGral()
                    Exit Sub
                End If
            End If
        End If

        If GridGral.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLKM_REGRESO" And _
            GridGral.CurrentCell.RowIndex <= GridGral.Rows.Count - 1 And _
           GridGral.Rows.Count >= 1 Then

            If Trim(EstatusOrdenReparto) = "CAPTURA" Or Trim(EstatusOrdenReparto) = "TRANSITO" Then
                iActualizaGrid = 0
                frmCapturaKm.lblTitle.Text = "Kilometraje al Regresar a Almacén"
                frmCapturaKm.txtTipo.Text = "E"
                frmCapturaKm.lblVehiculo.Text = Id_Vehiculo
                frmCapturaKm.txtId_Vehiculo.Text = NomVehiculo
                frmCapturaKm.txtMovimiento.Text = Orden
                frmCapturaKm.ShowDialog()
                If iActualizaGrid = 1 Then
                    RellenaGridGral()
                    Exit Sub
                End If
            End If
        End If

        ' Keeps normal flow from falling into the error handler.
        Exit Sub

Err_Renamed:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error " & Err.Number.ToString)
    End Sub
    Public Sub TotalesOrdenes()
        ' Formats the row count with no decimals; for example, 1234 rows display with the
        ' culture's thousands separator.
        TxtTotRenglones.Text = FormatNumber(dtDetallePedidoMO.Rows.Count, 0)
    End Sub

    Private Sub BtnBuscaClienteConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscaClienteConsulta.Click
        ' Errors are ignored, so the text boxes still take whatever the globals hold after the
        ' dialog closes.
        On Error Resume Next
        frmSelCliente.ShowDialog()
        ' frmSelCliente's choice comes back through Glb_IdCliente and Glb_NombreCliente.
        TxtClienteConsulta.Text = Glb_IdCliente
        TxtNombreClienteConsulta.Text = Glb_NombreCliente
        cmdRefrescar.Focus()
    End Sub
    Public Sub ResetTABS()
        ' AccionOS values 1 to 4 open the capture tab, and any other value opens the consultation
        ' tab; iSelectTab is set first so SSTab_Selecting lets the change through.
        If AccionOS = 1 Or AccionOS = 2 Or AccionOS = 3 Or AccionOS = 4 Then
            iSelectTab = 1
            SSTab.SelectTab(TabCaptura)
        Else
            iSelectTab = 1
            SSTab.SelectTab(TabConsulta)
        End If
    End Sub

    Private Sub TxtClienteConsulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtClienteConsulta.LostFocus
        On Error Resume Next
        If TxtClienteConsulta.Text.Trim.Length > 0 Then
            ' The lookup fills Glb_NombreCliente, which the next line copies into the name box.
            CLI_SP_TraerDatosxCliente(Trim(TxtClienteConsulta.Text))
            TxtNombreClienteConsulta.Text = Glb_NombreCliente
        End If
    End Sub

    Private Sub SSTab_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles SSTab.Selecting
        ' Allows exactly one change, then resets the flag so the next user click on a tab is
        ' cancelled.
        If iSelectTab = 1 Then
            e.Cancel = False
            iSelectTab = 0
        Else
            e.Cancel = True
        End If
    End Sub

    Private Function GeneraReporte() As Boolean
        'VARIABLES LOCALES DE LA FUNCIÓN
        On Error GoTo Err_Renamed
        ' Clearing before Load keeps rows from a previous report out of this one.
        dtOrdenServicio.Clear()
        dtOrdenServicio.Load(ALM_SP_ImprimeOrdenReparto(sOrden))
        Dim frmVisorNew As New FrmReporte
        Dim lsRpt As String
        'INICIALIZA
        lsRpt = "OrdenReparto_" & Glb_Prefijo_Reporte & ".rpt"
        Reporte.Load(GlbRutaAccesoReportes & "\" & Glb_Modulo & "\" & lsRpt)
        ' The formula value is a quoted literal; doubling single quotes keeps a company name that
        ' contains an apostrophe as one literal.
        Reporte.DataDefinition.FormulaFields.Item("NomEmpresa").Text = "'" & Replace(Trim(GLb_NombreEmpresa), "'", "''") & "'"
        Reporte.SetDataSource(dtOrdenServicio)
        frmVisorNew.Visor.ReportSource = Reporte
        frmVisorNew.WindowState = FormWindowState.Maximized
        ' The viewer opens non-modally, so the function returns True as soon as it is shown.
        frmVisorNew.Show()
        GeneraReporte = True
        Me.Cursor = Cursors.Default
        Exit Function
Err_Renamed:
        Me.Cursor = Cursors.Default
        GeneraReporte = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporte)")
    End Function

    Private Sub CmdReporteDetallado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReporteDetallado.Click
        If GridGral.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevamente", MsgBoxStyle.Information, "No ahi informacion seleccinada")
            Exit Sub
        End If
        ' sOrden is the shared field that GeneraReporte reads to fetch the order's print data.
        sOrden = GridGral.CurrentRow.Cells("ColOrden").Value.ToString.Trim
        If MsgBox("Deseas Imprimir la Orden de Servicio : " & sOrden, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Generar Reporte") = MsgBoxResult.Yes Then
            Call GeneraReporte()
        End If
    End Sub
    Private Sub BtnAgregarMO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgregarMO.Click
        On Error GoTo Err_Renamed
        'Verificar que exista movimiento
        If Len(Trim(txtMovimiento.Text)) <= 0 Then
            MsgBox("La Orden de Reparto no ha sido especificada, Verifica la informacion", MsgBoxStyle.Information, "Orden Reparto Incorrecta")
            Exit Sub
        End If
        'Verificar que no exista movimiento repetido
        If dtDetallePedidoMO.Rows.Count > 0 Then
            ' Filters the detail table by Movimiento; any match stops the add, so an invoice
            ' appears at most once per order.
            If dtDetallePedidoMO.Select("Movimiento='" & txtMovimiento.Text.Trim & "'").Count > 0 Then
                MsgBox("El movimiento ya se encuentra agregado en la orden,imposible duplicar", MsgBoxStyle.Exclamation, "Movimiento Duplicado")
                Exit Sub
            End If
        End If

        RowTemDetalle = dtDetallePedidoMO.NewRow
        RowTemDetalle("Movimiento") = txtMovimiento.Text.Trim()
        ' Uses the invoice date text when it parses as a date, otherwise the DpFecha picker value.
        RowTemDetalle("Fecha") = Pub_Muestra_Fecha(If(IsDate(Trim(txtFechaFactura.Text)), CDate(Trim(txtFechaFactura.Text)), DpFecha.Value), 1)
        RowTemDetalle("Id_Cliente") = Trim(txt_Id_Cliente.Text)
        RowTemDetalle("Cliente") = Trim(txt_NomCliente.Text)
        RowTemDetalle("Serie") = Trim(txtSerieFactura.Text)
        RowTemDetalle("Folio") = Trim(txtFolioFactura.Text)
        RowTemDetalle("UUID") = Trim(txtUUIDFact.Text)
        RowTemDetalle("Renglones") = txtRenglonesFact.Text
        ' An empty or non-numeric total makes CDbl fail, which jumps to the handler before the row
        ' is added.
        RowTemDetalle("Total") = CDbl(txtTotal.Text)
        dtDetallePedidoMO.Rows.Add(RowTemDetalle)
        GridMO.DataSource = dtDetallePedidoMO
        ' Reset(2) runs only after the row is in the table, then focus returns to invoice
        ' selection for the next one.
        Reset(2)
        btnSelFactura.Focus()
        Exit Sub
Err_Renamed:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub

    Private Sub RellenaGridGralBitacora()
        On Error GoTo Err_Renamed
        'VARIABLES LOCALES PARA EL PROCEDIMIENTO
        Dim lrResultadoQry As SqlDataReader = Nothing
        Dim sSqlQry As String
        'INICIALIZA
        sSqlQry = "  Select D.Orden,D.Movimiento,F.fecha,F.id_cliente,F.nomfac as Cliente,F.SerieFiscal Serie,F.folio, "
        sSqlQry = sSqlQry & " Coalesce((Select C.cfdi_UUID From Cli_edocta C Where C.Cve_Documento =F.movimiento+F.id_cliente ),'') UUID, "
        sSqlQry = sSqlQry & " F.renglones,F.articulos ,F.subtotal,F.impuesto impuestos,Coalesce(F.impretencion,0) retenciones,F.total ,D.Id_usuario,D.Fum "
        sSqlQry = sSqlQry & " from Alm_OrdenesRepartoDet D "
        sSqlQry = sSqlQry & " Inner join facturas F on D.movimiento=F.movimiento "
        sSqlQry = sSqlQry & " Where F.Id_Empresa=@Id_Empresa"
        sSqlQry = sSqlQry & " And D.Orden =@Orden"
        sSqlQry = sSqlQry & " order by F.movimiento "
        Dim lrCmdQuery As New SqlCommand(sSqlQry, Glb_cnnServer)
        ' A Nothing company id is sent as an empty string.
        lrCmdQuery.Parameters.AddWithValue("@Id_Empresa", If(Glb_Id_Empresa, ""))
        lrCmdQuery.Parameters.AddWithValue("@Orden", Trim(txtOrden.Text))
        'EJECUTA QUERY
        lrResultadoQry = lrCmdQuery.ExecuteReader
        Me.Cursor = Cursors.WaitCursor
        ' Replaces any invoices added by hand with the stored ones.
        dtDetallePedidoMO.Rows.Clear()
        If (lrResultadoQry.HasRows) Then
            While lrResultadoQry.Read
                RowTemDetalle = dtDetallePedidoMO.NewRow
                RowTemDetalle("Movimiento") = Trim(lrResultadoQry("Movimiento"))
                ' Dates are stored as dd/MM/yyyy text, matching the manually added rows, which
                ' also hold display text.
                RowTemDetalle("Fecha") = Format(lrResultadoQry("Fecha"), "dd/MM/yyyy")
                RowTemDetalle("Id_Cliente") = Trim(lrResultadoQry("Id_Cliente"))
                RowTemDetalle("Cliente") = Trim(lrResultadoQry("Cliente"))
                RowTemDetalle("Serie") = Trim(lrResultadoQry("Serie"))
                RowTemDetalle("Folio") = lrResultadoQry("Folio")
                RowTemDetalle("UUID") = lrResultadoQry("UUID")
                RowTemDetalle("Renglones") = CInt(lrResultadoQry("Renglones"))
                RowTemDetalle("Total") = lrResultadoQry("Total")
                RowTemDetalle("Orden") = lrResultadoQry("Orden")
                dtDetallePedidoMO.Rows.Add(RowTemDetalle)
            End While
        End If
        lrResultadoQry.Close()
        Me.Cursor = Cursors.Default
        GridMO.DataSource = dtDetallePedidoMO
        ' With zero rows the total box keeps its previous value.
        If dtDetallePedidoMO.Rows.Count > 0 Then
            TxtTotRenglones.Text = CStr(dtDetallePedidoMO.Rows.Count)
        End If
        Dim iTot As Integer = dtDetallePedidoMO.Rows.Count
        Barra.Value = Barra.Maximum
        Exit Sub
Err_Renamed:
        Me.Cursor = Cursors.Default
        ' Closes a reader left open by a failure partway through reading.
        If lrResultadoQry IsNot Nothing AndAlso Not lrResultadoQry.IsClosed Then lrResultadoQry.Close()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error (RellenaGridGral)")
    End Sub

    Private Sub BtnEliminarMO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnEliminarMO.Click
        If GridMO.Rows.Count < 1 OrElse GridMO.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        ' Deletes through the bound DataRowView so the row removed from dtDetallePedidoMO is the
        ' one selected in the grid.
        CType(GridMO.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
        GridMO.DataSource = dtDetallePedidoMO
    End Sub

    Private Sub GridMO_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles GridMO.RowsAdded
        If UCase(Trim(sEstatusOrden)) = "COMPROBACION" Then
        End If
    End Sub

    Private Sub btnSelFactura_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelFactura.Click
        On Error Resume Next
        frmSelFacturasPendEntrega.txtSucursalDefault.Text = cboSucursal.Text
        frmSelFacturasPendEntrega.ShowDialog()
        ' A non-empty movement means an invoice was picked; otherwise the capture fields stay as
        ' they were.
        If Len(Trim(selFact_Movimiento)) > 0 Then
            txtSerieFactura.Text = selFact_Serie
            txtFolioFactura.Text = selFact_Folio
            txtSucursal.Text = selFact_Sucursal
            txtFechaFactura.Text = selFact_Fecha
            txtTotal.Text = CStr(selFact_Total)
            txt_Id_Cliente.Text = selFact_Id_Cli
            txt_NomCliente.Text = selFact_NomCli
            txtRenglonesFact.Text = CStr(selFact_Renglones)
            txtUUIDFact.Text = selFact_UUId
            txtMovimiento.Text = selFact_Movimiento
            txtConcepto.Text = selFact_Concepto
        End If
    End Sub

    Private Sub PanelInformacion_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelInformacion.Paint

    End Sub

    Private Sub cboSucursal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSucursal.LostFocus
        ' Vehicles for the typed branch are reloaded only when iCbo is 1.
        If iCbo = 1 Then
            CargaVehiculoxSucursal(cmbVehiculoSeleccionado, cboSucursal.Text, False)
        End If

    End Sub

End Class
