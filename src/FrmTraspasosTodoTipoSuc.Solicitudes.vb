' Handles the buttons and grid clicks of a branch-transfer screen. The request grid supports new,
' modify, consult, delete and request actions; the screen also exports to Excel, prints a Crystal
' report for the selected row of the active tab, and opens the poliza viewer from poliza columns.
' The action handlers read the movement, origin and destination from the current grid row into
' shared fields and store an action code in glb_iAccionTraspasos. They then pass these values to a
' freshly recreated FrmTraspasosDet, which is shown modally. Modify, delete and request first look
' up the movement status through DameValorMovtoAlmacen and continue only on CAPTURA; delete and
' request reload the grid with RellenaGrid after their stored procedure returns True. Printing
' fills the report's header formulas from one query and binds line detail built by
' GeneraReporteMovtoAlmacen.
Imports calvaTix.Conexiones

Partial Public Class FrmTraspasosTodoTipoSuc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then hands the whole Grid to Conexiones.Exporta_a_Excel; the wait
    ''' cursor covers the export and is set back to default afterwards.
    ''' </summary>
    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", vbQuestion + vbYesNo, "Exportar a Excel") = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Conexiones.Exporta_a_Excel(Grid)
            Me.Cursor = Cursors.Default
        End If
    End Sub


    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Reset()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens the detail form empty to capture a new request: action code 1, type fixed to SOLTRA,
    ''' accept and cancel buttons shown and the return button hidden.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        glb_iAccionTraspasos = 1

        ' Disposing the default instance first makes the next reference to FrmTraspasosDet build a
        ' new form, so no values from a previous use remain before the fields below are set.
        FrmTraspasosDet.Dispose()
        FrmTraspasosDet.chkTodas.Checked = True
        FrmTraspasosDet.txtTipo.Text = "SOLTRA"
        FrmTraspasosDet.CmdAceptar.Visible = True
        FrmTraspasosDet.CmdCancela.Visible = True
        FrmTraspasosDet.cmdRegresar.Visible = False
        FrmTraspasosDet.ShowDialog()

    End Sub

    ''' <summary>
    ''' Edits the selected request; action code 2 is stored even when the checks below end the
    ''' handler.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        glb_iAccionTraspasos = 2

        ' Guards against an empty grid or no current cell, since the lookups below index the
        ' current row.
        If Me.Grid.Rows.Count < 1 OrElse Me.Grid.CurrentCell Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
            Exit Sub
        End If


        MovimientoInv = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
        sOrigen = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColSucursalori").Value.ToString()
        sDestino = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColSucursaldes").Value.ToString()

        ' Status is looked up for the company shown in the MDI company combo and the row's origin
        ' branch; only a movement still in CAPTURA may be edited.
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sOrigen, MovimientoInv, "Estatus")

        If UCase(Trim(EstatusMovimientoInv)) <> "CAPTURA" Then
            MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) _
            & " No Presenta un Estatus de Captura, no es Posible Modificarlo", vbCritical + vbOKOnly, "Estatus Incorrecto")
            Exit Sub
        End If

        ' Same fresh-form setup as a new request, plus the selected movement and both branches
        ' preloaded so the detail form opens on that record.
        FrmTraspasosDet.Dispose()
        FrmTraspasosDet.chkTodas.Checked = True
        FrmTraspasosDet.txtTipo.Text = "SOLTRA"
        FrmTraspasosDet.CmdAceptar.Visible = True
        FrmTraspasosDet.CmdCancela.Visible = True
        FrmTraspasosDet.cmdRegresar.Visible = False
        FrmTraspasosDet.txtMovimiento.Text = MovimientoInv
        FrmTraspasosDet.txtSucOrigen.Text = sOrigen

        FrmTraspasosDet.txtSucDestino.Text = sDestino
        FrmTraspasosDet.ShowDialog()

    End Sub


    ''' <summary>
    ''' Read-only view of the selected request: action code 3, accept and cancel hidden and only the
    ''' return button visible. There is no status check, so a movement in any status can be viewed.
    ''' </summary>
    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        If Me.Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
            Exit Sub
        End If

        glb_iAccionTraspasos = 3


        MovimientoInv = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
        sOrigen = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColSucursalori").Value.ToString()
        sDestino = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColSucursaldes").Value.ToString()

        FrmTraspasosDet.Dispose()
        FrmTraspasosDet.chkTodas.Checked = True
        FrmTraspasosDet.txtTipo.Text = "SOLTRA"
        FrmTraspasosDet.CmdAceptar.Visible = False
        FrmTraspasosDet.CmdCancela.Visible = False
        FrmTraspasosDet.cmdRegresar.Visible = True
        FrmTraspasosDet.txtMovimiento.Text = MovimientoInv
        FrmTraspasosDet.txtSucOrigen.Text = sOrigen
        FrmTraspasosDet.txtSucDestino.Text = sDestino
        FrmTraspasosDet.ShowDialog()

    End Sub

    ''' <summary>
    ''' Deletes the selected request. From the On Error line onward, any runtime error, such as
    ''' there being no current row, jumps to error_ and is shown as a message instead of
    ''' propagating.
    ''' </summary>
    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        glb_iAccionTraspasos = 4

        Dim iRen As Integer
        Dim Tipo As String
        Dim Movto As String
        Dim sId_Sucursal As String

        On Error GoTo error_

        iRen = Me.Grid.CurrentRow.Index
        If iRen < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
            Exit Sub
        End If


        Movto = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
        sId_Sucursal = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColSucursalOri").Value.ToString()

        ' The row's movement type decides eligibility: only SOLTRA rows are offered for deletion,
        ' and other types exit without any message.
        Tipo = Me.Grid.Rows(iRen).Cells("ColTipoMovimiento").Value


        ' Status is fetched with the global company id before the user is asked, and is checked
        ' only after the confirmation.
        EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sId_Sucursal, Movto, "Estatus")

        If UCase(Trim(Tipo)) <> "SOLTRA" Then
            Exit Sub
        Else
            If MsgBox("Deseas Elmiminar  el Movimiento : " & Trim(Tipo.ToUpper()) _
         & "-" & Trim(Movto) & " ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then
                Exit Sub
            End If
        End If


        ' Deletion goes through SP_EliminarMovtoInvent only in CAPTURA; the grid is reloaded just
        ' when that call returns True, so a False result leaves the grid as it was with no message
        ' from this handler.
        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
            If SP_EliminarMovtoInvent(Glb_Id_Empresa, sId_Sucursal.Trim(), _
                                      Movto.Trim()) = True Then
                MsgBox("El Movimiento se Elimino satisfactoriamente ", vbExclamation + vbOKOnly, "Atencion")
                Me.RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", vbExclamation + vbOKOnly, "Estatus Incorrecto")
        End If
        Exit Sub
' Error path shows the runtime error text with the operation named in the title.
error_:

        MsgBox(Err.Description, vbOKOnly, "Error ( Eliminar Movimiento )")

    End Sub
    ''' <summary>
    ''' Submits the selected request. Status is read into the shared EstatusMovimientoInv before
    ''' Solicitar runs, because Solicitar checks that field rather than querying again; a row not in
    ''' CAPTURA is ignored without a message.
    ''' </summary>
    Private Sub BtnSolicitar_Click(sender As Object, e As EventArgs) Handles BtnSolicitar.Click
        Dim iRen As Integer

        Dim Tipo As String
        Dim Movto As String
        Dim sId_Sucursal As String

        If Me.Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
            Exit Sub
        End If
        iRen = Me.Grid.CurrentRow.Index

        Movto = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
        sId_Sucursal = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColSucursalOri").Value.ToString()

        Tipo = Me.Grid.Rows(iRen).Cells("ColTipoMovimiento").Value


        EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sId_Sucursal, Movto, "Estatus")

        If UCase(Trim(EstatusMovimientoInv)) = "CAPTURA" Then
            Call Solicitar(Tipo, Movto, sId_Sucursal)

        End If

    End Sub

    ''' <summary>
    ''' Confirms and submits a transfer request through ALM_SP_Solicitar_Traspaso. Callers must load
    ''' EstatusMovimientoInv for the same movement first. The company comes from the MDI combo text,
    ''' while branch and movement are trimmed before the call.
    ''' </summary>
    Public Sub Solicitar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)

        If MsgBox("Deseas Solicitar  el Traspaso : " & Trim(sTipo.ToUpper()) _
       & "-" & Trim(sMovto) & "a la Sucursal " & sId_Sucursal & "?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then
            Exit Sub
        End If

        ' Checking here covers callers other than BtnSolicitar_Click; on a True result the grid is
        ' reloaded so the new status shows.
        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
            If ALM_SP_Solicitar_Traspaso(MdiPrincipal.CboEmpresas.Text.Trim, _
                              sId_Sucursal.Trim(), sMovto.Trim()) = True Then
                MsgBox("El Traspaso se ha Solicitado satisfactoriamente ", vbExclamation + vbOKOnly, "Atencion")
                Me.RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", vbExclamation + vbOKOnly, "Estatus Incorrecto")
        End If

    End Sub


    Private Sub CmdReporteResumido_Click(sender As Object, e As EventArgs) Handles CmdReporteResumido.Click
        Call GenerarReporte()
    End Sub


    ''' <summary>
    ''' Prints the movement selected in whichever tab is active. Each tab has its own grid and
    ''' column names, and the received tab prints only TRAREC rows.
    ''' </summary>
    Public Sub GenerarReporte()
        Dim sMovimiento As String
        Dim sTipoMovto As String
        Dim sSql As String
        Dim iRen As Integer
        Dim Tab As String

        ' The selected tab's control name picks which grid and which columns supply the movement
        ' and its type below.
        Tab = Me.SSTab.SelectedTab.Name()

        Select Case Tab
            Case Is = "TabSolicitudes"
                If Me.Grid.Rows.Count < 1 Then
                    MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
                    Exit Sub
                End If
                iRen = Me.Grid.CurrentRow.Index

                sMovimiento = Me.Grid.Rows(Me.Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
                sTipoMovto = Me.Grid.Rows(iRen).Cells("ColTipoMovimiento").Value

            Case Is = "TabEnviados"
                If Me.GridEnviados.Rows.Count < 1 Then
                    MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
                    Exit Sub
                End If
                iRen = Me.GridEnviados.CurrentRow.Index

                sMovimiento = Me.GridEnviados.Rows(Me.GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento").Value.ToString()
                sTipoMovto = Me.GridEnviados.Rows(iRen).Cells("ColETipoMovimiento").Value

            Case Is = "TabRecibidos"
                If Me.GridRecibidos.Rows.Count < 1 Then
                    MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
                    Exit Sub
                End If
                iRen = Me.GridRecibidos.CurrentRow.Index

                sMovimiento = Me.GridRecibidos.Rows(Me.GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento1").Value.ToString()
                sTipoMovto = Me.GridRecibidos.Rows(iRen).Cells("ColES").Value

                ' On the received tab, rows of any other type end the method before a report is
                ' loaded.
                If sTipoMovto <> "TRAREC" Then
                    Exit Sub
                End If

        End Select

        ' The report file depends on the installation prefix: with prefix X it is loaded from
        ' GlbRutaAccesoReportes\Glb_Modulo\rptTraspasos_X.rpt.
        NombreReporteCrystal = "rptTraspasos_" & Glb_Prefijo_Reporte & ".rpt"

        If MsgBox("Deseas Imprimir El Reporte del " + UCase(sTipoMovto) + " " + Trim(sMovimiento), vbQuestion + vbYesNo, "Impresion de Reporte ") = vbYes Then
            Dim Impresion As New FrmReporte

            Reporte.Load(GlbRutaAccesoReportes & "\" & Glb_Modulo & "\" & NombreReporteCrystal)
            ' DatosEmpresa runs before the company formulas read the NetVariables values. Each
            ' text is wrapped in single quotes with embedded apostrophes doubled, so a name
            ' containing one stays a single formula string literal.
            DatosEmpresa(Glb_Id_Empresa)
            Reporte.DataDefinition.FormulaFields("Empresa").Text = "'" & Replace(Trim(NetVariables.GLb_NombreEmpresa), "'", "''") & "'"
            Reporte.DataDefinition.FormulaFields("CiudadEdoPaisEmpresa").Text = "'" & Replace(Trim(NetVariables.Glb_CiudadEdoPaisEmpresa), "'", "''") & "'"
            Reporte.DataDefinition.FormulaFields("DireccionEmpresa").Text = "'" & Replace(Trim(NetVariables.Glb_DomicilioEmpresa), "'", "''") & "'"
            Reporte.DataDefinition.FormulaFields("RFCEmpresa").Text = "'" & Replace(Trim(NetVariables.Glb_Rfc_Empresa), "'", "''") & "'"
            Reporte.DataDefinition.FormulaFields("TelefonoEmpresa").Text = "'" & Replace(Trim(NetVariables.Glb_TelefonoEmpresa), "'", "''") & "'"


            ' Header query for this movement and type; its columns fill the remaining formula
            ' fields.
            sSql = EstableceSqlReporteMovtosAlmacen(Trim(sMovimiento), sTipoMovto)

            Dim Cmd As New SqlClient.SqlCommand(sSql, Glb_cnnServer())
            Dim dr As SqlClient.SqlDataReader = Cmd.ExecuteReader
            Try

            If dr.HasRows Then
                ' Every header row overwrites the same formula fields, so when several rows come
                ' back the last one read is what prints. SOLTRA and TRAENV show origin then
                ' destination; any other type, which from the received tab is TRAREC, swaps them
                ' so the receiving branch prints first.
                While (dr.Read())
                    If sTipoMovto.Trim.ToUpper() = "SOLTRA" Then
                        Reporte.DataDefinition.FormulaFields("txtFirma").Text = "'Solicitud Mercancia'"
                        Reporte.DataDefinition.FormulaFields("txtPiePag").Text = "'SOLICITUD DE TRASPASO'"
                        Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(dr("SucOrigen")) & "'"
                        Reporte.DataDefinition.FormulaFields("Sucursal1").Text = "'" & Trim(dr("SucDestino")) & "'"

                    ElseIf sTipoMovto.Trim.ToUpper() = "TRAENV" Then
                        Reporte.DataDefinition.FormulaFields("txtFirma").Text = "'Entrega Mercancia'"
                        Reporte.DataDefinition.FormulaFields("txtPiePag").Text = "'TRASPASO ENVIADO'"
                        Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(dr("SucOrigen")) & "'"
                        Reporte.DataDefinition.FormulaFields("Sucursal1").Text = "'" & Trim(dr("SucDestino")) & "'"
                    Else
                        Reporte.DataDefinition.FormulaFields("txtFirma").Text = "'Recibe Mercancia'"
                        Reporte.DataDefinition.FormulaFields("txtPiePag").Text = "'TRASPASO RECIBIDO'"
                        Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(dr("SucDestino")) & "'"
                        Reporte.DataDefinition.FormulaFields("Sucursal1").Text = "'" & Trim(dr("SucOrigen")) & "'"

                    End If

                    Reporte.DataDefinition.FormulaFields("TipoMovto").Text = "'" & Trim(dr("TipoMovimiento")) & "'"
                    Reporte.DataDefinition.FormulaFields("Movimiento").Text = "'" & Trim(sMovimiento) & "'"
                    Reporte.DataDefinition.FormulaFields("FolioMovto").Text = "'" & Trim(dr("FolioAlmacen")) & "'"
                    ' Date is printed as day/month/year with two-digit day and month.
                    Reporte.DataDefinition.FormulaFields("FechaMovto").Text = "'" & Format(dr("Fecha"), "dd/MM/yyyy") & "'"
                    Reporte.DataDefinition.FormulaFields("Estatus").Text = "'" & Trim(dr("Estatus")) & "'"
                    Reporte.DataDefinition.FormulaFields("DoctoOrigen").Text = "'" & Trim(dr("DoctoRef")) & "'"
                    Reporte.DataDefinition.FormulaFields("FolioDoctoOrigen").Text = "'" & Trim(dr("FolioDoctoRef")) & "'"
                    Reporte.DataDefinition.FormulaFields("FechaDoctoOrigen").Text = "'" & Trim(dr("FechaDoctoOrigen")) & "'"
                    Reporte.DataDefinition.FormulaFields("Comentarios").Text = "'" & Replace(Trim(dr("Comentarios")), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields("ConceptoMovto").Text = "'" & Replace(Trim(dr("Concepto")), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields("id_Usuario").Text = "'" & Trim(dr("id_Usuario")) & "'"
                End While
            End If

            Finally
                dr.Close()
                Cmd.Dispose()
            End Try
            dr = Nothing
            ' Line detail becomes the report's data source; the viewer is shown maximized and
            ' non-modal, so this method returns while the report stays open.
            DtMovtoAlmacen = GeneraReporteMovtoAlmacen(Glb_Id_Empresa, Trim(sMovimiento))

            Reporte.SetDataSource(DtMovtoAlmacen)

            Impresion.Visor.ReportSource = Reporte
            Impresion.WindowState = FormWindowState.Maximized
            Impresion.Show()

        End If
    End Sub

    ''' <summary>
    ''' Builds the report's detail table: one typed RptMovtosAlmacen row per line returned by the
    ''' detail query, with texts trimmed. On any error the reader is closed and an emptied table is
    ''' returned after a message, so the caller still receives a table to bind.
    ''' </summary>
    Function GeneraReporteMovtoAlmacen(ByVal Id_Empresa As String, ByVal sMovimiento As String) As DataTable
        On Error GoTo Err_GeneraReporteMovtoAlmacen
        Dim sSql$
        Dim dr As SqlClient.SqlDataReader
        Dim DTDetalleMovtoAlmacen As dsAlmacen.RptMovtosAlmacenDataTable
        Dim RowRpt As DataRow

        sSql = EstableceSqlReporteMovtosAlmacenDetalle(Trim(sMovimiento))

        DTDetalleMovtoAlmacen = New dsAlmacen.RptMovtosAlmacenDataTable

        Dim cmd As New SqlClient.SqlCommand(sSql, Glb_cnnServer)
        dr = cmd.ExecuteReader()

        DTDetalleMovtoAlmacen.Rows.Clear()
        If dr.HasRows Then
            While dr.Read()
                RowRpt = DTDetalleMovtoAlmacen.NewRow()

                RowRpt.Item("renglon") = Trim(dr("renglon"))
                RowRpt.Item("TipoMovto") = Trim(dr("Tipo"))
                RowRpt.Item("Movimiento") = Trim(dr("Movimiento"))
                RowRpt.Item("Articulo") = Trim(dr("Articulo"))
                RowRpt.Item("Division") = Trim(dr("Division"))
                RowRpt.Item("Depto") = Trim(dr("Depto"))
                RowRpt.Item("Familia") = Trim(dr("Familia"))
                RowRpt.Item("UnidadVta") = Trim(dr("UnidadVta"))
                RowRpt.Item("Descripcion") = Trim(dr("nombre"))
                ' Quantity is stored as text with two decimals, e.g. 12.5 becomes "12.50", with
                ' separators following the current culture. Money columns are fixed at zero, so
                ' the printed detail carries quantities only.
                RowRpt.Item("Pedida") = FormatNumber(dr("Cantidad"), 2)
                RowRpt.Item("Costo") = 0
                RowRpt.Item("SubTotal") = 0
                RowRpt.Item("Descuento") = 0
                RowRpt.Item("ImpIva") = 0
                RowRpt.Item("Importe") = 0
                RowRpt.Item("Iva") = 0
                RowRpt.Item("PorcDescuento") = 0
                DTDetalleMovtoAlmacen.Rows.Add(RowRpt)
            End While
        End If
        dr.Close()
        dr = Nothing

        ' The normal path returns here, so the error block below runs only after a jump from On
        ' Error.
        Return DTDetalleMovtoAlmacen

Err_GeneraReporteMovtoAlmacen:
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        dr = Nothing

        DTDetalleMovtoAlmacen.Rows.Clear()

        MsgBox(Err.Description, vbOKOnly, "Error ( GeneraReporteMovtoAlmacen ) ")

        Return DTDetalleMovtoAlmacen

    End Function

    Function SqlReportes(ByVal iOpt As Integer, ByVal sCveDocumento As String) As String
        Dim sSql$

        sSql$ = ""


        Return sSql
    End Function

    ''' <summary>
    ''' Opens the poliza viewer when a cell in ColPoliza or ColCPoliza is clicked; header clicks
    ''' (RowIndex -1) and other columns are ignored. The value is taken from the current row's cell
    ''' in the clicked column.
    ''' </summary>
    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick
        Dim sPoliza As String
        If e.RowIndex >= 0 Then
            If Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLPOLIZA" Or Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLCPOLIZA" Then
                If Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLPOLIZA" Then
                    sPoliza = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColPoliza").Value.ToString)
                Else
                    sPoliza = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColCPoliza").Value.ToString)
                End If

                ' A blank poliza opens nothing.
                If Trim(sPoliza) <> "" Then

                    frmVerCtbPoliza.CmbEmpresa.Text = Glb_Id_Empresa
                    frmVerCtbPoliza.TxtPoliza.Text = sPoliza
                    frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"

                    ' The viewer opens modally in CONSULTA mode for the global company; afterwards
                    ' the default instance is set to Nothing, which disposes it so the next click
                    ' builds a new viewer.
                    frmVerCtbPoliza.ShowDialog()
                    frmVerCtbPoliza.Close()
                    frmVerCtbPoliza = Nothing

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same behaviour for the sent-transfers grid, using its ColEPoliza and ColECPoliza columns.
    ''' </summary>
    Private Sub GridEnviados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridEnviados.CellContentClick
        Dim sPoliza As String
        If e.RowIndex >= 0 Then
            If GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLEPOLIZA" Or GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLECPOLIZA" Then
                If GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLEPOLIZA" Then
                    sPoliza = Trim(GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEPoliza").Value.ToString)
                Else
                    sPoliza = Trim(GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColECPoliza").Value.ToString)
                End If

                If Trim(sPoliza) <> "" Then

                    frmVerCtbPoliza.CmbEmpresa.Text = Glb_Id_Empresa
                    frmVerCtbPoliza.TxtPoliza.Text = sPoliza
                    frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"

                    frmVerCtbPoliza.ShowDialog()
                    frmVerCtbPoliza.Close()
                    frmVerCtbPoliza = Nothing

                End If
            End If
        End If

    End Sub


End Class
