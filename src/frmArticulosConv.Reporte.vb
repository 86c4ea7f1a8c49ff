' Captures article lines for an inventory movement and handles the movement list and its printed
' report. Added articles are checked for duplicates and for raw-material availability, then
' appended to dtDetalleMovtosInv, which is bound to GridArti; the footer totals are recomputed
' after every add or removal. The iSelectTab flag blocks every tab change except one requested
' through ResetTABS. From the movement grid, BtnActualizar must first store the movement status in
' EstatusMovimientoInv, because Actualizar reads it. The report takes its header from formula
' fields filled by one query and its detail lines from the table returned by
' GeneraReporteMovtoAlmacen.
#Region "Importaciones"
#End Region

Partial Public Class frmArticulosConv
    Inherits System.Windows.Forms.Form

#Region "Declaracion de variables"

#End Region

    ''' <summary>
    ''' Shows the maximum quantity reported by the availability lookup in CmbCantidad_LostFocus.
    ''' </summary>
    Public WithEvents lblDisponibilidad As System.Windows.Forms.Label

#Region "Agregar Articulo a Orden Compra"
    ''' <summary>
    ''' Requires an article code and rejects duplicates in the temporary and main detail tables. It
    ''' then builds a detail row from the capture fields, appends it and refreshes the grid and
    ''' totals. Any runtime error jumps to L0 and is only reported in a message box.
    ''' </summary>
    Private Sub cmdAgregaaArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAgregaaArt.Click
        On Error GoTo L0
        If TxtCodigoArticulo.Text.Trim.Length <> 0 Then
            If Me.dtDetalleMovtosInvTempo.Rows.Count > 0 Then
                ' The duplicate rule applies only when txtInventariable is above zero, so an
                ' article with 0 can be added more than once. For example, "A1" already in the
                ' table with txtInventariable "1" is blocked, but with "0" it passes. The text is
                ' converted implicitly, so non-numeric text raises an error that lands in L0.
                If Me.dtDetalleMovtosInvTempo.Select("Articulo='" + TxtCodigoArticulo.Text.Trim + "'").Count > 0 And txtInventariable.Text > 0 Then
                    MsgBox("El articulo ya se encuentra en la cotizacion temporal que se generara,imposible de agregar ", MsgBoxStyle.Exclamation, "Articulo duplicado")
                    Exit Sub
                End If
            End If

            If Me.dtDetalleMovtosInv.Rows.Count > 0 Then
                If Me.dtDetalleMovtosInv.Select("Articulo='" + TxtCodigoArticulo.Text.Trim + "'").Count > 0 And txtInventariable.Text > 0 Then
                    MsgBox("El articulo ya se encuentra en la cotizacion,imposible de agregar ", MsgBoxStyle.Exclamation, "Articulo duplicado")
                    Exit Sub
                End If
            End If

            ' Agregado 16OCT2022
            CalcularTotalArticulo()

            ' NewRow gives a row with the table's schema, but the row is not part of
            ' dtDetalleMovtosInv until Rows.Add below. RowTemDetalle is a form-level field, not a
            ' local.
            RowTemDetalle = Me.dtDetalleMovtosInv.NewRow
            RowTemDetalle("Movimiento") = txtMovimiento.Text.Trim
            RowTemDetalle("Articulo") = Me.TxtCodigoArticulo.Text
            RowTemDetalle("Descripcion") = Me.TxtNombreArticulo.Text.Trim
            RowTemDetalle("unidadvta") = Me.TxtUnidadVta.Text.Trim
            ' Val takes the leading numeric part of the text, so "12abc" gives 12 and empty text
            ' gives 0.
            RowTemDetalle("enviada") = Val(Me.CmbCantidad.Text)
            RowTemDetalle("recibida") = 0
            RowTemDetalle("costo") = Val(Me.TxtCosto.Text)
            RowTemDetalle("iva") = Val(Me.CboIVA.Text)
            ' FormatNumber returns text rounded to two decimals, for example "15.5" becomes
            ' "15.50". The column then converts that text to its own type.
            RowTemDetalle("impiva") = FormatNumber(TxtImpIva.Text, 2)
            RowTemDetalle("importe") = FormatNumber(TxtImporte.Text, 2)
            RowTemDetalle("subtotal") = FormatNumber(TxtSubTotal.Text, 2)
            ' New lines are stored with Renglon 0.
            RowTemDetalle("Renglon") = 0

            Me.dtDetalleMovtosInv.Rows.Add(RowTemDetalle)

            ' The grid is rebound and the footer totals are recomputed so both match the table
            ' after the append.
            Me.GridArti.DataSource = dtDetalleMovtosInv
            TotalesCotizacion()

            'Limpiando Datos de articulo
            resetArticulo()
            ' After the capture fields are cleared, focus goes back to the code box for the next
            ' article.
            Me.TxtCodigoArticulo.Focus()
        Else
            MsgBox("Debes especificar el Articulo a Agregar", MsgBoxStyle.Exclamation, "Agregando Articulo ")
        End If

        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub
#End Region

    ''' <summary>
    ''' Asks Conexiones.SP_DisponibilidadMP how much can be produced for the company, origin,
    ''' article and quantity. The add button is enabled only when the available amount covers the
    ''' quantity. For example, 8 available against 10 requested disables adding, while 10 against 10
    ''' enables it.
    ''' </summary>
    Private Sub CmbCantidad_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCantidad.LostFocus
        On Error GoTo L0
        Disponible = Conexiones.SP_DisponibilidadMP(Glb_Id_Empresa, cboOrigen.Text, Me.TxtCodigoArticulo.Text, Val(CmbCantidad.Text))
        FormatNumber(Trim(Disponible), 2)
        Me.lblDisponibilidad.Text = "Maximo: " & Trim(Disponible)

        ' The comparison is numeric: Disponible against the Val of the quantity text.
        If Disponible < Val(CmbCantidad.Text) Then
            MsgBox("No hay materia prima suficiente, la cantidad especificada es " & FormatNumber(Trim(Val(CmbCantidad.Text)), 2) & " unidades y la disponible alcanza para " & FormatNumber(Trim(Disponible), 2) & " unidades", MsgBoxStyle.OkOnly, "Consulta materia prima")
            cmdAgregaaArt.Enabled = False
        Else
            MsgBox("Hay materia prima para generar " & Trim(Disponible) & " unidades", MsgBoxStyle.OkOnly, "Consulta materia prima")
            cmdAgregaaArt.Enabled = True
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporteMovtoAlmacen ) ")
    End Sub
    ''' <summary>
    ''' Removes the selected detail line and refreshes the totals. For a row added since the last
    ''' AcceptChanges, DataRow.Delete removes it from the table outright.
    ''' </summary>
    Private Sub cmdQuitarArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitarArt.Click
        On Error GoTo L0
        ' The only guard is an empty grid; with rows present, the current row is assumed to be
        ' bound to a DataRowView.
        If Me.GridArti.Rows.Count <= 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevamente", MsgBoxStyle.Information, "No ahi Articulo seleccinado")
            Exit Sub
        End If

        ' The table row bound to the grid's current row is the one deleted from
        ' dtDetalleMovtosInv.
        CType(GridArti.CurrentRow.DataBoundItem, DataRowView).Row.Delete()

        Me.GridArti.DataSource = dtDetalleMovtosInv
        TotalesCotizacion()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub
    Private Sub CmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Opens the article picker modally and reads the chosen code back from Glb_Articulo. It then
    ''' looks up the name and calls TxtCodigoArticulo_LostFocus directly, so the same processing
    ''' runs as when the user leaves the code box. Because of On Error Resume Next, a failing step
    ''' is skipped and the remaining steps still run.
    ''' </summary>
    Private Sub BtnBuscarArticulo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarArticulo.Click
        On Error Resume Next
        Call frmSelArticulo.ShowDialog()
        Me.TxtCodigoArticulo.Text = Glb_Articulo
        Me.TxtNombreArticulo.Text = Conexiones.TraeArticulo(Me.TxtCodigoArticulo.Text, "")
        TxtCodigoArticulo_LostFocus(sender, e)
    End Sub
    ''' <summary>
    ''' Fills the footer from DataTable.Compute aggregates over dtDetalleMovtosInv. count(Articulo)
    ''' counts non-null article values, while Rows.Count counts every row.
    ''' </summary>
    Sub TotalesCotizacion()
        If Me.dtDetalleMovtosInv.Rows.Count > 0 Then
            Me.TxtTotArticulos.Text = FormatNumber(Me.dtDetalleMovtosInv.Compute("count(Articulo)", ""), 0)
            Me.TxtTotImpIva.Text = FormatNumber(Me.dtDetalleMovtosInv.Compute("sum(impiva)", ""), 2)
            Me.TxtTotRenglones.Text = FormatNumber(Me.dtDetalleMovtosInv.Rows.Count, 0)
            Me.TxtTotSubTotal.Text = FormatNumber(Me.dtDetalleMovtosInv.Compute("sum(importe)", ""), 2)
            Me.txtTotImporte.Text = FormatNumber(Me.dtDetalleMovtosInv.Compute("sum(subtotal)", ""), 2)
        Else
            ' With an empty table, every total is set to 0 directly instead of formatting an
            ' aggregate computed over no rows.
            Me.TxtTotArticulos.Text = 0
            Me.TxtTotImpIva.Text = 0

            Me.TxtTotRenglones.Text = 0
            Me.TxtTotSubTotal.Text = 0
            Me.txtTotImporte.Text = 0
        End If

    End Sub
    Sub EnviarCotizacion(ByVal iopc As Integer)

    End Sub
    ''' <summary>
    ''' Switches to the capture tab for AccionMovtosInv 1 through 5, or to the consult tab when
    ''' AccionClientes is 0. iSelectTab is set just before SelectTab so that the Selecting handler
    ''' lets the change through. In any other case the tab stays as it is.
    ''' </summary>
    Sub ResetTABS()
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 3 Or AccionMovtosInv = 4 Or AccionMovtosInv = 5 Then
            iSelectTab = 1
            SSTab.SelectTab(TabCaptura)
            Exit Sub
        End If

        If AccionClientes = 0 Then
            iSelectTab = 1
            SSTab.SelectTab(TabConsulta)
        End If
    End Sub
    ''' <summary>
    ''' Cancels every tab change unless iSelectTab is 1. It then resets the flag, so only one
    ''' programmatic switch passes, and tab clicks by the user are always cancelled.
    ''' </summary>
    Private Sub SSTab_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles SSTab.Selecting
        If iSelectTab = 1 Then
            e.Cancel = False
            iSelectTab = 0
            Exit Sub
        End If

        e.Cancel = True
    End Sub
    ''' <summary>
    ''' Reads the sale, client and UUID of the current grid row and warns when the UUID is not
    ''' blank. In both cases it reloads the grid with RellenaGrid.
    ''' </summary>
    Private Sub btnTimbrar_Click(sender As Object, e As EventArgs)
        Dim iRow As Integer = Me.Grid.CurrentRow.Index
        Dim idCliente, idVenta, UUID As String
        If iRow >= 0 Then
            idVenta = Grid.Rows(iRow).Cells("ColVenta").Value.ToString.Trim
            idCliente = Grid.Rows(iRow).Cells("ColCliente").Value.ToString.Trim

            UUID = Grid.Rows(iRow).Cells("ColUUID").Value.ToString.Trim
            If UUID.TrimEnd.Trim.Length > 0 Then
                MsgBox("El documento seleccionado ya ha sido timbrado " +
                        "anteriormente, favor de revizar su informacion", MsgBoxStyle.Exclamation, "Operacion Cancelada")

            End If
            RellenaGrid()
        End If

    End Sub
    ''' <summary>
    ''' Reads the sale, client and UUID of the current row, then reloads the grid with RellenaGrid.
    ''' </summary>
    Private Sub btnCancelaTimbre_Click(sender As Object, e As EventArgs)
        Dim iRow As Integer = Me.Grid.CurrentRow.Index
        Dim idCliente, idVenta, UUID As String
        If iRow >= 0 Then
            idVenta = Grid.Rows(iRow).Cells("ColVenta").Value.ToString.Trim
            idCliente = Grid.Rows(iRow).Cells("ColCliente").Value.ToString.Trim

            UUID = Grid.Rows(iRow).Cells("ColUUID").Value.ToString.Trim
            RellenaGrid()
        End If

    End Sub

    ''' <summary>
    ''' Checks that a row is selected and reads its movement, origin branch and type. It stores the
    ''' movement's Estatus in EstatusMovimientoInv before calling Actualizar, which depends on that
    ''' value.
    ''' </summary>
    Private Sub BtnActualizar_Click(sender As Object, e As EventArgs) Handles BtnActualizar.Click
        Dim iRow As Integer
        If Me.Grid.Rows.Count <= 0 OrElse Me.Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        iRow = Me.Grid.CurrentRow.Index

        'Actualizando 
        Dim iRequisicion As String
        Dim id_sucursal As String
        Dim tMovimiento As String

        ' The row here comes from CurrentCell.RowIndex while the type below uses iRow; both point
        ' to the same row whenever a current cell exists.
        iRequisicion = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
        id_sucursal = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColSucursalOri").Value.ToString()

        tMovimiento = Me.Grid.Rows(iRow).Cells("ColTipoMovimiento").Value
        EstatusMovimientoInv = Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, id_sucursal, iRequisicion, "Estatus")

        Call Actualizar(tMovimiento, iRequisicion, id_sucursal)

    End Sub

    ''' <summary>
    ''' After a Yes confirmation, it calls ALM_SP_Actualizar_MovtosInvent only when the stored
    ''' status is ENPROCESO, compared after trimming and upper-casing. On True it confirms and
    ''' reloads the grid. On False nothing more is shown here.
    ''' </summary>
    Sub Actualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        If MsgBox("Deseas Actualizar  el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmar") = MsgBoxResult.No Then Exit Sub

        If EstatusMovimientoInv.Trim.ToUpper = "ENPROCESO" Then
            If Conexiones.ALM_SP_Actualizar_MovtosInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) = True Then
                MsgBox("El Movimiento se Actualizo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                RellenaGrid()
            End If

        Else
            MsgBox("El Movimiento no cuenta con un estatus ENPROCESO", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
        End If
    End Sub

    Private Sub CmdReporteResumido_Click(sender As Object, e As EventArgs) Handles CmdReporteResumido.Click
        GenerarReporte()
    End Sub

    ''' <summary>
    ''' Prints the selected movement with rptEnvasado.rpt from GlbRutaAccesoReportes. Company data
    ''' loaded by Conexiones.DatosEmpresa fills the company formula fields, the header query fills
    ''' the movement fields and GeneraReporteMovtoAlmacen supplies the detail rows. The viewer opens
    ''' maximized and without blocking.
    ''' </summary>
    Sub GenerarReporte()
        Dim Movimiento As String
        Dim iRow As Integer
        Dim Sql As String = ""
        Dim tMovto As String
        Dim Rpt As FrmReporte
        Dim cm As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader


        'Reportes normales con fila escogida del grid

        If Me.Grid.Rows.Count <= 0 OrElse Me.Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        iRow = Me.Grid.CurrentRow.Index

        Movimiento = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
        tMovto = Me.Grid.Rows(iRow).Cells("ColTipoMovimiento").Value

        NombreReporteCrystal = "rptEnvasado.rpt"

        If MsgBox("Deseas Imprimir El Reporte del " & UCase(tMovto), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Generar Reporte de MOVIMIENTO : " & Trim(Movimiento)) = MsgBoxResult.Yes Then

            Rpt = New FrmReporte
            Reporte.Load(GlbRutaAccesoReportes & "\" & NombreReporteCrystal)

            Conexiones.DatosEmpresa(MdiPrincipal.CboEmpresas.Text.Trim)
            ' Each formula value is wrapped in single quotes so the report treats it as a string
            ' literal.
            Reporte.DataDefinition.FormulaFields().Item("Empresa").Text = "'" & Trim(GLb_NombreEmpresa) & "'"
            Reporte.DataDefinition.FormulaFields().Item("CiudadEdoPaisEmpresa").Text = "'" & Trim(Glb_CiudadEdoPaisEmpresa) & "'"
            Reporte.DataDefinition.FormulaFields().Item("DireccionEmpresa").Text = "'" & Trim(Glb_DomicilioEmpresa) & "'"
            Reporte.DataDefinition.FormulaFields().Item("RFCEmpresa").Text = "'" & Trim(Glb_Rfc_Empresa) & "'"
            Reporte.DataDefinition.FormulaFields().Item("TelefonoEmpresa").Text = "'" & Trim(Glb_TelefonoEmpresa) & "'"

            Sql = Conexiones.EstableceSqlReporteMovtosAlmacen(Trim(Movimiento), tMovto)
            cm = New SqlClient.SqlCommand(Sql, Conexiones.Glb_cnnServer())
            dr = cm.ExecuteReader()
            ' If the header read fails, the error message is shown and the report is not
            ' displayed. The Finally block closes the reader in both the success and failure
            ' cases.
            Try

            If dr.HasRows Then
                ' Every header row overwrites the same formula fields, so when the query returns
                ' several rows, the last one read is printed.
                Do While dr.Read
                    Reporte.DataDefinition.FormulaFields().Item("txtFirma").Text = "'" & "ENVASADO DE PRODUCTO" & "'"
                    Reporte.DataDefinition.FormulaFields().Item("txtPiePag").Text = "'" & "ENVASADO DE PRODUCTO" & "'"

                    Reporte.DataDefinition.FormulaFields().Item("Sucursal").Text = "'" & Trim(dr("SucOrigen")) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("Sucursal1").Text = "'" & Trim(dr("SucDestino")) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("TipoMovto").Text = "'" & Trim(dr("TipoMovimiento")) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("Movimiento").Text = "'" & Trim(Movimiento) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("FolioMovto").Text = "'" & Trim(dr("FolioAlmacen")) & "'"
                    ' The date is printed as two-digit day, two-digit month and four-digit year,
                    ' separated by slashes.
                    Reporte.DataDefinition.FormulaFields().Item("FechaMovto").Text = "'" & Format(dr("Fecha"), "dd/MM/yyyy") & "'"
                    Reporte.DataDefinition.FormulaFields().Item("Estatus").Text = "'" & Trim(dr("Estatus")) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("DoctoOrigen").Text = "'" & Trim(dr("DoctoRef")) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("FolioDoctoOrigen").Text = "'" & Trim(dr("FolioDoctoRef")) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("FechaDoctoOrigen").Text = "'" & Trim(dr("FechaDoctoOrigen")) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("Comentarios").Text = "'" & Trim(dr("Comentarios")) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("ConceptoMovto").Text = "'" & Trim(dr("Concepto")) & "'"
                    Reporte.DataDefinition.FormulaFields().Item("id_Usuario").Text = "'" & Trim(dr("id_Usuario")) & "'"
                Loop
            End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error ( GenerarReporte )")
                Exit Sub
            Finally
                dr.Close()
            End Try
            dr = Nothing

            ' The detail table becomes the report's data source only after the header fields are
            ' set and the reader is closed.
            DtMovtoAlmacen = GeneraReporteMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Trim(Movimiento))

            Reporte.SetDataSource(DtMovtoAlmacen)

            Rpt.Visor.ReportSource = Reporte
            Rpt.WindowState = FormWindowState.Maximized
            Rpt.Show()
        End If

    End Sub

    ''' <summary>
    ''' Runs the detail query for the movement and copies each row into a new typed RptMovtosAlmacen
    ''' table. nombre maps to Descripcion, Cantidad to Pedida and Impuesto to ImpIva, and amounts
    ''' are stored as two-decimal text. On error, L0 closes the reader, empties the table, shows the
    ''' message and still returns a table.
    ''' </summary>
    Public Function GeneraReporteMovtoAlmacen(ByVal Id_Empresa As String, ByVal sMovimiento As String) As DataTable
        On Error GoTo L0
        Dim sqlSelect As String

        Dim cm As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim Row As DataRow
        Dim DtMovimiento As DataTable

        sqlSelect = Conexiones.EstableceSqlReporteMovtosAlmacenDetalleEnvase(Trim(sMovimiento))

        DtMovimiento = New dsAlmacen.RptMovtosAlmacenDataTable
        cm = New SqlClient.SqlCommand(sqlSelect, Conexiones.Glb_cnnServer())
        ' The reader is opened on the shared connection from Glb_cnnServer and must be closed
        ' before that connection runs another reader.
        dr = cm.ExecuteReader()
        DtMovimiento.Rows.Clear()

        If dr.HasRows Then
            Do While dr.Read
                Row = DtMovimiento.NewRow
                Row("Articulo") = Trim(dr("Articulo"))
                Row("unidadvta") = Trim(dr("unidadvta"))
                Row("Descripcion") = Trim(dr("nombre"))
                Row("Pedida") = FormatNumber(dr("Cantidad"), 2)
                Row("Costo") = FormatNumber(dr("Costo"), 2)
                Row("SubTotal") = FormatNumber(dr("SubTotal"), 2)
                Row("ImpIva") = FormatNumber(dr("Impuesto"), 2)
                Row("Importe") = FormatNumber(dr("Importe"), 2)
                Row("Iva") = Trim(dr("Iva"))
                DtMovimiento.Rows.Add(Row)

            Loop
        End If

        dr.Close()
        dr = Nothing

        Return DtMovimiento

L0:
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        DtMovimiento.Rows.Clear()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporteMovtoAlmacen ) ")
        Return DtMovimiento

    End Function
    Function DisponibilidadMP(ByVal id_empresa As String, ByVal cve_sucursal As Integer, ByVal artprod As String, ByVal cantidad As String) As DataTable
        Dim dt As DataTable = Nothing

        Return dt
    End Function
    Function SqlReportes(ByVal iOpt As Integer, ByVal sCveDocumento As String) As String
        Dim sSql As String = ""


        Return sSql
    End Function

    ''' <summary>
    ''' Returns True when the order has at least one PedidosDet line with CantPendiente above zero,
    ''' and False otherwise. Any error also gives False, after the cursor is restored and a message
    ''' is shown.
    ''' </summary>
    Function ValidarOCxRecibir(ByVal sPedido As String) As Boolean
        On Error GoTo L0
        Dim sqlSelect As String
        sqlSelect = ""
        sqlSelect = sqlSelect & " Select articulo from PedidosDet "
        sqlSelect = sqlSelect & " Where Pedido=@Pedido"
        sqlSelect = sqlSelect & " and CantPendiente> 0"

        Dim cm As New SqlClient.SqlCommand(sqlSelect, Conexiones.Glb_cnnServer())
        ' The value is passed as a parameter, and a Nothing order number becomes an empty string
        ' through If.
        cm.Parameters.AddWithValue("@Pedido", If(sPedido, ""))
        Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader()
        Cursor = Cursors.WaitCursor

        ' Every successful call also empties dtDetalleMovtosInv, whatever the result.
        Me.dtDetalleMovtosInv.Rows.Clear()
        ' HasRows is read before the reader closes, because it can no longer be read after Close.
        Dim bPendientes As Boolean = dr.HasRows
        dr.Close()
        Cursor = Cursors.Default
        If bPendientes Then
            Return True
        Else
            Return False

        End If
L0:
        ValidarOCxRecibir = False
        Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error ( ValidarOCxRecibir )")
    End Function

    Private Sub GridArti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles GridArti.CellBeginEdit

    End Sub

End Class
