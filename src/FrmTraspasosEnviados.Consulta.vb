' Fills the GridEnviados grid with transfer documents from ALM_SP_Rpt_TraEnv and handles the
' toolbar buttons that act on that grid. RellenaGrid turns the origin, destination and status
' combos into filter values, then adds one grid row per reader record and colours it by status, by
' Entrada_Salida, by field X and by movement type. The export, new, modify and consult handlers
' share form-level state (AccionMovtosInv, iTipoOpc, MovimientoInv, sTipoMovto) with the rest of
' the form. Modify and consult read the grid's current row, so RellenaGrid must have filled the
' grid first.
Partial Public Class FrmTraspasosEnviados
    Inherits System.Windows.Forms.Form

    'Variables de Edicion


#Region "Funciones del Formulario"

    ''' <summary>
    ''' Any runtime error in this routine jumps to error_handler. Rows already added before the
    ''' error stay in the grid, and the window title is not updated.
    ''' </summary>
    Public Sub RellenaGrid()
        On Error GoTo error_handler
        Dim reg_Poliza As SqlClient.SqlDataReader
        Dim sSucursalOri As String
        Dim sSucursalDes As String
        Dim sEstatus As String

        If Trim(UCase(CboSucursalOriConsultaE.Text)) = "TODOS" Or Trim(UCase(CboSucursalOriConsultaE.Text)) = "TODAS" Or Trim(UCase(CboSucursalOriConsultaE.Text)) = "0" Then
            sSucursalOri = ""
        Else
            sSucursalOri = CboSucursalOriConsultaE.Text
        End If
        If Trim(UCase(cboSucursalDesConsultaE.Text)) = "TODOS" Or Trim(UCase(cboSucursalDesConsultaE.Text)) = "TODAS" Or Trim(UCase(cboSucursalDesConsultaE.Text)) = "0" Then
            sSucursalDes = ""
        Else
            sSucursalDes = cboSucursalDesConsultaE.Text
        End If
        ' The status combo follows the same rule as the branch combos. Its value is trimmed again
        ' when passed at the call below.
        If Trim(UCase(CboEstatusConsulta.Text)) = "TODOS" Or Trim(UCase(CboEstatusConsulta.Text)) = "TODAS" Or Trim(UCase(CboEstatusConsulta.Text)) = "0" Then
            sEstatus = ""
        Else
            sEstatus = CboEstatusConsulta.Text
        End If
        ' The destination branch is the first argument and the origin second, the reverse of the
        ' order in which they are built above. Keep this order when changing the call. The start
        ' and end dates go through Pub_FechayHora_Str with different second arguments, 1 for the
        ' start and 2 for the end.
        reg_Poliza = ALM_SP_Rpt_TraEnv(sSucursalDes, sSucursalOri, Trim(txtMovimientoConsulta.Text), _
                                    Pub_FechayHora_Str(DpFechaIni.Value, 1), Pub_FechayHora_Str(DpFechaFin.Value, 2), _
                                    Trim(sEstatus))

        ' nReg counts the records read. It drives the progress bar and the document count shown in
        ' the title.
        Dim nReg As Integer = 0
        Me.Cursor = Cursors.WaitCursor

        ' The grid is cleared first so each query replaces the previous result instead of
        ' appending to it.
        Me.GridEnviados.Rows.Clear()
        Me.Barra.Value = 0
        If reg_Poliza.HasRows Then
            Do While reg_Poliza.Read
                ' Barra.Value is reset to the number of rows already processed before the current
                ' record is handled.
                Barra.Value = nReg
                ' The values are passed in the grid's column order, 20 in total. Adding, removing
                ' or reordering a column means changing this list in step. Dates are formatted as
                ' text, and SubTotal, ImpIva and Importe are given two decimals.
                Me.GridEnviados.Rows.Add(Trim(reg_Poliza!SucOrigen), _
                                           Trim(reg_Poliza!Movimiento), _
                                           Trim(reg_Poliza!TipoMovimiento), _
                                           Trim(reg_Poliza!FolioAlmacen), _
                                           Trim(reg_Poliza!SucDestino), _
                                           Trim(reg_Poliza!Movimiento1), _
                                           Trim(reg_Poliza!TipoMovimiento1), _
                                           Trim(reg_Poliza!FolioAlmacen1), _
                                           Trim(reg_Poliza!Estatus), _
                                           Trim(reg_Poliza!Poliza), _
                                           Format(reg_Poliza!Fecha, "dd/MM/yyyy"), _
                                           Trim(reg_Poliza!Concepto), _
                                           Trim(reg_Poliza!Renglones), _
                                           Trim(reg_Poliza!CantArt), _
                                           FormatNumber(reg_Poliza!SubTotal, 2), _
                                           FormatNumber(reg_Poliza!ImpIva, 2), _
                                           FormatNumber(reg_Poliza!Importe, 2), _
                                           Format(reg_Poliza!Fum, "dd/MM/yyyy HH:mm:ss"), _
                                           Trim(reg_Poliza!id_Usuario), _
                                           Trim(reg_Poliza!Entrada_Salida))

                ' The row just added is always the last one, so every style change below addresses
                ' Rows.Count - 1. Status CAPTURA gives the row light grey with goldenrod text,
                ' ACTUALIZAD white/black and CANCELADO red/white. Any other status keeps the grid
                ' defaults.
                If Trim(reg_Poliza!Estatus).ToString.ToUpper = "CAPTURA" Then

                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.BackColor = _
                        Color.LightGray
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.ForeColor = _
                        Color.DarkGoldenrod

                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = _
                        Color.White
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = _
                        Color.Black

                    ' Inside each status, Entrada_Salida decides which side of the transfer gets
                    ' the status colour. TS colours the origin-side cells (type, origin branch,
                    ' movement, folio) and TE colours the destination-side cells. Any other value
                    ' colours no cells.
                    If Trim(reg_Poliza!Entrada_Salida).ToString.ToUpper = "TS" Then

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.LightGray
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.LightGray
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.LightGray
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.LightGray
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.Black

                    ElseIf Trim(reg_Poliza!Entrada_Salida).ToString.ToUpper = "TE" Then

                        ' The TE branch uses dark blue text on the destination type and folio
                        ' cells, but black on branch and movement.
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.LightGray
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.DarkBlue

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.BackColor = Color.LightGray
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.BackColor = Color.LightGray
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.LightGray
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.DarkBlue

                    End If

                ElseIf Trim(reg_Poliza!Estatus).ToString.ToUpper = "ACTUALIZAD" Then

                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.BackColor = _
                        Color.White
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.ForeColor = _
                        Color.Black

                    ' In the ACTUALIZAD branch the status cell is light green, while the other
                    ' branches set it to white.
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = _
                        Color.LightGreen
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = _
                        Color.Black

                    If Trim(reg_Poliza!Entrada_Salida).ToString.ToUpper = "TS" Then

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.LightGreen
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.LightGreen
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.LightGreen
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.LightGreen
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.Black

                    ElseIf Trim(reg_Poliza!Entrada_Salida).ToString.ToUpper = "TE" Then

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.LightGreen
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.DarkBlue

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.BackColor = Color.LightGreen
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.BackColor = Color.LightGreen
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.ForeColor = Color.Black

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.LightGreen
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.DarkBlue

                    End If

                ElseIf Trim(reg_Poliza!Estatus).ToString.ToUpper = "CANCELADO" Then

                    ' A cancelled document gets a red row with white text, and its side cells are
                    ' red too.
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.BackColor = _
                        Color.Red
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.ForeColor = _
                        Color.White

                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = _
                        Color.White
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = _
                        Color.Black

                    If Trim(reg_Poliza!Entrada_Salida).ToString.ToUpper = "TS" Then

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.Red
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.White

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.Red
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.White

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.Red
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.White

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.Red
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.White

                    ElseIf Trim(reg_Poliza!Entrada_Salida).ToString.ToUpper = "TE" Then

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.Red
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.White

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.BackColor = Color.Red
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.ForeColor = Color.White

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.BackColor = Color.Red
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.ForeColor = Color.White

                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.Red
                        Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.White

                    End If

                End If

                ' This runs after the status branches for every row. It replaces whatever colours
                ' those branches gave the status cell, so the status cell always ends up white
                ' with dark blue text.
                Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = _
                    Color.White
                Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = _
                    Color.DarkBlue

                'EXISTE
                If Trim(reg_Poliza!X).ToString.Length <= 0 Then
                    ' When field X is empty after trimming, the destination type and folio cells
                    ' turn black with white text. This overrides any TE status colour set above
                    ' for those two cells.
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = _
                        Color.Black
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.White
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = _
                          Color.Black
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.White
                End If


                ' SOLTRA rows get their origin-side cells in Moccasin. This check comes last, so
                ' it overrides the status colours on those cells. The comparison is
                ' case-sensitive, unlike the status and Entrada_Salida checks.
                If Trim(reg_Poliza!TipoMovimiento) = "SOLTRA" Then

                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.Moccasin
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.Black

                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.Moccasin
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.Black

                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.Moccasin
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.Black

                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.Moccasin
                    Me.GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.Black

                End If

                nReg += 1
                ' Maximum is raised before Value so that Value never exceeds Maximum. For example,
                ' on the third record Barra.Value is first set to 2, nReg becomes 3, Maximum
                ' becomes 3 and Value becomes 3. The bar therefore ends each record full, with
                ' Value equal to nReg.
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1
            Loop
        End If
        Me.Cursor = Cursors.Default
        ' The title shows the record count, for example "(0) Documentos Encontrados" when the
        ' reader has no rows.
        Me.Text = My.Application.Info.ProductName & " (" & nReg & ") Documentos Encontrados "

        ' The reader is closed on the normal path. The error handler closes it on the failure
        ' path.
        reg_Poliza.Close()
        reg_Poliza = Nothing
        Exit Sub
error_handler:
        Me.Cursor = Cursors.Default

        ' The reader may still be Nothing here if the stored procedure call itself failed. The
        ' check avoids a second error inside the handler.
        If Not reg_Poliza Is Nothing Then reg_Poliza.Close()
        reg_Poliza = Nothing
        ' The error text is shown with the routine name in the caption. The grid keeps whatever
        ' rows were loaded before the failure.
        MsgBox(Err.Description, , "Error ( RellenaGrid )")
    End Sub

#End Region
#Region "Botones del control de navegación"

    Private Sub BtnExportarAExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnExportarAExcel.Click

        ' Nothing is exported unless the user answers Yes.
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exportar a Excel") = MsgBoxResult.No Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        ' Exporta_a_Excel receives the grid itself, so it exports only the rows and filters
        ' currently on screen, not a new query.
        Exporta_a_Excel(Me.GridEnviados)
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub CmdSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSalir.Click
        ' Reset runs before Close.
        Reset()
        Close()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click

        ' AccionMovtosInv 1 marks the new-document mode, as opposed to 2 for modify and 3 for
        ' consult set by the handlers below. iTipoOpc is set to 1 here and in modify.
        iTipoOpc = 1
        AccionMovtosInv = 1
        DesActivaAcciones()
        ActivaOpciones()
        ActivaControles()
        ' Reset and ResetTABS run after the controls are enabled. Moving them before the
        ' activation calls changes the order in which the form's state is restored.
        Reset()
        ResetTABS()

        Me.Text = My.Application.Info.ProductName & " ( Nuevo DOCUMENTO )"
        Me.cboOrigen.Focus()

    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click
        ' This only checks that the grid has rows. The row used is the one holding the current
        ' cell.
        If Me.GridEnviados.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Celda Invalida")
            Exit Sub
        End If

        ' The mode is set and Reset runs before the status check. If the check below rejects the
        ' movement, AccionMovtosInv is already 2 and Reset has already run.
        AccionMovtosInv = 2
        iTipoOpc = 1
        Reset()
        resetArticulo()

        ' Movement, origin branch and movement type all come from the current row. They must be
        ' the values of the same document that RellenaGrid loaded.
        MovimientoInv = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento").Value.ToString
        Dim sSucursal As String = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColESucursalori").Value.ToString

        sTipoMovto = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColETipoMovimiento").Value.ToString

        'Verificamos que el estatus del Movimiento permita la Edición
        EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sSucursal, MovimientoInv, "Estatus")

        ' Only TRAENV movements need CAPTURA status, read from DameValorMovtoAlmacen, to be
        ' edited. For example, a TRAENV row whose stored status is ACTUALIZAD is rejected here.
        ' Other movement types, such as SOLTRA, skip this check.
        If sTipoMovto = "TRAENV" Then
            If UCase(Trim(EstatusMovimientoInv)) <> "CAPTURA" Then
                MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Estatus Incorrecto")
                Exit Sub
            End If
        End If
        'Traemos los datos del movimiento
        If TraerDatosMovimientoInv(MovimientoInv) = True Then
            'Preparamos la interface
            DesActivaAcciones()
            ' The controls are enabled only after TraerDatosMovimientoInv succeeds. When the
            ' lookup fails, the form stays in its previous layout.
            ActivaOpciones()
            ActivaControles()
            ResetTABS()
            Me.Text = My.Application.Info.ProductName & " ( Modificar Movimiento )"
        Else
            ' A False result means the movement was not found. The user is asked to refresh the
            ' grid, since the row may be stale.
            MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Movimiento no Localizado")
        End If
    End Sub

    Private Sub cmdConsultar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConsultar.Click
        If Me.GridEnviados.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Celda Invalida")
            Exit Sub
        End If
        ' Consult sets mode 3 but does not call Reset, resetArticulo or the status check, and does
        ' not change iTipoOpc. Any movement on the grid can be opened.
        AccionMovtosInv = 3

        ' Only the movement number is read from the current row, unlike modify, which also reads
        ' the branch and type.
        MovimientoInv = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento").Value.ToString

        'Traemos los datos del movimiento
        If TraerDatosMovimientoInv(MovimientoInv) = True Then
            'Preparamos la interface
            DesActivaControles()
            ' This path calls DesActivaControles where the modify path calls ActivaControles.
            ' DesActivaAcciones runs after ActivaOpciones here, whereas the new and modify paths
            ' call it first.
            ActivaOpciones()
            DesActivaAcciones()
            ResetTABS()
            Me.Text = My.Application.Info.ProductName & " ( Consultando DOCUMENTO )"
        Else
            ' The same not-found handling as modify, with wording about the document.
            MsgBox("El DOCUMENTO Seleccionado no se localizo, refresca los datos e intenta de nuevo", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "DOCUMENTO no Localizado")
        End If

    End Sub

#End Region
End Class
