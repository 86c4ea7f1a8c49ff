Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports GenCode128
Imports calvaTix.Conexiones
Imports System.Data.Common

Partial Public Class FrmTraspasosTodoTipoSuc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refills the grid on the selected tab (requests, sent or received) from its report query. It
    ''' applies the branch, status, movement and date filters and colours each row by status and by
    ''' entry or exit.
    ''' </summary>
    Sub RellenaGrid()
        ' Any runtime error from here on, including inside the read loops, jumps to Falla, and
        ' execution does not resume.
        On Error GoTo Falla

        If Trim(UCase(CboSucursalOriConsultaE.Text)) = "TODOS" Or Trim(UCase(CboSucursalOriConsultaE.Text)) = "TODAS" Or Trim(UCase(CboSucursalOriConsultaE.Text)) = "0" Then
            ' sOrigen is the same form-level field that the grid action handlers fill from the
            ' selected row before they open the detail form. After a refill it holds the filter
            ' text rather than the branch of the last selected row.
            sOrigen = ""
        Else
            sOrigen = CboSucursalOriConsultaE.Text
        End If
        ' The same rule applies to the destination filter.
        If Trim(UCase(cboSucursalDesConsultaE.Text)) = "TODOS" Or Trim(UCase(cboSucursalDesConsultaE.Text)) = "TODAS" Or Trim(UCase(cboSucursalDesConsultaE.Text)) = "0" Then
            ' As with the origin, the destination field is shared with the grid action handlers,
            ' and every refill overwrites it.
            sDestino = ""
        Else
            ' Kept untrimmed, like the origin text above.
            sDestino = cboSucursalDesConsultaE.Text
        End If
        ' The same rule applies to the status filter. The status text is trimmed later, when it is
        ' passed to the query.
        If Trim(UCase(CboEstatusConsulta.Text)) = "TODOS" Or Trim(UCase(CboEstatusConsulta.Text)) = "TODAS" Or Trim(UCase(CboEstatusConsulta.Text)) = "0" Then
            ' An empty sEstatus stays empty after the Trim applied at each query call, so all
            ' three tabs receive the same empty status filter.
            sEstatus = ""
        Else
            ' The same status combo feeds the requests, sent and received queries, so the chosen
            ' status applies to whichever tab is refilled.
            sEstatus = CboEstatusConsulta.Text
        End If

        ' The wait cursor is set after the filters are read, and both exit paths below restore the
        ' default cursor.
        Cursor = Cursors.WaitCursor

        ' The reader starts as Nothing and is set back to Nothing after each close. The handler at
        ' Falla tests for this before it closes a reader that an error left open.
        Dim SQLTRA As SqlDataReader

        ' The tab is matched by its Name, so renaming the tab page stops this branch from running
        ' without any error.
        If SSTab.SelectedTab.Name = "TabSolicitudes" Then
            ' Arguments go in the order origin, destination, trimmed movement text, start date and
            ' end date, then trimmed status. Both dates come from the pickers through
            ' Pub_FechayHora_Str, called with 1 for the start and 2 for the end.
            SQLTRA = ALM_SP_Rpt_SolTra(sOrigen, sDestino, Trim(txtMovimientoConsulta.Text), Pub_FechayHora_Str(DpFechaIni.Value, 1), Pub_FechayHora_Str(DpFechaFin.Value, 2), Trim(sEstatus))
            ' The grid is cleared only after the query returns, so if the call fails the previous
            ' rows stay. A query with no rows leaves the grid empty.
            Grid.Rows.Clear()
            ' HasRows guards the loop, and the reader is closed below in either case.
            If SQLTRA.HasRows Then
                ' Read returns False after the last row and ends the loop. Each pass adds a single
                ' row and styles it before the next Read, so the styling below always works on the
                ' row added in that pass.
                While SQLTRA.Read
                    ' Values are positional and must follow the designer's column order of Grid.
                    ' Trim converts each value to String, so a database null in a trimmed column
                    ' raises an error and jumps to Falla, leaving the rows added so far in the
                    ' grid. Dates are always day-first whatever the culture, and amounts show two
                    ' decimals.
                    Grid.Rows.Add(Trim(SQLTRA!Movimiento), Trim(SQLTRA!TipoMovimiento), Trim(SQLTRA!FolioAlmacen), Trim(SQLTRA!SucDestino),
                                  Trim(SQLTRA!SucOrigen), Trim(SQLTRA!Estatus), Trim(SQLTRA.Item("TraEnv")), Trim(SQLTRA.Item("TraRec")),
                                  Format(SQLTRA!Fecha, "dd/MM/yyyy"), Format(SQLTRA.Item("FechaEnvio"), "dd/MM/yyyy"), Format(SQLTRA.Item("FechaRecepcion"), "dd/MM/yyyy"),
                                  Trim(SQLTRA!Comentarios), Trim(SQLTRA!Renglones), Trim(SQLTRA!CantArt),
                                  FormatNumber(SQLTRA!SubTotal, 2), FormatNumber(SQLTRA!ImpIva, 2), FormatNumber(SQLTRA!Importe, 2),
                                  Format(SQLTRA!Fum, "dd/MM/yyyy HH:mm:ss"), Trim(SQLTRA!id_Usuario))
                    ' Status is trimmed and upper-cased before comparing, and a status not listed
                    ' here keeps the grid's default colours. The row DefaultCellStyle colours the
                    ' whole row, and a cell Style set after it takes precedence for that one cell.
                    If Trim(SQLTRA!Estatus).ToString.ToUpper = "CAPTURA" Then
                        ' Rows.Count - 1 names the row just added only while the grid shows no
                        ' new-row placeholder (AllowUserToAddRows off). With the placeholder
                        ' present, these styles would land on it instead.
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                        ' For CAPTURA the row is light grey with dark goldenrod text, and only the
                        ' status cell is changed, to black on white.
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod
                        ' In this grid the status-cell colours chosen in each branch are final.
                        ' Unlike the sent and received grids, no assignment after the branches
                        ' overrides them.
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black
                    ElseIf Trim(SQLTRA!Estatus).ToString.ToUpper = "PENDIENTE" Then
                        ' PENDIENTE, ENVIADO and ACEPTADO all mark the movement, type, folio and
                        ' origin cells moccasin. ENVIADO and ACEPTADO differ only in the status
                        ' cell colour.
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGreen
                        ' A PENDIENTE row is light green with black text, and its status cell is
                        ' yellow on orange-red. For example, a status stored as " pendiente "
                        ' trims and upper-cases to PENDIENTE and takes this branch.
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.OrangeRed
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Yellow
                        ' The destination branch cell is not in the moccasin set, so it keeps the
                        ' light green row colour.
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.ForeColor = Color.Black
                    ElseIf Trim(SQLTRA!Estatus).ToString.ToUpper = "ENVIADO" Then
                        ' An ENVIADO row is white with black text, and its status cell is black on
                        ' light green.
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.LightGreen
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.ForeColor = Color.Black
                    ElseIf Trim(SQLTRA!Estatus).ToString.ToUpper = "ACEPTADO" Then
                        ' ACEPTADO gives black on yellow in the status cell, against a white row.
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.Yellow
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.BackColor = Color.Moccasin
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.ForeColor = Color.Black
                    ElseIf Trim(SQLTRA!Estatus).ToString.ToUpper = "CANCELADO" Then
                        ' A CANCELADO row turns red with white text, and its status cell is reset
                        ' to black on white.
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black
                    ElseIf Trim(SQLTRA!Estatus).ToString.ToUpper = "RECHAZADO" Then
                        ' A RECHAZADO row is black with red text, and its status cell is white on
                        ' red.
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Black
                        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Red
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.Red
                        Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.White
                    End If
                End While
            End If
            ' Colours in the requests grid depend on status alone. No Entrada_Salida or X test is
            ' made here, so this query does not need to return those columns. The reader is closed
            ' as soon as the grid is filled.
            SQLTRA.Close()
            ' Clearing the variable keeps Falla from closing this reader a second time if a later
            ' step raises an error.
            SQLTRA = Nothing
        End If

        ' These are separate If blocks, but only the selected tab matches, so only its grid is
        ' refilled and the other grids keep their previous rows.
        If SSTab.SelectedTab.Name = "TabEnviados" Then
            ' Destination is passed before origin here, while the requests and received calls pass
            ' origin first, so keep this order when changing the filters.
            SQLTRA = ALM_SP_Rpt_TraEnv(sDestino, sOrigen, Trim(txtMovimientoConsulta.Text), Pub_FechayHora_Str(DpFechaIni.Value, 1), Pub_FechayHora_Str(DpFechaFin.Value, 2), Trim(sEstatus))
            ' GridEnviados is the grid read by btnAceptarSol_Click, btnEnviar_Click,
            ' btnRechazarSol_Click and the double-click handler. The columns filled here must stay
            ' in step with the cell names they read.
            GridEnviados.Rows.Clear()
            ' With no rows the loop is skipped and the grid stays empty. The action handlers check
            ' for a current row and show their prompt in that case.
            If SQLTRA.HasRows Then
                ' Each pass adds and styles one row in three layers, in this order: the status
                ' colours, then the status-cell and X overrides, then the SOLTRA override.
                While SQLTRA.Read
                    ' The same positional rule applies to GridEnviados, where the origin branch is
                    ' the first column and Entrada_Salida the last.
                    GridEnviados.Rows.Add(Trim(SQLTRA!SucOrigen), Trim(SQLTRA!Movimiento), Trim(SQLTRA!TipoMovimiento), Trim(SQLTRA!FolioAlmacen), Trim(SQLTRA!SucDestino),
                                          Trim(SQLTRA.Item("Movimiento1")), Trim(SQLTRA.Item("TipoMovimiento1")), Trim(SQLTRA.Item("FolioAlmacen1")),
                                          Trim(SQLTRA.Item("Estatus")), Trim(SQLTRA!Poliza), Format(SQLTRA!Fecha, "dd/MM/yyyy"),
                                          Trim(SQLTRA!Concepto), Trim(SQLTRA!Renglones), Trim(SQLTRA!CantArt),
                                          FormatNumber(SQLTRA!SubTotal, 2), FormatNumber(SQLTRA!ImpIva, 2), FormatNumber(SQLTRA!Importe, 2),
                                          Format(SQLTRA!Fum, "dd/MM/yyyy HH:mm:ss"), Trim(SQLTRA!id_Usuario), Trim(SQLTRA!Entrada_Salida))
                    ' Only CAPTURA, ACTUALIZAD and CANCELADO get row colours in this grid. Other
                    ' statuses keep the default row style but still get the overrides that follow
                    ' the branches.
                    If Trim(SQLTRA!Estatus).ToString.ToUpper = "CAPTURA" Then
                        ' A CAPTURA row is light grey with dark goldenrod text. The Entrada_Salida
                        ' test below then decides which side's cells are restated in grey.
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = Color.White
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = Color.Black
                        ' TS colours the origin-side cells (type, origin branch, movement, folio),
                        ' and TE colours the second movement's cells and the destination branch.
                        ' Any other value leaves those cells with the row colour.
                        If Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TS" Then
                            ' For TS the four origin-side cells are grey with black text. Since
                            ' the row is already grey, the visible change is their black text in
                            ' place of goldenrod.
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.LightGray
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.LightGray
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.LightGray
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.LightGray
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.Black
                        ElseIf Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TE" Then
                            ' For TE the second movement type and folio take dark blue text, and
                            ' the destination branch and second movement take black text, all on
                            ' grey. The folio column is named ColEFolio1Almacen, not
                            ' ColEFolioAlmacen1.
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.LightGray
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.DarkBlue
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.BackColor = Color.LightGray
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.BackColor = Color.LightGray
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.LightGray
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.DarkBlue
                        End If
                    ElseIf Trim(SQLTRA!Estatus).ToString.ToUpper = "ACTUALIZAD" Then
                        ' An ACTUALIZAD row is white with black text, and the TS or TE cells below
                        ' are light green.
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = Color.LightGreen
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = Color.Black
                        If Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TS" Then
                            ' For TS the four origin-side cells keep black text on light green, so
                            ' they show as a green band against the white row.
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.Black
                        ElseIf Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TE" Then
                            ' The TE text colours here match those for CAPTURA: dark blue on the
                            ' second type and folio, and black on the others. Only the background
                            ' differs.
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.DarkBlue
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.ForeColor = Color.Black
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.DarkBlue
                        End If
                    ElseIf Trim(SQLTRA!Estatus).ToString.ToUpper = "CANCELADO" Then
                        ' A CANCELADO row is red with white text. The TS or TE cells are set to
                        ' the same red and white, so the side marker makes no visible difference
                        ' for this status.
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = Color.White
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = Color.Black
                        If Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TS" Then
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.Red
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.White
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.Red
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.White
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.Red
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.White
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.Red
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.White
                        ElseIf Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TE" Then
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.Red
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.White
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.BackColor = Color.Red
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.ForeColor = Color.White
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.BackColor = Color.Red
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.ForeColor = Color.White
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.Red
                            GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.White
                        End If
                    End If
                    ' This runs after the status branches for every row, so the status cell always
                    ' ends white on dark blue whatever colour a branch gave it.
                    GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = Color.White
                    GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = Color.DarkBlue

                    ' This runs after the status colours, so when X is empty or only spaces the
                    ' second movement type and folio cells end black with white text, for any
                    ' status.
                    If Not Trim(SQLTRA.Item("X")).ToString.Length > 0 Then
                        ' Only the second movement type and folio cells are blacked out;
                        ' ColEMovimiento1 and ColESucursalDes keep their earlier colours. Trim
                        ' converts X to String, so a null X raises an error and goes to Falla
                        ' rather than counting as empty.
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.Black
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.White
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.Black
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.White
                    End If
                    ' This runs last, so for SOLTRA rows the four origin-side cells turn moccasin
                    ' over any status or TS colour. The match is exact and case-sensitive, unlike
                    ' the status checks.
                    If Trim(SQLTRA!TipoMovimiento) = "SOLTRA" Then
                        ' For example, a SOLTRA row in CAPTURA with Entrada_Salida TS first gets
                        ' grey on its four origin-side cells. These lines then turn those cells
                        ' moccasin, so the TS colour never shows. The TE cells are not touched
                        ' here.
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.Moccasin
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.Black
                        ' btnAceptarSol_Click, btnEnviar_Click and btnRechazarSol_Click act only
                        ' when ColETipoMovimiento holds exactly SOLTRA. That is the same
                        ' case-sensitive test this override uses.
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.Moccasin
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.Black
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.Moccasin
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.Black
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.Moccasin
                        GridEnviados.Rows(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.Black
                    End If
                End While
            End If
            ' Closed on the normal path once GridEnviados is filled.
            SQLTRA.Close()
            ' Set to Nothing for the same reason as in the requests branch.
            SQLTRA = Nothing
        End If

        ' Matched by Name like the other tabs. If no name matches, all three grids stay untouched
        ' and the method still restores the cursor.
        If SSTab.SelectedTab.Name = "TabRecibidos" Then
            ' Origin is passed first here, as in the requests call.
            SQLTRA = ALM_SP_Rpt_TraRec(sOrigen, sDestino, Trim(txtMovimientoConsulta.Text), Pub_FechayHora_Str(DpFechaIni.Value, 1), Pub_FechayHora_Str(DpFechaFin.Value, 2), Trim(sEstatus))
            ' GridRecibidos is read by btnRecibir_Click and by the click and double-click
            ' handlers. They decide on the ColES cell and on the policy and movement columns
            ' filled here, so a change to this Rows.Add order affects what they open or receive.
            GridRecibidos.Rows.Clear()
            If SQLTRA.HasRows Then
                ' Each pass adds one row and applies the status colours, then the status-cell
                ' override, then the X override. This grid has no fourth layer.
                While SQLTRA.Read
                    ' The last column shows ES while the colouring below reads Entrada_Salida, so
                    ' the reader must return both columns.
                    GridRecibidos.Rows.Add(Trim(SQLTRA!SucOrigen), Trim(SQLTRA!Movimiento), Trim(SQLTRA!TipoMovimiento), Trim(SQLTRA!FolioAlmacen), Trim(SQLTRA!SucDestino),
                                           Trim(SQLTRA.Item("Movimiento1")), Trim(SQLTRA.Item("TipoMovimiento1")), Trim(SQLTRA.Item("FolioAlmacen1")),
                                           Trim(SQLTRA.Item("Estatus")), Trim(SQLTRA!Poliza), Format(SQLTRA!Fecha, "dd/MM/yyyy"),
                                           Trim(SQLTRA!Concepto), Trim(SQLTRA!Renglones), Trim(SQLTRA!CantArt),
                                           FormatNumber(SQLTRA!SubTotal, 2), FormatNumber(SQLTRA!ImpIva, 2), FormatNumber(SQLTRA!Importe, 2),
                                           Format(SQLTRA!Fum, "dd/MM/yyyy HH:mm:ss"), Trim(SQLTRA!id_Usuario), Trim(SQLTRA!ES))
                    ' The colouring follows the sent grid, except that there is no SOLTRA override
                    ' and ACTUALIZAD entries use khaki.
                    If Trim(SQLTRA!Estatus).ToString.ToUpper = "CAPTURA" Then
                        ' A CAPTURA entry follows the same grey and goldenrod scheme as in the
                        ' sent grid, with the TS and TE cells restated below.
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.White
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.Black
                        If Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TS" Then
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.ForeColor = Color.Black
                        ElseIf Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TE" Then
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.DarkBlue
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.DarkBlue
                        End If
                    ElseIf Trim(SQLTRA!Estatus).ToString.ToUpper = "ACTUALIZAD" Then
                        ' An ACTUALIZAD entry is white with black text. Its TS cells are light
                        ' green, while its TE cells use khaki.
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.LightGreen
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.Black
                        If Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TS" Then
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.BackColor = Color.LightGreen
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.BackColor = Color.LightGreen
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.BackColor = Color.LightGreen
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.BackColor = Color.LightGreen
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.ForeColor = Color.Black
                        ElseIf Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TE" Then
                            ' For ACTUALIZAD entries the second movement cells use khaki, where
                            ' the sent grid uses light green.
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.Khaki
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.DarkBlue
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.BackColor = Color.Khaki
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.BackColor = Color.Khaki
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.ForeColor = Color.Black
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.Khaki
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.DarkBlue
                        End If
                    ElseIf Trim(SQLTRA!Estatus).ToString.ToUpper = "CANCELADO" Then
                        ' As in the sent grid, the TS or TE cells of a CANCELADO entry match the
                        ' red row, so the side marker has no visible effect.
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.White
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.Black
                        If Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TS" Then
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.BackColor = Color.Red
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.ForeColor = Color.White
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.BackColor = Color.Red
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.ForeColor = Color.White
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.BackColor = Color.Red
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.ForeColor = Color.White
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.BackColor = Color.Red
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.ForeColor = Color.White
                        ElseIf Trim(SQLTRA!Entrada_Salida).ToString.ToUpper = "TE" Then
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.Red
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.White
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.BackColor = Color.Red
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.ForeColor = Color.White
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.BackColor = Color.Red
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.ForeColor = Color.White
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.Red
                            GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.White
                        End If
                    End If
                    ' As in the sent grid, this final assignment leaves every status cell white on
                    ' dark blue.
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.White
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.DarkBlue

                    ' As in the sent grid, an empty or blank X blacks out the second movement type
                    ' and folio cells after the status colours are applied.
                    If Not Trim(SQLTRA.Item("X")).ToString.Length > 0 Then
                        ' A null X here also raises an error and reaches Falla, which leaves the
                        ' rows already added in GridRecibidos.
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.White
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.White
                    End If
                End While
            End If
            ' Closed on the normal path; an error earlier in this branch leaves it open for Falla.
            SQLTRA.Close()
            SQLTRA = Nothing
        End If

        ' Reached after whichever branch ran, or directly when no tab name matched. The wait
        ' cursor set before the queries ends here.
        Cursor = Cursors.Default
        ' Without this exit the normal path would fall through into Falla and show an error box.
        Exit Sub
' The error handler restores the cursor and reports the error with the routine name. Rows added
' before the error stay in the grid.
Falla:
        ' Restored first, so the cursor is back to normal while the message box below is open.
        Cursor = Cursors.Default
        ' Only a reader still open from the failing branch is closed here. Branches that finished
        ' have already closed their reader and set the variable to Nothing.
        If SQLTRA IsNot Nothing Then SQLTRA.Close()
        SQLTRA = Nothing
        ' The message shows only Err.Description. RellenaGrid is a Sub and returns no status, so
        ' callers such as btnEnviar_Click, btnRechazarSol_Click and Actualizar carry on as if the
        ' refill succeeded. Actualizar and btnRechazarSol_Click have already shown their success
        ' message by then.
        MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGrid )")
    End Sub

End Class
