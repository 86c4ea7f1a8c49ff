' Queries inventory movements joined to the movement their Movimiento1 points at, and shows them
' in GridRecibidos, together with the export, exit, modify and view buttons of the same form.
' EstableceSql writes the SQL text and adds the filter parameters to the command it is given, so
' RellenaGrid must create the command first, pass it in, and only then set CommandText from the
' returned string. RellenaGrid adds one grid row per record and colors it by status and by
' Entrada_Salida. The modify and view handlers take the movement from the current row's
' ColRMovimiento1 cell. They set the shared AccionMovtosInv and MovimientoInv and load it through
' TraerDatosMovimientoInv before switching the form's controls.
Imports System.Data.SqlClient
Partial Public Class FrmTraspasosRecibidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the query text and fills Sqlcmd.Parameters as a side effect, so the text and its
    ''' parameters stay paired; every optional filter adds its condition and its parameter together,
    ''' and the caller must execute this same command. REC holds the filtered rows; ENV is the
    ''' movement whose Movimiento equals REC.Movimiento1.
    ''' </summary>
    Private Function EstableceSql(ByVal Sqlcmd As SqlCommand) As String
        Dim SQL As String = " "

        ' ENV comes from a LEFT JOIN, so a REC row with no matching ENV still appears; coalesce
        ' turns those missing ENV columns into '' or 0 for the grid loop.
        SQL = SQL + " Select coalesce(ENV.Movimiento,'') as Movimiento,coalesce(ENV.id_sucursal,'') as SucOrigen,"
        SQL = SQL + " coalesce(ENV.id_sucursal1,'') as SucDestino,coalesce(ENV.TipoFactura,'') as DoctoRef,coalesce(ENV.NumeroFactura,'') as FolioDoctoRef, "
        SQL = SQL + " coalesce(ENV.Tipo,'') as TipoMovimiento,coalesce(ENV.Folio,'') as FolioAlmacen, REC.estatus,REC.fecha, coalesce(REC.Movimiento,'') as Movimiento1,"
        ' X repeats REC.Movimiento with nulls turned into ''. RellenaGrid tests its length to mark
        ' rows that have no movement number of their own.
        SQL = SQL + " Coalesce(REC.Tipo,'') as TipoMovimiento1,COALESCE(REC.Folio,'') as FolioAlmacen1, coalesce(REC.Movimiento,'') as X, "
        SQL = SQL + " coalesce(ENV.coment1,'') as Concepto, coalesce(ENV.coment2,'') as Comentarios, coalesce(ENV.renglones,0) as Renglones, "
        ' Descuento is always the constant 0. Importe is cost plus tax, e.g. costo 100 and
        ' ivacosto 16 give 116.
        SQL = SQL + " coalesce(ENV.cantart,0) as CantArt , coalesce(ENV.costo,0)  as Subtotal, coalesce(ENV.ivacosto,0) as ImpIva, 0 as Descuento, "
        SQL = SQL + " coalesce(ENV.costo,0) + coalesce(ENV.ivacosto,0) as Importe, ENV.fum, coalesce(ENV.id_usuario,'') as id_usuario,  O.Entrada_Salida , "
        ' Poliza is '...' when REC's detail lines carry more than one distinct non-null Poliza.
        ' Otherwise it is that single Poliza, or '' when none is set. Example: details with A, A
        ' and null give 'A'; details with A and B give '...'.
        SQL = SQL + " Case When Coalesce((Select count(distinct(Poliza)) From movtosinventdet Det Where Det.MOVIMIENTO=Rec.MOVIMIENTO),0) >1 Then "
        SQL = SQL + " '...' else Coalesce((Select distinct(Poliza) From movtosinventdet Det Where Det.MOVIMIENTO=Rec.MOVIMIENTO And Det.Poliza Is Not Null),'') end"
        SQL = SQL + " as Poliza"
        SQL = SQL + " From  movtosinvent REC"
        ' The INNER JOIN drops REC rows whose tipo, company and branch have no operacionesinv
        ' entry; this join also supplies Entrada_Salida, which the filter at the end restricts.
        SQL = SQL + " inner join operacionesinv O on REC.tipo=O.Tipo and REC.id_empresa=O.id_Empresa and REC.id_sucursal=O.id_sucursal  "
        SQL = SQL + " LEFT join movtosinvent ENV  on ENV.movimiento=REC.movimiento1"
        SQL = SQL + " Where "
        SQL = SQL + "  REC.Id_Empresa = @IdEmpresa "
        ' The company filter is always applied, from the trimmed global company id.
        Sqlcmd.Parameters.AddWithValue("@IdEmpresa", Glb_Id_Empresa.Trim)

        ' A SelectedValue of 0 means no branch filter; when a branch is chosen, the parameter
        ' takes the combo's Text, not its SelectedValue.
        If CboSucursalOriConsultaR.SelectedValue <> 0 Then
            SQL = SQL + " And REC.Id_sucursal   = @SucursalOri"
            Sqlcmd.Parameters.AddWithValue("@SucursalOri", CboSucursalOriConsultaR.Text.Trim)
        End If
        If cboSucursalDesConsultaR.SelectedValue <> 0 Then
            SQL = SQL + " And REC.Id_sucursal1   = @SucursalDes"
            Sqlcmd.Parameters.AddWithValue("@SucursalDes", cboSucursalDesConsultaR.Text.Trim)
        End If
        If CboUsuarios.Text.Trim.ToUpper <> "TODOS" Then
            SQL = SQL + " And REC.id_usuario   = @IdUsuario"
            Sqlcmd.Parameters.AddWithValue("@IdUsuario", CboUsuarios.SelectedValue.ToString.Trim)
        End If
        ' The date bounds are written into the SQL text as literals built by
        ' Conexiones.Pub_FechayHora_Str, with mode 1 for the lower bound and 2 for the upper; both
        ' comparisons include their bound.
        SQL = SQL + " And REC.Fecha >= '" + Conexiones.Pub_FechayHora_Str(DpFechaIni.Value, 1) + "'"
        SQL = SQL + " And REC.Fecha <= '" + Conexiones.Pub_FechayHora_Str(DpFechaFin.Value, 2) + "'"

        If CboEstatusConsulta.Text.Trim.ToUpper <> "TODOS" And CboEstatusConsulta.Text.Trim.ToUpper <> "TODAS" Then
            SQL = SQL + " And REC.Estatus = @Estatus"
            Sqlcmd.Parameters.AddWithValue("@Estatus", CboEstatusConsulta.Text.Trim)
        End If
        If txtMovimientoEnvConsulta.Text.Trim.Length > 0 Then
            ' The leading '%' alone makes this an ends-with match: typing 123 finds TR000123 but
            ' not TR001234.
            SQL = SQL + " And REC.Movimiento1 like '%' + @MovimientoEnv"
            Sqlcmd.Parameters.AddWithValue("@MovimientoEnv", txtMovimientoEnvConsulta.Text.Trim)
        End If
        If txtMovimientoRecConsulta.Text.Trim.Length > 0 Then
            SQL = SQL + " And REC.Movimiento like '%' + @MovimientoRec"
            Sqlcmd.Parameters.AddWithValue("@MovimientoRec", txtMovimientoRecConsulta.Text.Trim)
        End If

        ' Only rows whose operation has Entrada_Salida 'TE' are returned.
        SQL = SQL + " And O.Entrada_Salida in ('TE') "

        ' Rows are ordered by date, then by the TipoMovimiento alias.
        SQL = SQL + " Order By Fecha ,TipoMovimiento Asc "

        EstableceSql = SQL
    End Function
    ''' <summary>
    ''' Clears GridRecibidos and reloads it from EstableceSql's query; any runtime error jumps to
    ''' L0, which restores the cursor, closes the reader and reports the error text.
    ''' </summary>
    Sub RellenaGrid()
        On Error GoTo L0

        Dim SQL As String = ""
        ' The command starts with empty text on the connection from Glb_cnnServer(); EstableceSql
        ' adds the parameters before the text is set.
        Dim Sqlcmd As New SqlCommand(SQL, Glb_cnnServer())
        SQL = EstableceSql(Sqlcmd)
        Sqlcmd.CommandText = SQL

        Dim ReadSQL As SqlDataReader = Sqlcmd.ExecuteReader
        Dim icont As Integer = 0

        Me.Cursor = Cursors.WaitCursor
        Me.GridRecibidos.Rows.Clear()
        'MOSTRARA EL PORCENARI DE CARGA.
        Me.Barra.Maximum = 0
        Me.Barra.Value = 0
        If ReadSQL.HasRows Then
            While ReadSQL.Read()
                Me.Barra.Value = icont
                ' The 22 values are positional and must keep the grid's column order. Amounts get
                ' two decimals, Fecha shows day/month/year, and a null Fum shows as an empty
                ' string.
                GridRecibidos.Rows.Add(Trim(ReadSQL("SucOrigen")), Trim(ReadSQL("Movimiento")), Trim(ReadSQL("TipoMovimiento")), Trim(ReadSQL("FolioAlmacen")), _
                                       Trim(ReadSQL("SucDestino")), Trim(ReadSQL("Movimiento1")), Trim(ReadSQL("TipoMovimiento1")), Trim(ReadSQL("FolioAlmacen1")), _
                                       Trim(ReadSQL("Estatus")), Trim(ReadSQL("Poliza")), Trim(ReadSQL("DoctoRef")), Trim(ReadSQL("FolioDoctoRef")), _
                                       Format((ReadSQL("Fecha")), "dd/MM/yyyy"), Trim(ReadSQL("Concepto")), Trim(ReadSQL("Renglones")), _
                                        Trim(ReadSQL("CantArt")), FormatNumber(ReadSQL("SubTotal"), 2), FormatNumber(ReadSQL("ImpIva"), 2), FormatNumber(ReadSQL("Importe"), 2), If(IsDBNull(ReadSQL("Fum")), "", Format(ReadSQL("Fum"), "dd/MM/yyyy HH:mm:ss")), Trim(ReadSQL("id_Usuario")), Trim(ReadSQL("Entrada_Salida")))

                ' Coloring works in three layers: the whole row by status, then the status cell,
                ' then the four origin columns (TS) or the four destination columns (TE). Statuses
                ' other than CAPTURA, ACTUALIZAD and CANCELADO keep the grid's default style.
                If Trim(ReadSQL("Estatus")).ToString.ToUpper = "CAPTURA" Then
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.White
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.Black

                    ' TS rows highlight type, origin branch, movement and folio; TE rows highlight
                    ' the matching destination columns instead.
                    If Trim(ReadSQL("Entrada_Salida")).ToString.ToUpper = "TS" Then
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.BackColor = Color.LightGray
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.BackColor = Color.LightGray
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.BackColor = Color.LightGray
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.BackColor = Color.LightGray
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.ForeColor = Color.Black
                    ElseIf Trim(ReadSQL("Entrada_Salida")).ToString.ToUpper = "TE" Then
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.LightGray
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.DarkBlue
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.BackColor = Color.LightGray
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.BackColor = Color.LightGray
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.LightGray
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.DarkBlue
                    End If
                ElseIf Trim(ReadSQL("Estatus")).ToString.ToUpper = "ACTUALIZAD" Then
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.LightGreen
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.Black

                    If Trim(ReadSQL("Entrada_Salida")).ToString.ToUpper = "TS" Then
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.BackColor = Color.LightGreen
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.BackColor = Color.LightGreen
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.BackColor = Color.LightGreen
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.BackColor = Color.LightGreen
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.ForeColor = Color.Black
                    ElseIf Trim(ReadSQL("Entrada_Salida")).ToString.ToUpper = "TE" Then
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.Khaki
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.DarkBlue
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.BackColor = Color.Khaki
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalDes").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.BackColor = Color.Khaki
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento1").Style.ForeColor = Color.Black
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.Khaki
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.DarkBlue
                    End If
                ElseIf Trim(ReadSQL("Estatus")).ToString.ToUpper = "CANCELADO" Then
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.White
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.Black

                    If Trim(ReadSQL("Entrada_Salida")).ToString.ToUpper = "TS" Then
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.BackColor = Color.Red
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento").Style.ForeColor = Color.White
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.BackColor = Color.Red
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRSucursalOri").Style.ForeColor = Color.White
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.BackColor = Color.Red
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRMovimiento").Style.ForeColor = Color.White
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.BackColor = Color.Red
                        GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolioAlmacen").Style.ForeColor = Color.White
                    ElseIf Trim(ReadSQL("Entrada_Salida")).ToString.ToUpper = "TE" Then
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
                ' This runs for every row after the status branch, so the status cell always ends
                ' up white with dark blue text, whatever colors the branches gave it above.
                GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.BackColor = Color.White
                GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColREstatus").Style.ForeColor = Color.DarkBlue

                ' An empty X, meaning REC.Movimiento was null or blank, shows the destination type
                ' and folio cells in black with white text.
                If Trim(ReadSQL("X")).ToString.Length <= 0 Then
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.BackColor = Color.Black
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRTipoMovimiento1").Style.ForeColor = Color.White
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.BackColor = Color.Black
                    GridRecibidos.Rows(GridRecibidos.Rows.Count - 1).Cells("ColRFolio1Almacen").Style.ForeColor = Color.White
                End If
                icont = icont + 1

                ' Maximum is raised to Value + 1 before Value steps, so Value never goes past
                ' Maximum; after three rows both equal 3.
                Me.Barra.Maximum = Me.Barra.Value + 1
                Me.Barra.Value = Me.Barra.Value + 1
            End While
        End If
        Me.Cursor = Cursors.Default

        ' The title shows the number of rows loaded, e.g. "(5) Documentos Encontrados".
        Me.Text = My.Application.Info.ProductName & " (" & icont & ") Documentos Encontrados "

        ReadSQL.Close()
        ReadSQL = Nothing
        Exit Sub

' Error handler: ReadSQL is checked for Nothing before Close because the error may come before or
' after the reader exists.
L0:
        Me.Cursor = Cursors.Default
        If ReadSQL IsNot Nothing Then ReadSQL.Close()
        ReadSQL = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGrid )")
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then hands the grid as it is displayed to Conexiones.Exporta_a_Excel,
    ''' with a wait cursor during the export.
    ''' </summary>
    Private Sub BtnExportarAExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExportarAExcel.Click
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exportar a Excel") = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Conexiones.Exporta_a_Excel(GridRecibidos)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        Reset()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the current row's movement for editing. It needs at least one grid row, and it uses
    ''' the row of CurrentCell, not the selection.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        If GridRecibidos.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If


        ' Shared state read by other parts of the form: AccionMovtosInv 2 marks modify mode here,
        ' against 3 for view.
        AccionMovtosInv = 2
        iTipoOpc = 1

        Reset()
        MovimientoInv = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento1").Value.ToString
        Dim SucursalDes As String = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRSucursalDes").Value.ToString
        ' The status is read again from the database, by company text, destination branch and
        ' movement, so the decision uses the stored status rather than the grid cell.
        EstatusMovimientoInv = Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, SucursalDes, MovimientoInv, "Estatus")

        ' Only a movement whose trimmed status is CAPTURA, in any letter case, can be modified;
        ' any other status stops here with a message.
        If UCase(Trim(EstatusMovimientoInv)) <> "CAPTURA" Then
            MsgBox("El Movimiento Seleccionado : " + Trim(MovimientoInv) + " No Presenta un Estatus de Captura, no es Posible Modificarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        Else
            ' When the movement loads, controls are enabled for editing; a False return means it
            ' was not found, and the form stays as it is.
            If TraerDatosMovimientoInv(MovimientoInv) = True Then
                DesActivaAcciones()
                ActivaOpciones()
                ActivaControles()
                ResetTABS()


                Me.Text = My.Application.Info.ProductName + " ( Modificar Movimiento )"

            Else
                MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical, "Movimiento no Localizado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the current row's movement read-only. Unlike modify, it has no status check and no
    ''' Reset call, and it calls DesActivaControles so fields cannot be edited.
    ''' </summary>
    Private Sub cmdConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsultar.Click
        If GridRecibidos.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        AccionMovtosInv = 3

        MovimientoInv = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento1").Value.ToString

        If TraerDatosMovimientoInv(MovimientoInv) = True Then
            DesActivaControles()
            ActivaOpciones()
            DesActivaAcciones()
            ResetTABS()

            Me.Text = My.Application.Info.ProductName + " ( Consultando DOCUMENTO )"
        Else
            MsgBox("El DOCUMENTO Seleccionado no se localizo, refresca los datos e intenta de nuevo", MsgBoxStyle.Critical, "DOCUMENTO no Localizado")
        End If
    End Sub

End Class
