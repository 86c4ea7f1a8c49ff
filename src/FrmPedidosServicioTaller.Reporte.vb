' Builds and shows a printable report for the workshop service order selected in GridPedidos, and
' manages the order and item tabs and the item grid's quantity editing. GenerarReporte copies the
' selected row into form-level fields such as sPedido, sEmpresa and EstatusPedido, and the other
' methods also read those fields. After the user confirms, GeneraReportePedido runs the query from
' EstableceSqlReporte with the @Pedido parameter. It copies each result line, plus company data,
' into dtTempPedidosAlmacen, which feeds a Crystal report shown in FrmReporte. The GridArti
' handlers keep received, returned, pending and ordered quantities consistent while the order is
' in CAPTURA status.
Partial Public Class FrmPedidosServicioTaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the query returned at least one line, leaving one table row per order
    ''' detail line. Returns False when nothing matched or when any step fails, and failures are
    ''' shown in a message box instead of being raised.
    ''' </summary>
    Private Function GeneraReportePedido(Pedido1 As String, Tipo As String) As Boolean


        ' Any failure in running the command, reading or converting a column jumps to MyError,
        ' which restores the cursor, closes the reader and returns False.
        On Error GoTo MyError
        Dim sSql As String
        Dim MiComando As SqlClient.SqlCommand
        Dim MilectorSql As SqlClient.SqlDataReader

        ' The SQL text does not contain the order number; it goes in only through the @Pedido
        ' parameter added below, so the statement must keep that placeholder.
        sSql = Me.EstableceSqlReporte(Pedido1.Trim)

        GeneraReportePedido = False

        ' Uses the shared connection, which must already be open for ExecuteReader. While this
        ' reader is open, other commands on the same connection can fail unless multiple active
        ' result sets are enabled, so the reader is closed on both exit paths.
        MiComando = New SqlClient.SqlCommand(sSql, Conexiones.Glb_cnnServer)
        MiComando.Parameters.AddWithValue("@Pedido", Trim(Pedido1))

        MilectorSql = MiComando.ExecuteReader

        Me.Cursor = Cursors.WaitCursor

        ' sEmpresa is the Empresa cell read in GenerarReporte. The NetVariables company fields
        ' copied into every row are read only after this call.
        Conexiones.DatosEmpresa(sEmpresa.Trim)

        ' Drops the previous report's rows so the table holds only this order. If the query
        ' returns nothing, the table stays empty.
        dtTempPedidosAlmacen.Rows.Clear()

        If MilectorSql.HasRows Then
            Do While MilectorSql.Read

                ' rowTemp is form-level and reused. Each NewRow still creates a separate row with
                ' the table's schema before it is added.
                rowTemp = dtTempPedidosAlmacen.NewRow
                rowTemp("Id_Empresa") = Trim(MilectorSql.Item("id_Empresa"))
                rowTemp("Taller") = Trim(MilectorSql.Item("Taller"))
                rowTemp("Almacen") = Trim(MilectorSql.Item("Almacen"))
                rowTemp("Movimiento") = Trim(MilectorSql.Item("Movimiento"))
                rowTemp("Folio") = Trim(MilectorSql.Item("Folio"))
                ' Dates are stored as yyyy/MM/dd text, so sorting them as text keeps chronological
                ' order.
                rowTemp("FechaRecepcion") = Format(MilectorSql.Item("FechaRecepcion"), "yyyy/MM/dd")

                rowTemp("Id_Maquinaria") = MilectorSql.Item("Id_Maquinaria")
                rowTemp("TipoMaquinaria") = Trim(MilectorSql.Item("TipoMaquinaria"))
                rowTemp("Marca") = Trim(MilectorSql.Item("Marca"))
                rowTemp("Modelo") = Trim(MilectorSql.Item("Modelo"))
                rowTemp("Serie") = Trim(MilectorSql.Item("Serie"))

                rowTemp("Id_Cliente") = Trim(MilectorSql.Item("Id_Cliente"))
                ' DirCliente is built in SQL with +, so a single NULL address part makes the whole
                ' value NULL; ToString turns that DBNull into an empty string before Trim.
                rowTemp("Cliente") = Trim(MilectorSql.Item("Cliente").ToString.ToUpper)
                rowTemp("DirCliente") = Trim(MilectorSql.Item("DirCliente").ToString.ToUpper)
                rowTemp("RFC_Cli") = Trim(MilectorSql.Item("RFC_Cli"))

                rowTemp("Concepto") = Trim(MilectorSql.Item("Concepto"))

                'PEDIDO DE LA REMISION
                rowTemp("Pedido") = Trim(MilectorSql.Item("Pedido"))
                rowTemp("FechaPedido") = Format(MilectorSql.Item("FechaPedido"), "yyyy/MM/dd")
                rowTemp("Articulo") = Trim(MilectorSql.Item("Articulo"))
                rowTemp("Descripcion") = Trim(MilectorSql.Item("Descripcion"))
                ' Quantities and prices become text with two decimals and culture grouping, e.g.
                ' 1234.5 becomes "1,234.50" under en-US.
                rowTemp("Cantidad") = FormatNumber(MilectorSql.Item("Cantidad"), 2)
                rowTemp("Entregada") = FormatNumber(MilectorSql.Item("Entregada"), 2)
                rowTemp("Pendiente") = FormatNumber(MilectorSql.Item("Pendiente"), 2)
                rowTemp("Devuelta") = FormatNumber(MilectorSql.Item("Devuelta"), 2)

                rowTemp("NombreEmpresa") = Trim(NetVariables.GLb_NombreEmpresa.ToUpper)
                rowTemp("CiudadEmpresa") = Trim(NetVariables.Glb_CiudadEdoPaisEmpresa.ToUpper)
                rowTemp("DireccionEmpresa") = Trim(NetVariables.Glb_DomicilioEmpresa.ToUpper)
                rowTemp("RFCEmpresa") = Trim(NetVariables.Glb_Rfc_Empresa.ToUpper)
                rowTemp("TelefonoEmpresa") = Trim(NetVariables.Glb_TelefonoEmpresa)

                rowTemp("Solicita") = Trim(MilectorSql.Item("Solicita").ToString.ToUpper)
                ' The query column is Autoriza, which is stored in the report column Autorizo.
                rowTemp("Autorizo") = Trim(MilectorSql.Item("Autoriza").ToString.ToUpper)
                rowTemp("Mecanico") = Trim(MilectorSql.Item("Mecanico").ToString.ToUpper)
                rowTemp("EsPropia") = MilectorSql.Item("Es_Propia")
                ' TipoPedido comes from the query's P.Tipo column, not from the Tipo argument.
                rowTemp("TipoPedido") = MilectorSql.Item("Tipo")

                rowTemp("Precio") = FormatNumber(MilectorSql.Item("Precioventa"), 2)
                rowTemp("Impuesto") = FormatNumber(MilectorSql.Item("ImpIvaPrecioVenta"), 2)
                rowTemp("Importe") = FormatNumber(MilectorSql.Item("ImportePrecioVenta"), 2)
                ' The stored value includes the single quotes as literal characters.
                rowTemp("Autorizacion") = "'Autorizacion ORDEN'"

                dtTempPedidosAlmacen.Rows.Add(rowTemp)

            Loop
            ' Reached only after the loop has read at least one line, so the caller opens the
            ' report only for orders that produced rows.
            GeneraReportePedido = True
        End If

        Me.Cursor = Cursors.Default

        MilectorSql.Close()

        MilectorSql = Nothing
        Exit Function
MyError:
        Me.Cursor = Cursors.Default
        ' The reader is still Nothing if the error happened before ExecuteReader returned, hence
        ' the check before closing.
        If MilectorSql IsNot Nothing AndAlso Not MilectorSql.IsClosed Then MilectorSql.Close()
        MilectorSql = Nothing
        GeneraReportePedido = False
        MsgBox(Err.Description, , "Error ( GeneraReportePedidos)")
    End Function


    ''' <summary>
    ''' Runs only when the grid has more than one row and the user confirms. It loads
    ''' rptPedidosTallerAlmacen.rpt from GlbRutaAccesoReportes, shows it maximized, and then calls
    ''' ActualizaEstatusImpresionPedido for the order.
    ''' </summary>
    Private Sub GenerarReporte()
        ' The shared flag is reset on every call and is set True only after the print-status
        ' update succeeds.
        NetVariables.RefrescaEstatusImpresionPedidoNew = False

        ' GridPedidos.CurrentCell must be set, because its RowIndex chooses which order is
        ' reported.
        If GridPedidos.Rows.Count > 1 Then


            ' These form-level fields also drive other code: GeneraReportePedido uses sEmpresa,
            ' CellEndEdit uses sPedido, and RowsAdded uses EstatusPedido, so choosing a report
            ' changes what those handlers see.
            sPedido = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("ColPedido").Value.ToString)
            TipoPedido = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("ColTipo").Value.ToString)
            CodDwhPedido = GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("CodDWH").Value

            EstatusPedido = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("Estatus").Value.ToString)
            sEmpresa = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("Empresa").Value.ToString)

            NetVariables.Fila = GridPedidos.CurrentCell.RowIndex
            NetVariables.Columna = GridPedidos.CurrentCell.ColumnIndex

            If MsgBox("Deseas Generar El Reporte del Pedido De Taller de Servicio : " & sPedido, MsgBoxStyle.Question +
                      MsgBoxStyle.YesNo, "Generar Reporte") = vbYes Then
                ' The viewer opens only when GeneraReportePedido filled at least one row.
                If Me.GeneraReportePedido(Trim(sPedido), Trim(TipoPedido)) Then
                    Dim FrmR As FrmReporte
                    FrmR = New FrmReporte()
                    NombreReporteCrystal = "rptPedidosTallerAlmacen.rpt"
                    Reporte.Load(GlbRutaAccesoReportes & "\" & NombreReporteCrystal)
                    ' The report binds to the filled DataTable, so its fields must match the
                    ' column names set in GeneraReportePedido.
                    Reporte.SetDataSource(dtTempPedidosAlmacen)
                    FrmR.Visor.ReportSource = Reporte
                    FrmR.WindowState = FormWindowState.Maximized
                    FrmR.Show()

                    ' The print status is updated only after the viewer has been shown.
                    If ActualizaEstatusImpresionPedido(sPedido) Then

                        ' Waits half a second before setting the refresh flag and showing the
                        ' viewer again.
                        System.Threading.Thread.Sleep(500)
                        NetVariables.RefrescaEstatusImpresionPedidoNew = True

                        FrmR.Show() 'REFRESCA EL REPORTE CON LOS DATOS FRESCOS DE LA BD.
                        If NetVariables.RefrescaEstatusImpresionPedidoNew Then

                        End If

                    End If

                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns one SELECT that yields one row per detail line of the order, ordered by folio and
    ''' then Renglon. Inner joins require the reception, machinery, client, brand, model, type,
    ''' company, both branches, order header, detail and article to exist. The receiving employee
    ''' and authorization use left joins so a missing one does not drop rows.
    ''' </summary>
    Private Function EstableceSqlReporte(sPedido As String) As String

        Dim sSQL As String

        sSQL = ""

        sSQL = sSQL & " Select  R.movimiento,R.Folio,R.Id_Maquinaria,R.Folio,R.FechaRecepcion, R.Concepto,R.Comentarios,"

        sSQL = sSQL & " C.id_cliente,C.nombre as Cliente, ST.Id_Sucursal as Taller,SP.Id_Sucursal as Almacen ,E.Id_Empresa,  "

        sSQL = sSQL & " M2.marca,T.TipoMaquinaria,m3.modelo,M.serie,Coalesce(U.nombre,'') as Recibio, P.Pedido,P.Tipo,p.fecha as fechapedido,"

        sSQL = sSQL & " pd.Articulo,a.nombre as Descripcion,Pd.Pedida as cantidad,Pd.recibida as Entregada ,Pd.Pendiente,"
        sSQL = sSQL & " devuelta, pd.Costo,pd.PrecioVenta ,pd.ImporteCosto,pd.ImportePrecioVenta,pd.ImpIvaCosto,pd.ImpivaPrecioVenta,"
        sSQL = sSQL & " p.TotalCosto,p.TotalPrecioVenta,C.RFC as RFC_Cli, "

        ' With + concatenation, any NULL part makes DirCliente NULL; the reader side turns that
        ' into an empty string.
        sSQL = sSQL & " C.direccion + ' ' + C.entrecalles + ' ' + C.colonia + ' ' + "

        sSQL = sSQL & " C.ciudad + ' ' + C.edo + ' ' + C.pais + '      CP ' + C.cpostal  as DirCliente,  "

        ' The coalesce gives '' when no user matches. The Mecanico subquery below has no coalesce,
        ' so it can return NULL, which ToString handles when read.
        sSQL = sSQL & " coalesce((Select Nombre From Gob_Usuarios where id=P.solicita ),'')as Solicita ,"

        sSQL = sSQL & " coalesce((Select Nombre From Gob_Usuarios where id=ta.autoriza ),'')as Autoriza ,"

        sSQL = sSQL & " (Select Em.Nombre   From Nom_Empleados Em Where  R.id_empleado=Em.Id_Empleado) as Mecanico,"

        sSQL = sSQL & " M.Es_Propia"

        sSQL = sSQL & "  From RecepcionMaquinaria R   "

        sSQL = sSQL & " inner join Maquinaria M on M.Id_Maquinaria = R.Id_Maquinaria   "

        sSQL = sSQL & " inner join Clientes C on M.id_cliente=C.Id_cliente    "

        sSQL = sSQL & " inner join Marcas M2 on M.id_marca=M2.Id_marca   "

        sSQL = sSQL & " inner join ModeloMaquinaria  M3 on M.Id_Modelo =M3.Id_modelo  "

        sSQL = sSQL & " inner join TipoMaquinaria T on T.Id_TipoMaquinaria = M3.Id_TipoMaquinaria  "

        sSQL = sSQL & " inner join Gob_Empresas  E on E.Id = R.Id_Empresa   "

        ' The same derived table is used twice: ST resolves the workshop branch and SP the
        ' supplier branch. Each is matched on both branch id and company, so a branch of another
        ' company cannot match.
        sSQL = sSQL & " inner join (Select R.Id_Empresa,S.id,R.Clave,S.id_sucursal  "

        sSQL = sSQL & " From "

        sSQL = sSQL & " Gob_Rel_DirEmpSuc R inner join Gob_Sucursales S on R.Id_Sucursal =S.id_sucursal)ST"

        sSQL = sSQL & " ON ST.Id  = R.Id_sucursal_Taller and ST.Id_Empresa=E.Id_empresa"

        sSQL = sSQL & " inner join (Select R.Id_Empresa,S.id,R.Clave,S.id_sucursal  "

        sSQL = sSQL & " From "

        sSQL = sSQL & " Gob_Rel_DirEmpSuc R inner join Gob_Sucursales S on R.Id_Sucursal =S.id_sucursal)SP"

        sSQL = sSQL & " ON SP.Id = R.Id_sucursal_Proveedor  and SP.Id_Empresa=E.Id_empresa"

        ' The order reaches the report only if its Movimiento matches a reception and it has
        ' detail lines with existing articles.
        sSQL = sSQL & " inner join PedidosTaller  P on r.Movimiento  = P.Movimiento "

        sSQL = sSQL & " inner join PedidosTallerdet  Pd on P.pedido   = pd.pedido   "

        sSQL = sSQL & " inner join alm.Articulos A  on Pd.Articulo=A.Articulo     "

        sSQL = sSQL & " left join Nom_Empleados U on r.id_usuario_Recibio=u.id_empleado   "

        sSQL = sSQL & " left join  AutorizacionesTaller  Ta on Ta.id_autorizacion =p.CodigoAutorizacion"

        ' The only filter is the order number, so every detail line of that order comes back.
        sSQL = sSQL & " where P.pedido = @Pedido"


        sSQL = sSQL & " Order By R.folio,Pd.Renglon"


        EstableceSqlReporte = sSQL

    End Function


    ''' <summary>
    ''' Acts only when TabPedidos is selected; the tab name is compared trimmed and upper-cased.
    ''' </summary>
    Private Sub BtnReporteResumido_Click_1(sender As Object, e As EventArgs) Handles CmdReporte.Click
        Dim sCadena As String = SSTab.SelectedTab.Name.Trim.ToUpper
        Select Case sCadena
            Case "TABPEDIDOS"
                Me.GenerarReporte()

        End Select
    End Sub

    ''' <summary>
    ''' On the orders tab this reloads GridPedidos from the database.
    ''' </summary>
    Private Sub CmdRefrescar_Click(sender As Object, e As EventArgs) Handles CmdRefrescar.Click 'Refrescar la Información del Folio. 
        Dim sCadena As String = SSTab.SelectedTab.Name.Trim.ToUpper
        Select Case sCadena
            Case "TABPEDIDOS"
                Me.RellenaGridPedidos()


            Case "TABSERVICIOS"


        End Select
    End Sub

    ''' <summary>
    ''' Switches from the orders tab to the items tab, then reloads the orders grid.
    ''' </summary>
    Private Sub GridServicios_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

        Dim Row As Integer
        Row = e.RowIndex
        Call ResetTABS(1)
        Call RellenaGridPedidos()

    End Sub

    ''' <summary>
    ''' iOpc 0 shows orders and hides items. iOpc 1, from the orders tab, shows and selects items,
    ''' hides orders and disables actions. iOpc 2 on the orders tab resets AccionPedidos and
    ''' disposes the form; on the general or items tab it returns to orders. Setting Parent to
    ''' Nothing removes a page from SSTab, and assigning SSTab adds it back.
    ''' </summary>
    Public Sub ResetTABS(iOpc As Integer)

        If iOpc = 0 Then
            TabPedidos.Parent = SSTab
            TabArticulos.Parent = Nothing
        ElseIf iOpc = 1 Then
            Dim sCadena As String = SSTab.SelectedTab.Name.Trim.ToUpper
            Select Case sCadena
                Case "TABPEDIDOS"
                    ' The items page is attached and selected before the orders page is removed,
                    ' so the selection never rests on a removed page.
                    TabArticulos.Parent = SSTab
                    SSTab.SelectedTab = TabArticulos
                    TabPedidos.Parent = Nothing

                    Call DesActivaAcciones()
            End Select
        ElseIf iOpc = 2 Then

            Dim sCadena As String = SSTab.SelectedTab.Name.Trim.ToUpper
            Select Case sCadena
                Case "TABPEDIDOS"
                    '28NOV2023
                    NetVariables.AccionPedidos = 0


                    TabPedidos.Parent = SSTab
                    TabArticulos.Parent = Nothing
                    ' Disposing closes the form, so nothing on this form may be used after this
                    ' call.
                    Me.Dispose()
                Case "TABDATOSGRALES", "TABARTICULOS"
                    TabArticulos.Parent = Nothing
                    TabPedidos.Parent = SSTab
            End Select

        End If

        Exit Sub

    End Sub
    Private Sub GridArti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles GridArti.CellBeginEdit

    End Sub

    Private Sub GridArti_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridArti.CellEndEdit
        ' True only for edits in ColRecibida or ColDevuelta. Because And is used instead of
        ' AndAlso, both sides are evaluated.
        Dim EsReq As Boolean = GridArti.Rows.Count > 0 And (GridArti.Columns(e.ColumnIndex).Name.ToUpper = "COLRECIBIDA" Or GridArti.Columns(e.ColumnIndex).Name.ToUpper = "COLDEVUELTA")

        ' Each edit queries the order status through DameValorPedidoTaller, so changes apply only
        ' while the stored status is CAPTURA and the row has an article code.
        If EsReq AndAlso (DameValorPedidoTaller(sPedido, "ESTATUS").ToString.Trim.ToUpper = "CAPTURA" And GridArti.Rows(e.RowIndex).Cells("ColArticulo").Value.ToString.Trim.Length > 0) Then
            ' Blank or non-numeric entries are set to 0 so the CDbl conversions below succeed.
            If String.IsNullOrEmpty(GridArti.Rows(e.RowIndex).Cells("ColRecibida").Value) Or Not IsNumeric(GridArti.Rows(e.RowIndex).Cells("ColRecibida").Value) Then
                GridArti.Rows(e.RowIndex).Cells("ColRecibida").Value = 0
            End If
            If String.IsNullOrEmpty(GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Value) Or Not IsNumeric(GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Value) Then
                GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Value = 0
            End If

            Dim mCantidad = CDbl(GridArti.Rows(e.RowIndex).Cells("ColCantidad").Value)
            Dim mRecibida = CDbl(GridArti.Rows(e.RowIndex).Cells("ColRecibida").Value)
            Dim mPendiente = CDbl(GridArti.Rows(e.RowIndex).Cells("ColPendiente").Value)
            Dim mDevuelta = CDbl(GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Value)
            ' Example: Cantidad 10 and Recibida 12 gives Recibida 0, but Cantidad 0 allows any
            ' Recibida. Devuelta above Recibida also drops to 0.
            If mRecibida > mCantidad And mCantidad > 0 Then mRecibida = 0
            If mDevuelta > mRecibida Then mDevuelta = 0


            ' Compared case-sensitively, unlike EsReq. Example: Cantidad 10 and Recibida 4 gives
            ' Pendiente 6 with Cantidad still 10. Recibida 10 gives Pendiente 0 and forces
            ' Devuelta to 0.
            If GridArti.Columns(e.ColumnIndex).Name = "ColRecibida" Then
                mPendiente = mCantidad - mRecibida
                mCantidad = mRecibida + mPendiente
                If mRecibida = mCantidad Then mDevuelta = 0
                GridArti.Rows(e.RowIndex).Cells("ColRecibida").Value = mRecibida
                GridArti.Rows(e.RowIndex).Cells("ColPendiente").Value = mPendiente
                GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Value = mDevuelta
            End If

            ' Returns reduce the ordered quantity and leave Pendiente unchanged. Example: Recibida
            ' 10, Pendiente 0 and Devuelta 3 give Cantidad 7, which later Recibida edits then use.
            If GridArti.Columns(e.ColumnIndex).Name = "ColDevuelta" Then
                mCantidad = mRecibida + mPendiente - mDevuelta
                GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Value = mDevuelta
                GridArti.Rows(e.RowIndex).Cells("ColCantidad").Value = mCantidad
            End If
        End If

    End Sub

    ''' <summary>
    ''' The style depends on the form-level EstatusPedido, not a database query. In CAPTURA, rows
    ''' with a pending quantity turn green with ColRecibida editable, and fully received rows turn
    ''' salmon with ColDevuelta editable. In any other status, both cells are gray and read-only.
    ''' </summary>
    Private Sub GridArti_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles GridArti.RowsAdded
        ' Rows with an empty received value keep their default style and editability. Mono raises
        ' RowsAdded before Rows.Add has set the row's values, so there the value is still Nothing.
        If (GridArti.Rows(e.RowIndex).Cells("ColRecibida").Value & "").Trim.Length <> 0 Then
            Dim mRecibida As Double = 0
            Dim mCantidad As Double = 0
            Dim mDevuelta As Double = 0
            mCantidad = GridArti.Rows(e.RowIndex).Cells("ColCantidad").Value

            If String.IsNullOrEmpty(GridArti.Rows(e.RowIndex).Cells("ColRecibida").Value) Or Not IsNumeric(GridArti.Rows(e.RowIndex).Cells("ColRecibida").Value) Then
                mRecibida = 0
            Else
                mRecibida = GridArti.Rows(e.RowIndex).Cells("ColRecibida").Value
            End If

            If String.IsNullOrEmpty(GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Value) Or Not IsNumeric(GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Value) Then
                mDevuelta = 0
            Else
                mDevuelta = GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Value
            End If

            If GridArti.Rows(e.RowIndex).Cells("ColArticulo").Value.ToString.Trim.Length > 0 Then
                If EstatusPedido.Trim.ToUpper = "CAPTURA" Then
                    ' Example: Cantidad 10 and Recibida 4 is pending, so receiving stays open.
                    ' Recibida 10 matches Cantidad, so returns open. Cantidad 0 with Recibida 0
                    ' also takes the second branch.
                    If mCantidad - mRecibida <> 0 And mCantidad > 0 Then
                        ' Each cell is made current before its ReadOnly flag is set, so the
                        ' selection ends on ColDevuelta.
                        GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("ColRecibida")
                        GridArti.CurrentCell.ReadOnly = False
                        GridArti.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.GreenYellow
                        GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("ColDevuelta")
                        GridArti.CurrentCell.ReadOnly = True
                        GridArti.CurrentCell.Style.BackColor = Color.LightGray
                        GridArti.Rows(e.RowIndex).Cells("ColRecibida").Style.BackColor = Color.LightYellow
                        GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Style.BackColor = Color.LightGray
                    ElseIf mRecibida = mCantidad Or mRecibida = mDevuelta Then
                        GridArti.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                        GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("ColRecibida")
                        GridArti.CurrentCell.ReadOnly = True
                        GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("ColDevuelta")
                        GridArti.CurrentCell.ReadOnly = False
                        GridArti.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Salmon
                        GridArti.Rows(e.RowIndex).Cells("ColRecibida").Style.BackColor = Color.LightGray
                        GridArti.Rows(e.RowIndex).Cells("ColDevuelta").Style.BackColor = Color.LightYellow
                    End If
                Else
                    GridArti.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                    GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("ColRecibida")
                    GridArti.CurrentCell.ReadOnly = True
                    GridArti.CurrentCell.Style.BackColor = Color.LightGray
                    GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("ColDevuelta")
                    GridArti.CurrentCell.ReadOnly = True
                    GridArti.CurrentCell.Style.BackColor = Color.LightGray
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Delegates to DesActualiza.
    ''' </summary>
    Private Sub CmdDesActualizar_Click(sender As Object, e As EventArgs) Handles CmdDesActualizar.Click
        DesActualiza()
    End Sub
End Class
