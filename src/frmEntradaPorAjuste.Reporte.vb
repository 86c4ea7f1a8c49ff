' Handles the adjustment entry's movement list, receipt lines and provider fields. The current row
' of Grid supplies a movement, its type and its branch. GenerarReporte takes the header from one
' query into formula fields and the lines from GeneraReporteMovtoAlmacen into the report's data
' source. Picking an order through frmSelOrdenCompra returns sOC_Sel and sConcepto_OC_Sel, and
' RellenaGridDetallePedidos loads that order's lines into GridArti, where the received and pending
' cells are kept consistent. btnDesactualizar_Click must store the movement's status in
' EstatusMovimientoInv before DesActualizar runs, because DesActualizar decides from that shared
' value.
Imports System.Data.SqlClient

''' <summary>
''' The adjustment entry's handlers and the members its other parts call (GenerarReporte,
''' ValidarOCxRecibir), as the receipt screen frmRececpionPedidos has them, for the EAJ movement.
''' </summary>
Partial Public Class frmEntradaPorAjuste
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Prints the movement of Grid's current row. After a yes/no question it loads the report file
   ''' under GlbRutaAccesoReportes\Glb_Modulo, sets the company and header formula fields, binds the
   ''' line table and shows the viewer maximized.
   ''' </summary>
   Sub GenerarReporte()
      Dim Rfila As Integer
      Dim NoMovto As String
      Dim TipoMovto As String

      ' With no rows there is no current row to read below, so the method stops with a message.
      If Grid.Rows.Count < 1 Then
         MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
         Exit Sub
      End If
      Rfila = Grid.CurrentRow.Index
      ' The number comes from the current cell's row and the type from CurrentRow; both name the
      ' same selected row.
      NoMovto = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
      TipoMovto = Grid.Rows(Rfila).Cells("ColTipoMovimiento").Value

      ' RECPED, ENTRAD and EAJ load the same report file. Any other type keeps whatever name
      ' NombreReporteCrystal already holds.
      Select Case UCase(TipoMovto)
         Case "RECPED"
            NombreReporteCrystal = "rptRecPed_" & Glb_Prefijo_Reporte & ".rpt"
         Case "ENTRAD", "EAJ"
            NombreReporteCrystal = "rptRecPed_" & Glb_Prefijo_Reporte & ".rpt"
      End Select

      ' Answering No leaves Reporte and NombreReporteCrystal set but loads and shows nothing.
      If MsgBox("Deseas Imprimir El Reporte del MOVIMIENTO : " & Trim(NoMovto), vbYesNo + vbQuestion, "Generar Reporte de MOVIMIENTO : " & Trim(NoMovto)) = vbYes Then
         Dim Visor = New FrmReporte
         Reporte.Load(GlbRutaAccesoReportes & "\" & Glb_Modulo & "\" & NombreReporteCrystal)
         Dim cmd As SqlCommand
         Dim dr As SqlDataReader
         Dim sSQL As String

         ' DatosEmpresa must run first, because the five formula fields below read the company
         ' globals it fills for the selected company.
         DatosEmpresa(MdiPrincipal.CboEmpresas.Text.Trim)
         ' Formula text is a formula expression, so each value is wrapped in single quotes to make
         ' it a string literal.
         Reporte.DataDefinition.FormulaFields("Empresa").Text = "'" & Trim(GLb_NombreEmpresa) & "'"
         Reporte.DataDefinition.FormulaFields("CiudadEdoPaisEmpresa").Text = "'" & Trim(Glb_CiudadEdoPaisEmpresa) & "'"
         Reporte.DataDefinition.FormulaFields("DireccionEmpresa").Text = "'" & Trim(Glb_DomicilioEmpresa) & "'"
         Reporte.DataDefinition.FormulaFields("RFCEmpresa").Text = "'" & Trim(Glb_Rfc_Empresa) & "'"
         Reporte.DataDefinition.FormulaFields("TelefonoEmpresa").Text = "'" & Trim(Glb_TelefonoEmpresa) & "'"

         sSQL = EstableceSqlReporteMovtosAlmacen(Trim(NoMovto), TipoMovto)

         cmd = New SqlClient.SqlCommand(sSQL, Glb_cnnServer)
         dr = cmd.ExecuteReader

         ' Every row read writes the same fields, so when the query returns several rows the last
         ' one's values stand.
         If dr.HasRows Then
            While dr.Read
               Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(dr.Item("id_sucursal")) & "'"
               Reporte.DataDefinition.FormulaFields("TipoMovto").Text = "'" & Trim(dr.Item("Tipo")) & "'"
               Reporte.DataDefinition.FormulaFields("Movimiento").Text = "'" & Trim(NoMovto) & "'"
               Reporte.DataDefinition.FormulaFields("FolioMovto").Text = "'" & Trim(dr.Item("Folio")) & "'"
               ' The two dates are formatted as dd/MM/yyyy, while FechaDoctoOrigen is passed
               ' trimmed as the query returns it.
               Reporte.DataDefinition.FormulaFields("FechaMovto").Text = "'" & Format(dr.Item("Fecha"), "dd/MM/yyyy") & "'"
               Reporte.DataDefinition.FormulaFields("Estatus").Text = "'" & Trim(dr.Item("Estatus")) & "'"
               Reporte.DataDefinition.FormulaFields("Pedido").Text = "'" & Trim(dr.Item("OC")) & "'"
               Reporte.DataDefinition.FormulaFields("FechaPedido").Text = "'" & Format(dr.Item("FechaOC"), "dd/MM/yyyy") & "'"
               Reporte.DataDefinition.FormulaFields("SolicitaPedido").Text = "'" & Trim(dr.Item("SolicitaPedido")) & "'"
               Reporte.DataDefinition.FormulaFields("Comprador").Text = "'" & Trim(dr.Item("Comprador")) & "'"
               Reporte.DataDefinition.FormulaFields("DoctoOrigen").Text = "'" & Trim(dr.Item("DoctoOrigen")) & "'"
               Reporte.DataDefinition.FormulaFields("FolioDoctoOrigen").Text = "'" & Trim(dr.Item("FolioDoctoOrigen")) & "'"
               Reporte.DataDefinition.FormulaFields("FechaDoctoOrigen").Text = "'" & Trim(dr.Item("FechaDoctoOrigen")) & "'"
               ' Quotes in the provider code and name are doubled so that a name such as O'Brien
               ' keeps the literal closed.
               Reporte.DataDefinition.FormulaFields("Proveedor").Text = "'" & Trim(dr.Item("Proveedor")).Replace("'", "''") & "'"
               Reporte.DataDefinition.FormulaFields("NombreProveedor").Text = "'" & Trim(dr.Item("NombreProveedor")).Replace("'", "''") & "'"
               Reporte.DataDefinition.FormulaFields("DireccionProveedor").Text = "'" & Trim(dr.Item("DireccionProveedor")) & "'"
               Reporte.DataDefinition.FormulaFields("ColoniaProveedor").Text = "'" & Trim(dr.Item("ColoniaProveedor")) & "'"
               Reporte.DataDefinition.FormulaFields("MunicipioProveedor").Text = "'" & Trim(dr.Item("CiudadProveedor")) & "'"
               Reporte.DataDefinition.FormulaFields("EstadoProveedor").Text = "'" & Trim(dr.Item("EstadoProveedor")) & "'"
               Reporte.DataDefinition.FormulaFields("PaisProveedor").Text = "'" & Trim(dr.Item("PaisProveedor")) & "'"
               Reporte.DataDefinition.FormulaFields("ReferenciaMovto").Text = "'" & Trim(dr.Item("Referencia")) & "'"
               Reporte.DataDefinition.FormulaFields("ConceptoMovto").Text = "'" & Trim(dr.Item("Coment1")) & "'"
               Reporte.DataDefinition.FormulaFields("id_Usuario").Text = "'" & Trim(dr.Item("id_Usuario")) & "'"

            End While
         End If
         dr.Close()
         dr = Nothing

         ' The lines come from a separate query keyed by the movement, and the filled table
         ' becomes the report's data source.
         DtMovtoAlmacen = GeneraReporteMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Trim(NoMovto))
         Reporte.SetDataSource(DtMovtoAlmacen)
         Visor.Visor.ReportSource = Reporte
         Visor.WindowState = FormWindowState.Maximized
         Visor.Show()
      End If
   End Sub
   ''' <summary>
   ''' Builds one RptMovtosAlmacenDataTable row per movement line, with text values trimmed and
   ''' amounts formatted as two-decimal text. On any error the table is emptied, the message is
   ''' shown and the empty table is returned, so the report shows no lines instead of failing.
   ''' </summary>
   Function GeneraReporteMovtoAlmacen(Id_Empresa As String, sMovimiento As String) As DataTable
      On Error GoTo ErrStimacion
      Dim cmd As SqlCommand
      Dim objrsDatos As SqlDataReader
      Dim sSQL As String
      Dim Dtt As DataTable

      sSQL = EstableceSqlReporteMovtosAlmacenDetalle(Trim(sMovimiento))
      Dtt = New dsAlmacen.RptMovtosAlmacenDataTable
      Dim dr As DataRow

      cmd = New SqlClient.SqlCommand(sSQL, Glb_cnnServer)
      objrsDatos = cmd.ExecuteReader
      Dtt.Rows.Clear()

      If objrsDatos.HasRows Then
         Do While objrsDatos.Read
            dr = Dtt.NewRow
            dr("TipoMovto") = Trim(objrsDatos.Item("Tipo"))
            dr("Movimiento") = Trim(objrsDatos.Item("Movimiento"))
            dr("Articulo") = Trim(objrsDatos.Item("Articulo"))
            dr("Division") = Trim(objrsDatos.Item("Division"))
            dr("Depto") = Trim(objrsDatos.Item("Depto"))
            dr("Familia") = Trim(objrsDatos.Item("Familia"))
            dr("Descripcion") = Trim(objrsDatos.Item("nombre"))
            ' The line's Cantidad goes into the Pedida column. FormatNumber turns 1234.5 into
            ' "1,234.50" where the culture groups with commas.
            dr("Pedida") = FormatNumber(objrsDatos.Item("Cantidad"), 2)
            dr("Costo") = FormatNumber(objrsDatos.Item("Costo"), 2)
            dr("SubTotal") = FormatNumber(objrsDatos.Item("SubTotal"), 2)
            dr("Descuento") = FormatNumber(objrsDatos.Item("Descuento"), 2)
            dr("ImpIva") = FormatNumber(objrsDatos.Item("Impuesto"), 2)
            dr("Importe") = FormatNumber(objrsDatos.Item("Importe"), 2)
            dr("Iva") = Trim(objrsDatos.Item("Iva"))
            dr("PorcDescuento") = Trim(objrsDatos.Item("PorcDscto"))
            Dtt.Rows.Add(dr)
         Loop
      End If
      objrsDatos.Close()
      objrsDatos = Nothing

      Return Dtt
ErrStimacion:
      objrsDatos = Nothing
      Dtt.Rows.Clear()
      MsgBox(Err.Description, vbOKOnly, "Error ( GeneraReporteMovtoAlmacen ) ")
      Return Dtt
   End Function
   ''' <summary>
   ''' The provider picker returns its choice in Glb_Proveedor, and the name is looked up from that
   ''' code; errors in any step are passed over.
   ''' </summary>
   Private Sub BtnBuscarProveedor_Click(sender As Object, e As EventArgs) Handles BtnBuscarProveedor.Click
      On Error Resume Next
      frmSelProveedor.ShowDialog()
      TxtProovedor.Text = Glb_Proveedor
      TxtNombreProveedor.Text = TraeProveedor(Trim(TxtProovedor.Text), "", "PROVEEDOR")
      TxtProovedor.Focus()
   End Sub
   ''' <summary>
   ''' A non-numeric code clears both provider boxes. For a numeric one the name is fetched and
   ''' Glb_EstatusProveedor is checked. Only a status whose first four upper-cased characters are
   ''' NORM, such as NORMAL, is accepted; any other status, including an empty one, clears the
   ''' fields and returns focus.
   ''' </summary>
   Private Sub TxtProovedor_LostFocus(sender As Object, e As EventArgs) Handles TxtProovedor.LostFocus
      On Error Resume Next
      If Not IsNumeric(TxtProovedor.Text) Then
         TxtProovedor.Text = ""
         TxtNombreProveedor.Text = ""
      Else
         TxtNombreProveedor.Text = TraeProveedor(Trim(TxtProovedor.Text), "", "PROVEEDOR")
         If Mid(UCase(Trim(Glb_EstatusProveedor)), 1, 4) <> "NORM" Then
            Beep()
            MsgBox("El Proveedor : " & Trim(TxtProovedor.Text) & " - " & Trim(TxtNombreProveedor.Text) & " No Presenta un Estatus NORMAL", vbCritical + vbOKOnly, "Proveedor no Valido")
            TxtProovedor.Text = ""
            TxtNombreProveedor.Text = ""
            TxtProovedor.Focus()
         End If
      End If
   End Sub
   ''' <summary>
   ''' Orders can only be listed for a provider, so the provider and the selected branch are handed
   ''' to frmSelOrdenCompra before it opens.
   ''' </summary>
   Private Sub btnBuscaOC_Click(sender As Object, e As EventArgs) Handles btnBuscaOC.Click
      If TxtProovedor.Text.Trim.Length <= 0 Then
         MsgBox("Debes especificar el Proveedor para mostrar las OC pendientes de recepcionar", vbExclamation, "")
         Exit Sub
      End If
      frmSelOrdenCompra.TxtProovedor.Text = TxtProovedor.Text
      frmSelOrdenCompra.TxtNombreProveedor.Text = TxtNombreProveedor.Text
      frmSelOrdenCompra.Txt_Id_Sucursal.Text = Me.cboSucursal.Text
      frmSelOrdenCompra.ShowDialog()
      ' An empty sOC_Sel after the dialog means nothing was picked, and the current order and
      ' lines stay as they are.
      If sOC_Sel.Trim.Length > 0 Then
         ' Replacing an order already entered with a different one reloads the detail, so it needs
         ' confirmation; answering No keeps the old order and its lines. A first pick, or the same
         ' order again, reloads without asking.
         If txtOC.Text.Trim.Length > 0 And sOC_Sel.Trim.Length > 0 And txtOC.Text <> sOC_Sel Then
            If MsgBox("Estas seguro de cambiar la OC, se actualizara la informacion del detalle de la recepcion ", vbQuestion + vbYesNo, "Pedido de Origen ha sido modificado") = vbYes Then
               RellenaGridDetallePedidos(sOC_Sel)
            Else
               Exit Sub
            End If
         Else
            RellenaGridDetallePedidos(sOC_Sel)
         End If
         txtOC.Text = sOC_Sel
         TxtConcepto.Text = sConcepto_OC_Sel
         txtOC.Focus()
      End If
   End Sub
   ''' <summary>
   ''' Returns True when the order has at least one PedidosDet line with CantPendiente above zero,
   ''' and False otherwise or on an error, which is also shown.
   ''' </summary>
   Function ValidarOCxRecibir(sPedido As String) As Boolean
      On Error GoTo ErrRecepcion
      Dim cmd As SqlCommand
      Dim objrsDatos As SqlDataReader
      Dim sSQL As String

      sSQL = ""
      sSQL &= " Select articulo from PedidosDet "
      sSQL &= " Where Pedido=@Pedido"
      sSQL &= " and CantPendiente> 0"
      cmd = New SqlClient.SqlCommand(sSQL, Glb_cnnServer)
      ' If(sPedido, "") turns a Nothing order into an empty string, so the parameter always
      ' carries a value.
      cmd.Parameters.AddWithValue("@Pedido", If(sPedido, ""))
      objrsDatos = cmd.ExecuteReader
      Cursor = Cursors.WaitCursor
      If objrsDatos.HasRows Then
         Return True
      Else
         Return False
      End If

ErrRecepcion:
      ValidarOCxRecibir = False
      MsgBox(Err.Description, vbCritical, "Error ( ValidarOCxRecibir )")
   End Function
   ''' <summary>
   ''' Applies the same numeric and NORM status rule as TxtProovedor to the provider filter of the
   ''' consultation.
   ''' </summary>
   Private Sub txtProoveedorConsulta_LostFocus(sender As Object, e As EventArgs) Handles txtProveedorConsulta.LostFocus
      On Error Resume Next
      If Not IsNumeric(txtProveedorConsulta.Text) Then
         txtProveedorConsulta.Text = ""
         txtNomProveedorConsulta.Text = ""
      Else
         txtNomProveedorConsulta.Text = TraeProveedor(Trim(txtProveedorConsulta.Text), "", "PROVEEDOR")
         If Mid(UCase(Trim(Glb_EstatusProveedor)), 1, 4) <> "NORM" Then
            Beep()
            MsgBox("El Proveedor : " & Trim(txtProveedorConsulta.Text) & " - " & Trim(txtNomProveedorConsulta.Text) & " No Presenta un Estatus NORMAL", vbCritical + vbOKOnly, "Proveedor no Valido")
            txtProveedorConsulta.Text = ""
            txtNomProveedorConsulta.Text = ""
            txtProveedorConsulta.Focus()
         End If
      End If
   End Sub
   ''' <summary>
   ''' Fills the consultation filter from the provider picker the same way as BtnBuscarProveedor,
   ''' ignoring errors.
   ''' </summary>
   Private Sub cmdBuscaProvConsulta_Click(sender As Object, e As EventArgs) Handles cmdBuscaProvConsulta.Click
      On Error Resume Next
      frmSelProveedor.ShowDialog()
      txtProveedorConsulta.Text = Glb_Proveedor
      txtNomProveedorConsulta.Text = TraeProveedor(Trim(txtProveedorConsulta.Text), "", "PROVEEDOR")
      txtProveedorConsulta.Focus()
   End Sub
   Private Sub btnDesactualizar_Click(sender As Object, e As EventArgs) Handles btnDesactualizar.Click
      Dim Rfila As Integer
      Dim NoMovto As String
      Dim TipoMovto As String
      Dim sSucursal As String

      If Grid.Rows.Count < 1 Then
         MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
         Exit Sub
      End If
      Rfila = Grid.CurrentRow.Index
      NoMovto = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
      sSucursal = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString
      ' The status is read here and kept in EstatusMovimientoInv, which DesActualizar checks next.
      EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sSucursal, NoMovto, "Estatus")
      TipoMovto = Grid.Rows(Rfila).Cells("ColTipoMovimiento").Value

      DesActualizar(TipoMovto, NoMovto, sSucursal)
   End Sub
   ''' <summary>
   ''' After confirmation, only a movement whose stored status is ACTUALIZAD (trimmed, any case)
   ''' goes to SP_DesactualizarMovtoInvent. When that call returns True, a message is shown and Grid
   ''' is reloaded; otherwise the grid stays as it is.
   ''' </summary>
   Sub DesActualizar(sTipo As String, sMovto As String, sId_Sucursal As String)
      If MsgBox("Deseas Desctualizar el Movimiento : " &
                       Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then
         Exit Sub
      End If

      If EstatusMovimientoInv.Trim.ToUpper = "ACTUALIZAD" Then
         If SP_DesactualizarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) Then
            MsgBox("El Movimiento se Desactualizo satisfactoriamente ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Atencion")
            RellenaGrid()
         End If
      Else
         MsgBox("El Movimiento no cuenta con un estatus ACTUALIZAD", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Estatus Incorrecto")
      End If
   End Sub
   Private Sub GridArti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles GridArti.CellBeginEdit

   End Sub
   ''' <summary>
   ''' Runs when a Recibida or ColDevuelta cell ends editing. A blank or non-numeric Enviada or
   ''' Recibida becomes 0. For Recibida, a received quantity above the sent one is reset to 0, and
   ''' Pendiente is recomputed: with Enviada 10, Recibida 4 gives Pendiente 6, while Recibida 12
   ''' becomes 0 with Pendiente 10. ColDevuelta gets only the zero filling.
   ''' </summary>
   Private Sub GridArti_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridArti.CellEndEdit
      If GridArti.Rows.Count > 0 And (GridArti.Columns(e.ColumnIndex).Name.ToUpper = "RECIBIDA" Or GridArti.Columns(e.ColumnIndex).Name.ToUpper = "COLDEVUELTA") Then
         If String.IsNullOrEmpty(GridArti.Rows(e.RowIndex).Cells("Enviada").Value) Or Not IsNumeric(GridArti.Rows(e.RowIndex).Cells("Enviada").Value) Then GridArti.Rows(e.RowIndex).Cells("Enviada").Value = 0
         If String.IsNullOrEmpty(GridArti.Rows(e.RowIndex).Cells("Recibida").Value) Or Not IsNumeric(GridArti.Rows(e.RowIndex).Cells("Recibida").Value) Then GridArti.Rows(e.RowIndex).Cells("Recibida").Value = 0
         Dim EnvRecep As Double
         Dim nCantRecibida As Double
         EnvRecep = GridArti.Rows(e.RowIndex).Cells("Enviada").Value
         nCantRecibida = GridArti.Rows(e.RowIndex).Cells("Recibida").Value
         ' The "> 0" part means a zero received quantity is kept as it is.
         If nCantRecibida > EnvRecep And nCantRecibida > 0 Then nCantRecibida = 0
         If GridArti.Columns(e.ColumnIndex).Name.ToUpper.Trim = "RECIBIDA" Then
            Dim nCantPendiente As Double
            nCantPendiente = EnvRecep - nCantRecibida
            GridArti.Rows(e.RowIndex).Cells("Recibida").Value = nCantRecibida
            GridArti.Rows(e.RowIndex).Cells("Pendiente").Value = nCantPendiente
         End If
      End If
   End Sub
   ''' <summary>
   ''' Rows with an empty Enviada are left alone. For a row with an article, Recibida becomes
   ''' editable and green when AccionMovtosInv is 1 or 2, and read-only and white otherwise. The
   ''' current cell moves to that Recibida cell in both cases.
   ''' </summary>
   Private Sub GridArti_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles GridArti.RowsAdded
      If GridArti.Rows(e.RowIndex).Cells("Enviada").Value.ToString.Trim.Length = 0 Then Exit Sub
      If GridArti.Rows(e.RowIndex).Cells("Articulo").Value.ToString.Trim.Length > 0 Then
         If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Then
            GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("Recibida")
            GridArti.CurrentCell.ReadOnly = False
            GridArti.Rows(e.RowIndex).Cells("Recibida").Style.BackColor = Color.LightGreen
         Else
            GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("Recibida")
            GridArti.CurrentCell.ReadOnly = True
            GridArti.Rows(e.RowIndex).Cells("Recibida").Style.BackColor = Color.White
         End If
      End If
   End Sub
   ''' <summary>
   ''' A click on a non-empty ColPoliza or ColCPoliza cell opens frmVerCtbPoliza in CONSULTA mode
   ''' for that policy of Glb_Id_Empresa. The form's default instance is closed and set to Nothing
   ''' afterwards, so the next click opens a fresh one.
   ''' </summary>
   Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick
      If e.RowIndex >= 0 Then
         Dim sTrae As String = ""
         If Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLPOLIZA" Or Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLCPOLIZA" Then
            If Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLPOLIZA" Then
               sTrae = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColPoliza").Value.ToString)
            Else
               sTrae = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColCPoliza").Value.ToString)
            End If
            If Trim(sTrae) <> "" Then
               frmVerCtbPoliza.CmbEmpresa.Text = Glb_Id_Empresa
               frmVerCtbPoliza.TxtPoliza.Text = sTrae
               frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
               frmVerCtbPoliza.ShowDialog()
               frmVerCtbPoliza.Close()
               frmVerCtbPoliza = Nothing
            End If
         End If
      End If
   End Sub
End Class
