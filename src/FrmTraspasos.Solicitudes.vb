' Runs the requests tab of the transfers form. Buttons open the detail dialog to add, edit or view
' a movement, delete a movement, submit one, export the grid to Excel, or print the selected row
' of whichever tab is active. The handlers share state through globals: glb_iAccionTraspasos,
' MovimientoInv, sOrigen, sDestino and EstatusMovimientoInv are written here before the detail
' dialog opens or before Solicitar runs, and Solicitar reads the status its caller just looked up.
' The report is filled in two passes on the same connection: formula fields come from a header
' query, then detail rows are loaded into a typed table that becomes the report's data source.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class FrmTraspasos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Labels each row of GridEnviados: the CFDI column shows "Ver" when the row's XML cell has
    ''' text and "....." when that cell's text is the empty string.
    ''' </summary>
    Public Sub Formatearboton()
        For Each DGV As DataGridViewRow In GridEnviados.Rows
            If DGV.Cells("ColXMLTraslado").Value.ToString = "" Then
                DGV.Cells("ColCFDI_XML").Value = "....."
            Else
                DGV.Cells("ColCFDI_XML").Value = "Ver"
            End If
        Next
    End Sub
    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        ' Only the requests grid is exported, whichever tab is showing; the wait cursor is set
        ' back once the export call returns.
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", vbQuestion + vbYesNo, "Exportar a Excel") = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Exporta_a_Excel(Grid)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Reset()
        Me.Close()
    End Sub

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        ' Each handler sets its own action code before it opens or acts: 1 for new, 2 for modify,
        ' 3 for consult, 4 for delete.
        glb_iAccionTraspasos = 1
        ' Disposing the default instance first makes the next reference build a fresh form, so no
        ' values from an earlier opening carry over into the new dialog.
        FrmTraspasosDet.Dispose()
        FrmTraspasosDet.txtTipo.Text = "SOLTRA"
        FrmTraspasosDet.CmdAceptar.Visible = True
        FrmTraspasosDet.CmdCancela.Visible = True
        FrmTraspasosDet.cmdRegresar.Visible = False
        FrmTraspasosDet.ShowDialog()
    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        ' Needs both a row and a current cell, because the three values below are read from the
        ' current cell's row.
        If Grid.Rows.Count < 1 OrElse Grid.CurrentCell Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        glb_iAccionTraspasos = 2
        MovimientoInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        sOrigen = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursalori").Value.ToString
        sDestino = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursaldes").Value.ToString
        ' The status is read before the dialog opens, so a movement can only be edited while it is
        ' still in capture.
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sOrigen, MovimientoInv, "Estatus")
        ' Trimmed and upper-cased, so " captura " passes, while any other status stops here with a
        ' message.
        If UCase(Trim(EstatusMovimientoInv)) <> "CAPTURA" Then
            MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", vbCritical, "Estatus Incorrecto")
            Exit Sub
        End If
        ' Same setup as a new movement, but the movement number and both branches are filled in so
        ' the dialog opens on the selected row.
        FrmTraspasosDet.Dispose()
        FrmTraspasosDet.txtTipo.Text = "SOLTRA"
        FrmTraspasosDet.CmdAceptar.Visible = True
        FrmTraspasosDet.CmdCancela.Visible = True
        FrmTraspasosDet.cmdRegresar.Visible = False
        FrmTraspasosDet.txtMovimiento.Text = MovimientoInv
        FrmTraspasosDet.txtSucOrigen.Text = sOrigen
        FrmTraspasosDet.txtSucDestino.Text = sDestino
        FrmTraspasosDet.ShowDialog()
    End Sub

    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        ' Consult checks no status, so a movement in any status can be viewed.
        glb_iAccionTraspasos = 3
        MovimientoInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        sOrigen = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursalori").Value.ToString
        sDestino = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursaldes").Value.ToString
        FrmTraspasosDet.Dispose()
        FrmTraspasosDet.txtTipo.Text = "SOLTRA"
        ' Read-only view: Accept and Cancel are hidden and only Return is shown.
        FrmTraspasosDet.CmdAceptar.Visible = False
        FrmTraspasosDet.CmdCancela.Visible = False
        FrmTraspasosDet.cmdRegresar.Visible = True
        FrmTraspasosDet.txtMovimiento.Text = MovimientoInv
        FrmTraspasosDet.txtSucOrigen.Text = sOrigen
        FrmTraspasosDet.txtSucDestino.Text = sDestino
        FrmTraspasosDet.ShowDialog()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Dim iFila As Integer
        Dim Movto As String
        Dim Sucursal_Ori As String
        Dim sTipoMovimiento As String
        glb_iAccionTraspasos = 4
        ' From here on, any runtime error, such as there being no current row, jumps to L0 and is
        ' shown as a message instead of escaping the handler.
        On Error GoTo L0
        iFila = Grid.CurrentRow.Index
        If iFila < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        Movto = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        Sucursal_Ori = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursalOri").Value.ToString
        ' The cell value is assigned straight to a String, relying on implicit conversion.
        sTipoMovimiento = Grid.Rows(iFila).Cells("ColTipoMovimiento").Value
        EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, Sucursal_Ori, Movto, "Estatus")
        ' Only SOLTRA rows can be deleted; rows of any other type leave the handler without a
        ' message.
        If UCase(Trim(sTipoMovimiento)) = "SOLTRA" Then
            ' Any answer other than No goes on, so the status is only checked after the user has
            ' confirmed.
            If MsgBox("Deseas Elmiminar  el Movimiento : " & Trim(sTipoMovimiento.ToUpper) & "-" & Trim(Movto) & " ?", vbQuestion + vbYesNo, "Confirmar") <> vbNo Then
                If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                    ' The grid is refreshed only when the delete call reports success; a False
                    ' result gives no message here.
                    If SP_EliminarMovtoInvent(Glb_Id_Empresa, Sucursal_Ori.Trim, Movto.Trim) Then
                        MsgBox("El Movimiento se Elimino satisfactoriamente ", vbExclamation, "Atencion")
                        Call RellenaGrid()
                    End If
                Else
                    MsgBox("El Movimiento no cuenta con un estatus CAPTURA", vbExclamation, "Estatus Incorrecto")
                End If
            End If
        End If
        ' Keeps the normal path from falling into the error handler below.
        Exit Sub
L0:
        MsgBox(Err.Description, vbOKOnly, "Error ( Eliminar Movimiento )")
    End Sub

    Private Sub BtnSolicitar_Click(sender As Object, e As EventArgs) Handles BtnSolicitar.Click
        Dim Movto As String
        Dim Sucursal_Ori As String
        Dim sTipoMovimiento As String
        Dim iFila As Integer
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        ' Nothing checks for a current row here, unlike delete, which catches that case through
        ' its error handler.
        iFila = Grid.CurrentRow.Index
        Movto = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        Sucursal_Ori = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursalOri").Value.ToString
        sTipoMovimiento = Grid.Rows(iFila).Cells("ColTipoMovimiento").Value
        EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, Sucursal_Ori, Movto, "Estatus")
        ' This comparison is trimmed and in upper case, like the check inside Solicitar. A status
        ' other than CAPTURA never reaches the confirmation and gives no message.
        If UCase(Trim(EstatusMovimientoInv)) = "CAPTURA" Then
            ' The origin branch from the row is what Solicitar receives as its branch argument and
            ' shows in its confirmation.
            Solicitar(sTipoMovimiento, Movto, Sucursal_Ori)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, rechecks EstatusMovimientoInv and then submits the request for the
    ''' given movement and branch. It reads the global status rather than taking it as an argument,
    ''' so its caller has to look the status up first. On success it shows a message and reloads the
    ''' grid.
    ''' </summary>
    Sub Solicitar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        If MsgBox("Deseas Solicitar  el Traspaso : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & "a la Sucursal " & sId_Sucursal & "?", vbQuestion + vbYesNo, "Confirmar") <> vbNo Then
            If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                ' The company comes from the main window's combo text, and branch and movement are
                ' trimmed before the call.
                If ALM_SP_Solicitar_Traspaso(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) Then
                    MsgBox("El Traspaso se ha Solicitado satisfactoriamente ", vbExclamation, "Atencion")
                    Call RellenaGrid()
                End If
            Else
                MsgBox("El Movimiento no cuenta con un estatus CAPTURA", vbExclamation, "Estatus Incorrecto")
            End If
        End If
    End Sub
    Private Sub CmdReporteResumido_Click(sender As Object, e As EventArgs) Handles CmdReporteResumido.Click
        Call GenerarReporte()
    End Sub

    ''' <summary>
    ''' Chooses the grid and column names by the active tab's name, reads the movement number and
    ''' type from the current row, then asks before loading the report. Formula fields come from the
    ''' header query. The rows come from GeneraReporteMovtoAlmacen, and the viewer is then shown
    ''' without blocking this form.
    ''' </summary>
    Public Sub GenerarReporte()
        Dim Desde As String
        Dim sTipoMovimiento As String
        Dim iFila As Integer
        Dim sSql As String

        Select Case SSTab.SelectedTab.Name
            Case "TabSolicitudes"
                If Grid.Rows.Count < 1 Then
                    MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
                    Exit Sub
                End If
                iFila = Grid.CurrentRow.Index
                Desde = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
                sTipoMovimiento = Grid.Rows(iFila).Cells("ColTipoMovimiento").Value
            Case "TabEnviados"
                If GridEnviados.Rows.Count < 1 Then
                    MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
                    Exit Sub
                End If
                iFila = GridEnviados.CurrentRow.Index
                Desde = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento").Value.ToString
                sTipoMovimiento = GridEnviados.Rows(iFila).Cells("ColETipoMovimiento").Value
            Case "TabRecibidos"
                If GridRecibidos.Rows.Count < 1 Then
                    MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
                    Exit Sub
                End If
                iFila = GridRecibidos.CurrentRow.Index
                Desde = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento1").Value.ToString
                sTipoMovimiento = GridRecibidos.Rows(iFila).Cells("ColES").Value
                ' On the received tab, only TRAREC rows can be printed; any other type exits
                ' without a message.
                If sTipoMovimiento <> "TRAREC" Then Exit Sub
        End Select

        ' The report file name carries a prefix, so the file loaded at the next step is the
        ' reports path, then the module folder, then "rptTraspasos_" plus the prefix and ".rpt".
        NombreReporteCrystal = "rptTraspasos_" & Glb_Prefijo_Reporte & ".rpt"

        If MsgBox("Deseas Imprimir El Reporte del " & UCase(sTipoMovimiento) & " " & Trim(Desde), vbQuestion + vbYesNo, "Impresion de Reporte ") = vbYes Then
            Dim Visor As New FrmReporte

            Reporte.Load(GlbRutaAccesoReportes & "\" & Glb_Modulo & "\" & NombreReporteCrystal)
            ' Runs before the company globals are read into the formula fields below.
            Call DatosEmpresa(Glb_Id_Empresa)
            ' Each formula field takes a quoted string literal: the value is wrapped in single
            ' quotes and any quote inside it is doubled, so a name containing O'Neil becomes
            ' 'O''Neil'.
            Reporte.DataDefinition.FormulaFields.Item("Empresa").Text = "'" & Replace(Trim(GLb_NombreEmpresa), "'", "''") & "'"
            Reporte.DataDefinition.FormulaFields.Item("CiudadEdoPaisEmpresa").Text = "'" & Replace(Trim(Glb_CiudadEdoPaisEmpresa), "'", "''") & "'"
            Reporte.DataDefinition.FormulaFields.Item("DireccionEmpresa").Text = "'" & Replace(Trim(Glb_DomicilioEmpresa), "'", "''") & "'"
            Reporte.DataDefinition.FormulaFields.Item("RFCEmpresa").Text = "'" & Replace(Trim(Glb_Rfc_Empresa), "'", "''") & "'"
            Reporte.DataDefinition.FormulaFields.Item("TelefonoEmpresa").Text = "'" & Replace(Trim(Glb_TelefonoEmpresa), "'", "''") & "'"

            sSql = EstableceSqlReporteMovtosAlmacen(Trim(Desde), sTipoMovimiento)
            ' The header query runs on the shared connection Glb_cnnServer, the same one the
            ' detail query uses later.
            Dim cmd As SqlCommand = New SqlCommand(sSql, Glb_cnnServer)
            Dim rdr As SqlDataReader = cmd.ExecuteReader

            ' The Finally closes the reader even if setting a field throws, because SqlClient
            ' allows only one open reader per connection and the detail query at the end needs it.
            Try
            If rdr.HasRows Then
                ' Every row writes the same fields, so when the query returns several rows the
                ' last one's values are the ones printed.
                While (rdr.Read())
                    ' For SOLTRA and TRAENV, Sucursal shows the origin and Sucursal1 the
                    ' destination; any other type, such as TRAREC from the received tab, swaps
                    ' them.
                    If sTipoMovimiento.Trim.ToUpper = "SOLTRA" Then
                        Reporte.DataDefinition.FormulaFields.Item("txtFirma").Text = "'Solicitud Mercancia'"
                        Reporte.DataDefinition.FormulaFields.Item("txtPiePag").Text = "'SOLICITUD DE TRASPASO'"
                        Reporte.DataDefinition.FormulaFields.Item("Sucursal").Text = "'" & Replace(Trim(rdr.Item("SucOrigen")), "'", "''") & "'"
                        Reporte.DataDefinition.FormulaFields.Item("Sucursal1").Text = "'" & Replace(Trim(rdr.Item("SucDestino")), "'", "''") & "'"
                    ElseIf sTipoMovimiento.Trim.ToUpper = "TRAENV" Then
                        Reporte.DataDefinition.FormulaFields.Item("txtFirma").Text = "'Entrega Mercancia'"
                        Reporte.DataDefinition.FormulaFields.Item("txtPiePag").Text = "'TRASPASO ENVIADO'"
                        Reporte.DataDefinition.FormulaFields.Item("Sucursal").Text = "'" & Replace(Trim(rdr.Item("SucOrigen")), "'", "''") & "'"
                        Reporte.DataDefinition.FormulaFields.Item("Sucursal1").Text = "'" & Replace(Trim(rdr.Item("SucDestino")), "'", "''") & "'"
                    Else
                        Reporte.DataDefinition.FormulaFields.Item("txtFirma").Text = "'Recibe Mercancia'"
                        Reporte.DataDefinition.FormulaFields.Item("txtPiePag").Text = "'TRASPASO RECIBIDO'"
                        Reporte.DataDefinition.FormulaFields.Item("Sucursal").Text = "'" & Replace(Trim(rdr.Item("SucDestino")), "'", "''") & "'"
                        Reporte.DataDefinition.FormulaFields.Item("Sucursal1").Text = "'" & Replace(Trim(rdr.Item("SucOrigen")), "'", "''") & "'"
                    End If

                    Reporte.DataDefinition.FormulaFields.Item("TipoMovto").Text = "'" & Replace(Trim(rdr.Item("TipoMovimiento")), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Movimiento").Text = "'" & Replace(Trim(Desde), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("FolioMovto").Text = "'" & Replace(Trim(rdr.Item("FolioAlmacen")), "'", "''") & "'"
                    ' The date is printed as two-digit day, two-digit month and four-digit year,
                    ' separated by slashes.
                    Reporte.DataDefinition.FormulaFields.Item("FechaMovto").Text = "'" & Format(rdr.Item("Fecha"), "dd/MM/yyyy") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Estatus").Text = "'" & Replace(Trim(rdr.Item("Estatus")), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("DoctoOrigen").Text = "'" & Replace(Trim(rdr.Item("DoctoRef")), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("FolioDoctoOrigen").Text = "'" & Replace(Trim(rdr.Item("FolioDoctoRef")), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("FechaDoctoOrigen").Text = "'" & Replace(Trim(rdr.Item("FechaDoctoOrigen")), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Comentarios").Text = "'" & Replace(Trim(rdr.Item("Comentarios")), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("ConceptoMovto").Text = "'" & Replace(Trim(rdr.Item("Concepto")), "'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("id_Usuario").Text = "'" & Replace(Trim(rdr.Item("id_Usuario")), "'", "''") & "'"
                End While
            End If
            Finally
            rdr.Close()
            End Try
            rdr = Nothing
            ' The detail rows are loaded only after the header reader has closed; if that load
            ' fails, an empty table is bound instead.
            DtMovtoAlmacen = GeneraReporteMovtoAlmacen(Glb_Id_Empresa, Trim(Desde))
            Reporte.SetDataSource(DtMovtoAlmacen)
            Visor.Visor.ReportSource = Reporte
            Visor.WindowState = FormWindowState.Maximized
            Visor.Show()
        End If
    End Sub

    ''' <summary>
    ''' Runs the detail query for one movement and copies each row into a new typed table. Text
    ''' columns are trimmed and the quantity becomes text with two decimals. Cost, tax, discount and
    ''' amount columns are all set to zero, so the report shows quantities only.
    ''' </summary>
    Function GeneraReporteMovtoAlmacen(Id_Empresa As String, sMovimiento As String) As DataTable
        Dim sSql As String
        On Error GoTo L0
        sSql = EstableceSqlReporteMovtosAlmacenDetalle(Trim(sMovimiento))
        GeneraReporteMovtoAlmacen = New dsAlmacen.RptMovtosAlmacenDataTable
        Dim cmd As SqlCommand = New SqlCommand(sSql, Glb_cnnServer)
        Dim rdr As SqlDataReader = cmd.ExecuteReader

        Dim dr As DataRow
        GeneraReporteMovtoAlmacen.Rows.Clear()
        If rdr.HasRows Then
            While (rdr.Read())
                dr = GeneraReporteMovtoAlmacen.NewRow()
                dr("renglon") = Trim(rdr.Item("renglon"))
                dr("TipoMovto") = Trim(rdr.Item("Tipo"))
                dr("Movimiento") = Trim(rdr.Item("Movimiento"))
                dr("Articulo") = Trim(rdr.Item("Articulo"))
                dr("Division") = Trim(rdr.Item("Division"))
                dr("Depto") = Trim(rdr.Item("Depto"))
                dr("Familia") = Trim(rdr.Item("Familia"))
                dr("UnidadVta") = Trim(rdr.Item("UnidadVta"))
                dr("Descripcion") = Trim(rdr.Item("nombre"))
                ' FormatNumber gives text in the current culture's format; under a US culture,
                ' 1234.5 becomes "1,234.50".
                dr("Pedida") = FormatNumber(rdr.Item("Cantidad"), 2)
                dr("Costo") = 0
                dr("SubTotal") = 0
                dr("Descuento") = 0
                dr("ImpIva") = 0
                dr("Importe") = 0
                dr("Iva") = 0
                dr("PorcDescuento") = 0
                GeneraReporteMovtoAlmacen.Rows.Add(dr)
            End While
        End If
        rdr.Close()
        rdr = Nothing
        Exit Function
' Once the table exists, any error closes the reader if one was opened and returns the table
' emptied, after showing the error.
L0:
        If rdr IsNot Nothing Then rdr.Close()
        rdr = Nothing
        GeneraReporteMovtoAlmacen.Rows.Clear()
        MsgBox(Err.Description, vbOKOnly, "Error ( GeneraReporteMovtoAlmacen ) ")
    End Function

    ''' <summary>
    ''' Builds nothing: it returns an empty string whatever option and document key it is given.
    ''' </summary>
    Function SqlReportes(ByVal iOpt As Integer, ByVal sCveDocumento As String) As String
        Dim sSql As String
        sSql = ""


        Return (sSql)
    End Function


    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick
        ' A RowIndex of -1 is a header click, so it is ignored.
        If e.RowIndex >= 0 Then
            ' Only the two policy columns react; the value is read from the current cell's row,
            ' which the click has just made current.
            If Grid.Columns(e.ColumnIndex).Name.ToUpper().Trim() = "COLPOLIZA" Or Grid.Columns(e.ColumnIndex).Name.ToUpper().Trim() = "COLCPOLIZA" Then
                Dim sPoliza As String
                If Grid.Columns(e.ColumnIndex).Name.ToUpper().Trim() = "COLPOLIZA" Then
                    sPoliza = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColPoliza").Value.ToString)
                Else
                    sPoliza = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColCPoliza").Value.ToString)
                End If
                ' A blank policy opens nothing.
                If Trim(sPoliza) <> "" Then
                    frmVerCtbPoliza.CmbEmpresa.Text = Glb_Id_Empresa
                    frmVerCtbPoliza.TxtPoliza.Text = sPoliza
                    frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
                    ' The viewer is modal, so the next lines run only after it is dismissed.
                    ' Closing it and clearing the default instance means the next click opens a
                    ' newly built viewer.
                    frmVerCtbPoliza.ShowDialog()
                    frmVerCtbPoliza.Close()
                    frmVerCtbPoliza = Nothing
                End If
            End If
        End If
    End Sub

End Class
