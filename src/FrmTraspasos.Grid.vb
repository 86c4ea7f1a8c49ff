' Fills the form's transfer consultation grids from database report queries, one grid per tab. The
' origin branch, destination branch and status combos are first reduced to the form-level fields
' sOrigen, sDestino and sEstatus, and a choice meaning all becomes an empty string. Those fields,
' the movement text box and the two date pickers then feed one of three Conexiones report calls,
' chosen by the name of the selected tab. Each returned record becomes a row added in column
' order, and the row and some of its cells are then colored by status, by Entrada_Salida direction
' and, on the sent tab, by movement type. One SqlDataReader is opened, read to the end and closed
' per call, and an On Error handler restores the cursor and closes that reader if anything fails.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Imports System.Drawing.Printing
Imports ThoughtWorks.QRCode.Codec
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Windows.Forms
Partial Public Class FrmTraspasos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the grid on the currently selected tab from scratch. It normalizes the three combo
    ''' filters, shows a wait cursor, runs the matching report query, clears and refills that grid,
    ''' and restores the cursor. The three tab checks are separate Ifs, but SelectedTab has one name
    ''' at a time, so at most one block runs. On any other tab nothing is queried and the cursor
    ''' simply returns to default. Grids on tabs that are not selected keep their previous contents.
    ''' </summary>
    Public Sub RellenaGrid()

        ' Any runtime error from here on jumps to Carga. Rows already added before the failure
        ' stay in the grid, so a grid can be left partly filled: for example, 40 rows are shown
        ' when the 41st record raised the error.
        On Error GoTo Carga

        If Trim(UCase(CboSucursalOriConsultaE.Text)) = "TODOS" Or Trim(UCase(CboSucursalOriConsultaE.Text)) = "TODAS" Or Trim(UCase(CboSucursalOriConsultaE.Text)) = "0" Then
            sOrigen = ""
        Else
            ' Any other origin text is stored exactly as shown in the combo, without Trim.
            sOrigen = CboSucursalOriConsultaE.Text
        End If

        ' Same rule for the destination combo, writing sDestino.
        If Trim(UCase(cboSucursalDesConsultaE.Text)) = "TODOS" Or Trim(UCase(cboSucursalDesConsultaE.Text)) = "TODAS" Or Trim(UCase(cboSucursalDesConsultaE.Text)) = "0" Then
            sDestino = ""
        Else
            sDestino = cboSucursalDesConsultaE.Text
        End If

        ' Same rule for status. sEstatus is trimmed again when it is passed to each query, while
        ' origin and destination are passed as stored.
        If Trim(UCase(CboEstatusConsulta.Text)) = "TODOS" Or Trim(UCase(CboEstatusConsulta.Text)) = "TODAS" Or Trim(UCase(CboEstatusConsulta.Text)) = "0" Then
            sEstatus = ""
        Else
            sEstatus = CboEstatusConsulta.Text
        End If

        ' The wait cursor is reset both at the normal end and in Carga, so every exit path
        ' restores it.
        Me.Cursor = Cursors.WaitCursor
        ' One reader variable serves whichever tab is loaded. It stays Nothing until a query
        ' returns, and the error handler relies on that before calling Close.
        Dim Sqltext As SqlDataReader

        ' Requests tab: the procedure takes, in order, origin, destination, the trimmed movement
        ' text, the start and end pickers converted by Pub_FechayHora_Str with flags 1 and 2, and
        ' the trimmed status. Empty strings stand for no filter.
        If SSTab.SelectedTab.Name = "TabSolicitudes" Then       ' Solicitudes de traspaso
            Sqltext = Conexiones.ALM_SP_Rpt_SolTra(sOrigen, sDestino, Trim(txtMovimientoConsulta.Text), Pub_FechayHora_Str(DpFechaIni.Value, 1), Pub_FechayHora_Str(DpFechaFin.Value, 2), Trim(sEstatus))

            ' Clearing before reading means a query with no rows leaves the grid empty instead of
            ' still showing the previous result.
            Grid.Rows.Clear()
            If Sqltext.HasRows Then
                Do While Sqltext.Read
                    ' Values are added positionally, so their order must match the grid's column
                    ' order: 19 values, with destination before origin here. Dates show as
                    ' day/month/year, and Fum also shows 24-hour time. Money columns go through
                    ' FormatNumber with two decimals, so 1234.5 becomes 1234.50 with the locale's
                    ' digit grouping.
                    Grid.Rows.Add(Trim(Sqltext("Movimiento")), Trim(Sqltext("TipoMovimiento")), Trim(Sqltext("FolioAlmacen")), Trim(Sqltext("SucDestino")), Trim(Sqltext("SucOrigen")), Trim(Sqltext("Estatus")), Trim(Sqltext("TraEnv")), Trim(Sqltext("TraRec")), Format(Sqltext("Fecha"), "dd/MM/yyyy"), Format(Sqltext("FechaEnvio"), "dd/MM/yyyy"), Format(Sqltext("FechaRecepcion"), "dd/MM/yyyy"), Trim(Sqltext("Comentarios")), Trim(Sqltext("Renglones")), Trim(Sqltext("CantArt")), FormatNumber(Sqltext("SubTotal"), 2), FormatNumber(Sqltext("ImpIva"), 2), FormatNumber(Sqltext("Importe"), 2), Format(Sqltext("Fum"), "dd/MM/yyyy HH:mm:ss"), Trim(Sqltext("id_Usuario")))

                    ' The new row is always the last one, so Rows.Count - 1 addresses it. Status
                    ' is compared trimmed and uppercased, and a status other than the six listed
                    ' keeps the grid's default style. Row-wide colors come from DefaultCellStyle,
                    ' and a cell's own Style overrides them, which is how ColEstatus stands out
                    ' from its row.
                    If Trim(Sqltext("Estatus")).ToString.ToUpper = "CAPTURA" Then
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black
                    ElseIf Trim(Sqltext("Estatus")).ToString.ToUpper = "PENDIENTE" Then
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGreen
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.OrangeRed
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Yellow
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.ForeColor = Color.Black

                    ElseIf Trim(Sqltext("Estatus")).ToString.ToUpper = "ENVIADO" Then
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.LightGreen
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.ForeColor = Color.Black

                    ElseIf Trim(Sqltext("Estatus")).ToString.ToUpper = "ACEPTADO" Then
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.Yellow
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.BackColor = Color.Moccasin
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.ForeColor = Color.Black

                    ElseIf Trim(Sqltext("Estatus")).ToString.ToUpper = "CANCELADO" Then
                        ' Cancelled and rejected rows get no Moccasin highlight, so the whole row
                        ' carries the status color except the status cell.
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black

                    ElseIf Trim(Sqltext("Estatus")).ToString.ToUpper = "RECHAZADO" Then
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Black
                        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Red
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.Red
                        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.White

                    End If

                Loop
            End If
            ' The reader is closed as soon as the loop ends so it no longer holds its connection.
            ' Setting it to Nothing lets the Carga check skip a second Close.
            Sqltext.Close()
            Sqltext = Nothing

        End If

        ' Sent tab: unlike the other two report calls, this one receives the destination filter
        ' first and the origin filter second. The remaining arguments match.
        If SSTab.SelectedTab.Name = "TabEnviados" Then       ' Enviados
            Sqltext = Conexiones.ALM_SP_Rpt_TraEnv(sDestino, sOrigen, Trim(txtMovimientoConsulta.Text), Pub_FechayHora_Str(DpFechaIni.Value, 1), Pub_FechayHora_Str(DpFechaFin.Value, 2), Trim(sEstatus))
            GridEnviados.Rows.Clear()
            If Sqltext.HasRows Then
                Do While Sqltext.Read
                    ' 23 positional values: the origin side (branch, movement, type, folio), the
                    ' destination side (branch, Movimiento1, TipoMovimiento1, FolioAlmacen1), then
                    ' Estatus, Poliza, Fecha, Concepto, counts, amounts, Fum, user,
                    ' Entrada_Salida, CFDI_Traslado, an empty cell and XML_Traslado. CFDI_Traslado
                    ' and XML_Traslado go through ToString, which turns a database null into an
                    ' empty string. The 22nd cell always starts blank.
                    GridEnviados.Rows.Add(Trim(Sqltext("SucOrigen")), Trim(Sqltext("Movimiento")), Trim(Sqltext("TipoMovimiento")), Trim(Sqltext("FolioAlmacen")), Trim(Sqltext("SucDestino")), Trim(Sqltext("Movimiento1")), Trim(Sqltext("TipoMovimiento1")), Trim(Sqltext("FolioAlmacen1")), Trim(Sqltext("Estatus")), Trim(Sqltext("Poliza")), Format(Sqltext("Fecha"), "dd/MM/yyyy"), Trim(Sqltext("Concepto")), Trim(Sqltext("Renglones")), Trim(Sqltext("CantArt")), FormatNumber(Sqltext("SubTotal"), 2), FormatNumber(Sqltext("ImpIva"), 2), FormatNumber(Sqltext("Importe"), 2), Format(Sqltext("Fum"), "dd/MM/yyyy HH:mm:ss"), Trim(Sqltext("id_Usuario")), Trim(Sqltext("Entrada_Salida")), Trim(Sqltext("CFDI_Traslado").ToString), "", Trim(Sqltext("XML_Traslado").ToString))
                    If Trim(Sqltext("CFDI_Traslado").ToString) <> "" Then
                        Trim(Sqltext("CFDI_Traslado").ToString)
                    End If
                    ' Only CAPTURA, ACTUALIZAD and CANCELADO are styled in this grid. Within them,
                    ' TS tints the four origin-side cells and TE tints the four destination-side
                    ' cells, with type1 and folio1 in dark blue text except when cancelled. Any
                    ' other Entrada_Salida value tints neither half and leaves only the row and
                    ' status colors.
                    If Trim(Sqltext("Estatus")).ToString.ToUpper = "CAPTURA" Then
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = Color.White
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = Color.Black
                        If Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TS" Then
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.LightGray
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.LightGray
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.LightGray
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.LightGray
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.Black
                        ElseIf Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TE" Then
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.LightGray
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.DarkBlue
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.BackColor = Color.LightGray
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.BackColor = Color.LightGray
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.LightGray
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.DarkBlue
                        End If
                    ElseIf Trim(Sqltext("Estatus")).ToString.ToUpper = "ACTUALIZAD" Then
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = Color.LightGreen
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = Color.Black
                        If Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TS" Then
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.Black
                        ElseIf Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TE" Then
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.DarkBlue
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.ForeColor = Color.Black
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.LightGreen
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.DarkBlue
                        End If
                    ElseIf Trim(Sqltext("Estatus")).ToString.ToUpper = "CANCELADO" Then
                        ' A cancelled row is red with white text, and the active direction half is
                        ' set to the same red and white explicitly.
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = Color.White
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = Color.Black
                        If Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TS" Then
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.Red
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.White
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.Red
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.White
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.Red
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.White
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.Red
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.White
                        ElseIf Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TE" Then
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.Red
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.White
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.BackColor = Color.Red
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalDes").Style.ForeColor = Color.White
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.BackColor = Color.Red
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento1").Style.ForeColor = Color.White
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.Red
                            GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.White
                        End If

                    End If
                    ' These two lines run for every row after the status branches. The status cell
                    ' therefore always ends White with DarkBlue text, and the status-cell colors
                    ' chosen above are overwritten.
                    GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.BackColor = Color.White
                    GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEEstatus").Style.ForeColor = Color.DarkBlue
                    ' When column X trims to empty, type1 and folio1 turn black with white text.
                    ' This runs after the status branches, so it overrides any TE tint on those
                    ' two cells: an ACTUALIZAD TE row with an empty X shows a LightGreen branch
                    ' and Movimiento1 but black type1 and folio1.
                    If Trim(Sqltext("X")).ToString.Length <= 0 Then
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.BackColor = Color.Black
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento1").Style.ForeColor = Color.White
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.BackColor = Color.Black
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolio1Almacen").Style.ForeColor = Color.White
                    End If
                    ' This check runs last and is case-sensitive, with no ToUpper, so a SOLTRA
                    ' type repaints the four origin-side cells Moccasin over whatever the status
                    ' or TS branch set. For example, a CANCELADO TS row keeps its red row but
                    ' shows Moccasin origin cells.
                    If Trim(Sqltext("TipoMovimiento")) = "SOLTRA" Then
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.BackColor = Color.Moccasin
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColETipoMovimiento").Style.ForeColor = Color.Black
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.BackColor = Color.Moccasin
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColESucursalOri").Style.ForeColor = Color.Black
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.BackColor = Color.Moccasin
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEMovimiento").Style.ForeColor = Color.Black
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.BackColor = Color.Moccasin
                        GridEnviados.Rows.Item(GridEnviados.Rows.Count - 1).Cells("ColEFolioAlmacen").Style.ForeColor = Color.Black
                    End If

                Loop
            End If
            ' The reader is closed before Formatearboton runs, and the variable is cleared so an
            ' error inside that call does not lead Carga to close it again.
            Sqltext.Close()
            Sqltext = Nothing

            ' Formatearboton runs after every row exists, so it sees the complete set of rows. It
            ' is called only for this tab.
            Formatearboton()

        End If

        ' Received tab: the filters go in origin, then destination order, like the requests query.
        If SSTab.SelectedTab.Name = "TabRecibidos" Then       ' Recibidos
            Sqltext = Conexiones.ALM_SP_Rpt_TraRec(sOrigen, sDestino, Trim(txtMovimientoConsulta.Text), Pub_FechayHora_Str(DpFechaIni.Value, 1), Pub_FechayHora_Str(DpFechaFin.Value, 2), Trim(sEstatus))
            GridRecibidos.Rows.Clear()
            If Sqltext.HasRows Then
                Do While Sqltext.Read
                    ' 20 positional values: the same first 19 as the sent grid followed by the ES
                    ' column, with no CFDI or XML cells. The coloring below reads Entrada_Salida
                    ' from the reader rather than the ES value shown, so the result set must carry
                    ' both columns or the lookup throws and the load stops in Carga.
                    GridRecibidos.Rows.Add(Trim(Sqltext("SucOrigen")), Trim(Sqltext("Movimiento")), Trim(Sqltext("TipoMovimiento")), Trim(Sqltext("FolioAlmacen")), Trim(Sqltext("SucDestino")), Trim(Sqltext("Movimiento1")), Trim(Sqltext("TipoMovimiento1")), Trim(Sqltext("FolioAlmacen1")), Trim(Sqltext("Estatus")), Trim(Sqltext("Poliza")), Format(Sqltext("Fecha"), "dd/MM/yyyy"), Trim(Sqltext("Concepto")), Trim(Sqltext("Renglones")), Trim(Sqltext("CantArt")), FormatNumber(Sqltext("SubTotal"), 2), FormatNumber(Sqltext("ImpIva"), 2), FormatNumber(Sqltext("Importe"), 2), Format(Sqltext("Fum"), "dd/MM/yyyy HH:mm:ss"), Trim(Sqltext("id_Usuario")), Trim(Sqltext("ES")))

                    ' Same scheme as the sent grid, except that an updated TE row uses Khaki for
                    ' the destination half instead of LightGreen. There is no SOLTRA override on
                    ' this tab.
                    If Trim(Sqltext("Estatus")).ToString.ToUpper = "CAPTURA" Then
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.White
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.Black
                        If Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TS" Then
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.ForeColor = Color.Black
                        ElseIf Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TE" Then
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.DarkBlue
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.LightGray
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.DarkBlue
                        End If
                    ElseIf Trim(Sqltext("Estatus")).ToString.ToUpper = "ACTUALIZAD" Then
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.LightGreen
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.Black
                        If Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TS" Then
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.BackColor = Color.LightGreen
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.BackColor = Color.LightGreen
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.BackColor = Color.LightGreen
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.BackColor = Color.LightGreen
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.ForeColor = Color.Black
                        ElseIf Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TE" Then
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.Khaki
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.DarkBlue
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.BackColor = Color.Khaki
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.BackColor = Color.Khaki
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.ForeColor = Color.Black
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.Khaki
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.DarkBlue
                        End If
                    ElseIf Trim(Sqltext("Estatus")).ToString.ToUpper = "CANCELADO" Then
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.White
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.Black
                        If Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TS" Then
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.BackColor = Color.Red
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.ForeColor = Color.White
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.BackColor = Color.Red
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.ForeColor = Color.White
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.BackColor = Color.Red
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.ForeColor = Color.White
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.BackColor = Color.Red
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.ForeColor = Color.White
                        ElseIf Trim(Sqltext("Entrada_Salida")).ToString.ToUpper = "TE" Then
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.Red
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.White
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.BackColor = Color.Red
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.ForeColor = Color.White
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.BackColor = Color.Red
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.ForeColor = Color.White
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.Red
                            GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.White
                        End If
                    End If
                    ' As in the sent grid, the status cell always ends White on DarkBlue, whatever
                    ' the branch set.
                    GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.White
                    GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.DarkBlue
                    ' An empty X blacks out type1 and folio1, overriding the TE tint applied
                    ' above.
                    If Trim(Sqltext("X")).ToString.Length <= 0 Then
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.Black
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.White
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.Black
                        GridRecibidos.Rows.Item(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.White
                    End If
                Loop
            End If
            ' The reader is closed and cleared for the same reasons as on the other tabs.
            Sqltext.Close()
            Sqltext = Nothing

        End If

        ' Normal exit: the cursor is restored and the method leaves before the Carga label, so the
        ' handler runs only after an error.
        Me.Cursor = Cursors.Default
        Exit Sub
Carga:
        Me.Cursor = Cursors.Default
        ' The reader is Nothing if the error struck before a query returned or after a normal
        ' Close, so Close is called only on a reader that may still be open.
        If Sqltext IsNot Nothing Then Sqltext.Close()
        Sqltext = Nothing
        ' Err.Description holds the message of the error that jumped here, and the title names
        ' this method to locate the failure. The grid is not cleared, so any partial rows stay
        ' visible.
        MsgBox(Err.Description, , "Error ( RellenaGrid )")
    End Sub

End Class
