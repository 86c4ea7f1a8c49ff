' Queries inventory movements line by line, shows them in a grid, and prints a single movement
' through Crystal Reports. On load the branch and movement-type combos are filled while iOpcCbos
' is 0, so CambiaEtiqueta does nothing until the combos are ready. RellenaGrid runs the SELECT
' built by EstableceSql on Conexiones.Glb_cnnServer and adds one grid row per detail line, colored
' by status and by entry or exit kind. GenerarReporte takes the selected grid row, fills the
' report's formula fields from a header query and binds the detail table from
' GeneraReporteMovtoAlmacen. Clicking a poliza cell opens the accounting entry viewer.
Imports System.IO.File
Imports Newtonsoft.Json
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Security

Public Class frmMovtosDiariosAlmacen
    Dim MovimientoInv, EstatusMovimientoInv, NumDocto, Movimiento As String
    Dim iPlazo As Integer = 0
    Dim AccionMovtosInv, AccionMovtosInvDet As Integer
    Dim Transa As SqlClient.SqlTransaction
    Dim dtDetalleMovtosInv As New DataTable("DetalleMovtosInvent")
    Dim dtDetalleMovtosInvTempo As New DataTable("DetalleMovtosInventTempo")
    ''' <summary>
    ''' Typed detail table that GenerarReporte replaces with the result of GeneraReporteMovtoAlmacen
    ''' before binding it to the report.
    ''' </summary>
    Dim DtMovtoAlmacen As New dsAlmacen.RptMovtosAlmacenDataTable
    Dim RowTemDetalle, rowTempCredito As DataRow
    Dim iOpcEx1 As Integer = 0
    ''' <summary>
    ''' Guard flag for CambiaEtiqueta: 0 while the load handler fills the combos, so
    ''' SelectedIndexChanged events raised during filling do not touch the labels; 1 afterwards.
    ''' </summary>
    Dim iOpcCbos As Integer = 0
    Dim iSelectTab As Integer

#Region "Funciones_de_La_Web"

    ''' <summary>
    ''' Numeric columns are right-aligned and the status and last-modified columns are centered. The
    ''' column names must match the designer's grid columns, or the indexer throws on load.
    ''' </summary>
    Private Sub FormateaGrid()
        ' Formatea las columnas del grid
        Grid.Columns("ColSubtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColCantidad").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColImporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Tipo y Tamaño de Letra en Grid  en Formulario
        Grid.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
    End Sub

#End Region

    ''' <summary>
    ''' The order matters. The combos are filled with iOpcCbos at 0, the default selections are set,
    ''' and only then is the flag raised and CambiaEtiqueta called once by hand, so the branch
    ''' labels match the starting movement type.
    ''' </summary>
    Private Sub frmEntradas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only users whose profile is INCLUYENTE have the four action buttons passed to
        ' VOficina.EvaluarAcciones with this form's name; other profiles keep the buttons as
        ' designed.
        If UCase(Trim(NetVariables.Glb_TipoPerfil)) = "INCLUYENTE" Then
            VOficina.EvaluarAcciones(Me.Name, Me.cmdNuevo, Me.cmdModificar, Me.cmdConsultar, Me.cmdEliminar)
        End If
        FormateaGrid()
        iOpcCbos = 0
        Conexiones.pubRellenarCboSucursales(CboSucursal, False, New String() {})
        Conexiones.pubRellenarCboSucursales(cboSucursal1, True, New String() {})
        ' The type filter literal joins the codes E, S, TS and TE with quote-comma-quote
        ' sequences, so it reads as four quoted values once the callee wraps it in its own outer
        ' quotes. The branch passed here is whatever CboSucursal shows before its index is set
        ' below.
        Conexiones.CargaTipoMovimientosAlmacen(Me.cboTipoMovimientoConsulta, MdiPrincipal.CboEmpresas.Text, CboSucursal.Text, "E','S','TS','TE", True, "")
        Me.CboEstatusConsulta.SelectedIndex = 0
        Me.CboSucursal.SelectedIndex = 0
        Me.cboTipoMovimientoConsulta.SelectedValue = "0"
        iOpcCbos = 1
        CambiaEtiqueta()
    End Sub

    Private Sub frmEntradas_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Any error while resizing is ignored, so the resize handler never interrupts the form.
        ' The tab takes the form height minus the action frame, and the grid takes the tab height
        ' minus the filter frame, each less a 40-pixel margin.
        On Error Resume Next
        SSTab.Height = Me.Height - Me.FrameAcciones.Height - 40
        Grid.Height = SSTab.Height - Me.FrameConsultas.Height - 40
    End Sub
    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        cmdRefrescar.Enabled = True
        BtnExportarAExcel.Enabled = True
    End Sub

    Private Sub ActivaOpciones()
        CmdAceptar.Enabled = True
        CmdCancela.Enabled = True
    End Sub
    Private Sub DesActivaAcciones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdConsultar.Enabled = False
        cmdEliminar.Enabled = False
        cmdRefrescar.Enabled = False
        BtnExportarAExcel.Enabled = False
    End Sub
    Private Sub DesActivaOpciones()
        CmdAceptar.Enabled = False
        CmdCancela.Enabled = False
    End Sub

    ''' <summary>
    ''' Reruns the query with the filters currently on screen; the grid is rebuilt from scratch.
    ''' </summary>
    Private Sub CmdRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub
    ''' <summary>
    ''' Builds the detail query with filters that take precedence in order. A purchase order number
    ''' (Pedido1) alone decides the rows. Otherwise a movement number alone decides them. Otherwise
    ''' the rows are filtered by branch, date range, movement type and provider. The company filter
    ''' always applies.
    ''' </summary>
    Private Function EstableceSql() As String
        Dim sSql As String

        sSql = ""

        ' Query
        sSql = sSql & " SELECT M.id_sucursal, M.movimiento, coalesce(M.TipoFactura,'') as MovimientoOrigen,"
        sSql = sSql & " coalesce(M.NumeroFactura,'') as FolioOrigen,M.Folio as FolioAlmacen, "
        sSql = sSql & " M.Tipo as MovimientoAlmacen,M.estatus,M.fecha,M.proveedor ,"
        ' The provider name comes from a correlated TOP 1 lookup, so a missing provider gives
        ' NULL, which RellenaGrid turns into an empty string.
        sSql = sSql & " (Select Top 1 nombre from proveedores where proveedor = M.proveedor) as NomProveedor,"
        ' Concepto and Referencia both come from coment1, so the grid and report show the same
        ' text in both.
        sSql = sSql & " coalesce(M.coment1,'') as Concepto,"
        sSql = sSql & " coalesce(M.coment1,'') as Referencia,"
        sSql = sSql & " coalesce(M.id_sucursal1,'') as Id_Sucursal1,"
        sSql = sSql & " coalesce(M.movimiento1,'') as movimiento1,"
        sSql = sSql & " MD.renglon, "
        sSql = sSql & " A.articulo, "
        sSql = sSql & " A.nombre, "
        sSql = sSql & " A.unidadvta, MD.cantidad,"
        sSql = sSql & " coalesce(MD.costoneto,0)  as costo,"
        ' Amounts are worked out per line. For example, costoneto 10, cantidad 3 and iva 16 give
        ' Importe 30, Impuesto 30 × 0.16 = 4.8 and Subtotal 34.8. A cost of zero or less forces
        ' Impuesto to 0, and discount columns are fixed at 0.
        sSql = sSql & " coalesce(MD.costoneto,0) * MD.cantidad as Importe, "
        sSql = sSql & " MD.iva, "
        sSql = sSql & " case when coalesce(MD.costoneto,0) <=0 then 0 else ((coalesce(MD.costoneto,0) * MD.cantidad) * (MD.iva/100)) end as Impuesto,"
        sSql = sSql & " 0 as PorcDscto, 0 as Descuento,"
        sSql = sSql & " (coalesce(MD.costoneto,0)  * MD.cantidad)  + (case when coalesce(MD.costoneto,0) <=0 then 0 else ((coalesce(MD.costoneto,0) * MD.cantidad) * (MD.iva/100)) end)   as Subtotal,"
        sSql = sSql & " Coalesce(MD.Poliza,'') as Poliza,Coalesce(MD.CPoliza,'') as PolizaCanc,"
        sSql = sSql & " MD.fum,MD.id_usuario, "
        sSql = sSql & " O.Entrada_Salida "
        sSql = sSql & " FROM movtosinvent M"
        sSql = sSql & " INNER JOIN movtosinventdet MD on M.movimiento=MD.movimiento "
        sSql = sSql & " INNER JOIN alm.Articulos A on A.Articulo=MD.articulo "
        ' The join to operacionesinv by type, company and branch supplies Entrada_Salida, which
        ' drives the type-column color. A movement whose type has no row there for its branch is
        ' dropped from the results.
        sSql = sSql & " INNER JOIN operacionesinv O on M.tipo=O.Tipo and M.id_empresa=O.id_Empresa and M.id_sucursal=O.id_sucursal "
        sSql = sSql & " WHERE M.id_empresa = '" & NetVariables.Glb_Id_Empresa.Trim & "'"
        If txtOcConsulta.Text.Trim.Length > 0 Then
            ' Single quotes in the typed text are doubled so the value stays inside its SQL string
            ' literal.
            sSql = sSql & " And M.Pedido1= '" & txtOcConsulta.Text.Trim.Replace("'", "''") & "'"
        Else
            If txtMovimientoConsulta.Text.Trim.Length > 0 Then
                sSql = sSql & " And M.Movimiento= '" & txtMovimientoConsulta.Text.Trim.Replace("'", "''") & "'"
            Else
                ' For sent and received transfers, the destination branch (id_sucursal1) is also
                ' filtered unless the second combo is blank or set to an "all" choice.
                If cboTipoMovimientoConsulta.SelectedValue = "TRAENV" Or cboTipoMovimientoConsulta.SelectedValue = "TRAREC" Then
                    sSql = sSql & " And M.Id_sucursal   = '" & CboSucursal.Text.Trim & "'"
                    If cboSucursal1.Text <> "" And cboSucursal1.Text <> "TODAS" And cboSucursal1.Text <> "TODOS" Then
                        sSql = sSql & " And M.Id_sucursal1   = '" & cboSucursal1.Text.Trim & "'"
                    End If
                Else
                    sSql = sSql & " And M.Id_sucursal   = '" & CboSucursal.Text.Trim & "'"
                End If
                ' Resto de Condiciones Adicionales
                sSql = sSql & " And M.Fecha >= '" & Format(Me.DpFechaIni.Value, "yyyy/MM/dd") & " 00:00:00'"
                ' The range covers whole days: from 00:00:00 on the start date to 23:59:59 on the
                ' end date, in yyyy/MM/dd form.
                sSql = sSql & " And M.Fecha <= '" & Format(Me.DpFechaFin.Value, "yyyy/MM/dd") & " 23:59:59'"
                If cboTipoMovimientoConsulta.Text.Trim.ToUpper <> "TODOS" And cboTipoMovimientoConsulta.Text.Trim.ToUpper <> "TODAS" Then
                    sSql = sSql & " And M.Tipo = '" & cboTipoMovimientoConsulta.SelectedValue & "'"
                End If
                If txtProveedorConsulta.Text.Trim.Length > 0 Then
                    sSql = sSql & " And M.Proveedor = '" & Me.txtProveedorConsulta.Text.Replace("'", "''") & "'"
                End If

            End If
        End If
        ' Rows are sorted by date and then by line number, so lines from different movements on
        ' the same date can interleave.
        sSql = sSql & "  Order By M.Fecha,Md.Renglon "

        ' consulta a retornar
        EstableceSql = sSql

    End Function

    ''' <summary>
    ''' Fills the grid from EstableceSql's query, one row per movement detail line. On any error it
    ''' restores the cursor, closes the reader and shows the message, leaving whatever rows were
    ''' already added.
    ''' </summary>
    Public Sub RellenaGrid()
        On Error GoTo L0
        Dim sSql As String
        Dim iRenglon As Integer

        sSql = ""
        sSql = EstableceSql()

        ' Definicion del Comando a trabajar en el Servidor Definido
        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSql, Conexiones.Glb_cnnServer)
        ' Ejecuta la consulta que genera el sql
        Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

        ' Inicia el contador de renglones
        iRenglon = 0

        ' Cambia Cursos del Mouse Mientras procesa la Info en el Grid
        Me.Cursor = Cursors.WaitCursor
        ' Limpia los rows del grid 
        Grid.Rows.Clear()

        ' Inicia el Progres Bar
        Barra.Value = 0

        ' Lee todos los regostros encontrados
        If dr.HasRows Then
            ' Grid.Rows.Add takes its values by position, so this argument order must match the
            ' designer's column order exactly.
            Do While dr.Read

                ' The progress bar's maximum grows by one each row and Value then reaches it.
                ' After row 1 Value = Max = 1; on row 2 Value is reset to 1, then Max becomes 2
                ' and Value 2. The bar therefore always reads full.
                Barra.Value = iRenglon

                ' Agrega Elementos al grid
                Grid.Rows.Add(Trim(CStr(dr("Id_Sucursal"))),
                            Trim(CStr(dr("Movimiento"))),
                            Trim(CStr(dr("Id_Sucursal1"))),
                            Trim(CStr(dr("Movimiento1"))),
                            Trim(CStr(dr("MovimientoOrigen"))),
                            Trim(CStr(dr("FolioOrigen"))),
                            Trim(CStr(dr("MovimientoAlmacen"))),
                            Trim(CStr(dr("FolioAlmacen"))),
                            Trim(CStr(dr("Estatus"))),
                            Format(dr("Fecha"), "dd/MM/yyyy"),
                            Trim(CStr(dr("Proveedor"))),
                            IIf(Not IsDBNull(dr("NomProveedor")), dr("NomProveedor"), ""),
                            Trim(CStr(dr("Concepto"))),
                            Trim(CStr(dr("Renglon"))),
                            Trim(CStr(dr("Articulo"))),
                            Trim(CStr(dr("Nombre"))),
                            Trim(CStr(dr("UnidadVta"))),
                            FormatNumber(dr("Cantidad"), 2),
                            FormatNumber(dr("Costo"), 2),
                            FormatNumber(dr("Iva"), 2),
                            FormatNumber(dr("Impuesto"), 2),
                            FormatNumber(dr("Importe"), 2),
                            FormatNumber(dr("Subtotal"), 2),
                            Trim(CStr(dr("Poliza"))),
                            Trim(CStr(dr("PolizaCanc"))),
                            Format(dr("Fum"), "dd/MM/yyyy HH:mm:ss"),
                            Trim(CStr(dr("id_Usuario"))))

                ' COLOREA EL STATUS DE LOS RENGLONES DEL GRID

                If Trim(CStr(dr("Estatus"))).ToString.ToUpper = "CAPTURA" Then
                    ' Status colors: CAPTURA is gray, ACTUALIZAD is white, NORMAL is light yellow
                    ' and CANCELADO is black with white text. Any other status keeps the grid's
                    ' default style.
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black

                ElseIf Trim(CStr(dr("Estatus"))).ToString.ToUpper = "ACTUALIZAD" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black

                ElseIf Trim(CStr(dr("Estatus"))).ToString.ToUpper = "NORMAL" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightYellow
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black

                ElseIf Trim(CStr(dr("Estatus"))).ToString.ToUpper = "CANCELADO" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Black
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                End If

                ' Define color a la columna Movimiento Almacen
                If Trim(CStr(dr("Entrada_Salida"))).ToString.ToUpper = "E" Then
                    ' The movement-type cell is colored by the operation's Entrada_Salida code: E,
                    ' S, TS or TE each get their own pair of colors.
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.LightGoldenrodYellow
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.DarkBlue
                ElseIf Trim(CStr(dr("Entrada_Salida"))).ToString.ToUpper = "S" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Maroon
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.White
                ElseIf Trim(CStr(dr("Entrada_Salida"))).ToString.ToUpper = "TS" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.LightYellow
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.Black
                ElseIf Trim(CStr(dr("Entrada_Salida"))).ToString.ToUpper = "TE" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Orange
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.White
                End If

                ' These cell styles override the row colors set above for the status, branch and
                ' movement cells, so those columns keep a fixed look whatever the status.
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.DarkBlue

                Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal").Style.BackColor = Color.LightGreen
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal").Style.ForeColor = Color.Black
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.LightGreen
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black

                Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal1").Style.BackColor = Color.LightSalmon
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal1").Style.ForeColor = Color.Black
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento1").Style.BackColor = Color.LightSalmon
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento1").Style.ForeColor = Color.Black

                iRenglon = iRenglon + 1
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1

            Loop
        End If
        Me.Cursor = Cursors.Default
        ' The window title shows the number of detail lines read, not the number of distinct
        ' movements.
        Me.Text = "" & My.Application.Info.ProductName & " (" & CStr(iRenglon) & ") Documentos Encontrados "
        ' Printing is enabled only after a query succeeds; the error path leaves the button as it
        ' was.
        CmdReporteResumido.Enabled = True
        dr.Close()
        dr = Nothing

        Exit Sub
L0:
        Me.Cursor = Cursors.Default
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        dr = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGrid )")

    End Sub

    Private Sub BtnExportarAExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExportarAExcel.Click

        ' Exports whatever rows the grid currently shows, after asking the user to confirm.
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Exportar a Excel") = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Exporta_a_Excel(Grid)
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        Reset()
        Me.Close()
    End Sub

    Private Sub CmdReporteResumido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReporteResumido.Click
        GenerarReporte()
    End Sub

    ''' <summary>
    ''' Prints the movement on the grid's current row. A header query fills the report's formula
    ''' fields one by one, then the detail lines are bound as the data source, and the viewer form
    ''' is shown maximized.
    ''' </summary>
    Sub GenerarReporte()
        Dim sSql As String = ""
        Dim iRow As Integer
        Dim cm As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        ' An empty grid stops here, because reading CurrentRow below needs a row.
        If Grid.Rows.Count < 1 Then

            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        iRow = Grid.CurrentRow.Index
        Dim sMovimiento As String = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
        Dim iMovimiento As String = CStr(Grid.Rows(iRow).Cells("ColTipoMovimiento").Value)

        ' Only RECPED and ENTRAD choose a layout, and both use rptRecPed.rpt. Any other type
        ' leaves NetVariables.NombreReporteCrystal at whatever value it last held.
        Select Case UCase(iMovimiento)

            Case "RECPED"
                NetVariables.NombreReporteCrystal = "rptRecPed.rpt"
            Case "ENTRAD"
                NetVariables.NombreReporteCrystal = "rptRecPed.rpt"

        End Select

        If MsgBox("Deseas Imprimir El Reporte del MOVIMIENTO : " & Trim(sMovimiento), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Generar Reporte de MOVIMIENTO : " & Trim(sMovimiento)) = MsgBoxResult.Yes Then

            Dim Reporte As New FrmReporte

            Me.Reporte.Load(NetVariables.GlbRutaAccesoReportes & "\" & NetVariables.NombreReporteCrystal)
            ' Carga Nombre de la Empresa y datos adicionales
            Call Conexiones.DatosEmpresa(MdiPrincipal.CboEmpresas.Text.Trim)

            ' Each formula value is wrapped in single quotes so the report reads it as a string
            ' literal.
            Me.Reporte.DataDefinition.FormulaFields.Item("Empresa").Text = "'" & Trim(NetVariables.GLb_NombreEmpresa) & "'"
            Me.Reporte.DataDefinition.FormulaFields.Item("CiudadEdoPaisEmpresa").Text = "'" & Trim(NetVariables.Glb_CiudadEdoPaisEmpresa) & "'"
            Me.Reporte.DataDefinition.FormulaFields.Item("DireccionEmpresa").Text = "'" & Trim(NetVariables.Glb_DomicilioEmpresa) & "'"
            Me.Reporte.DataDefinition.FormulaFields.Item("RFCEmpresa").Text = "'" & Trim(NetVariables.Glb_Rfc_Empresa) & "'"
            Me.Reporte.DataDefinition.FormulaFields.Item("TelefonoEmpresa").Text = "'" & Trim(NetVariables.Glb_TelefonoEmpresa) & "'"

            ' The header query is built by Conexiones from the movement number and type shown in
            ' the grid.
            sSql = Conexiones.EstableceSqlReporteMovtosAlmacen(Trim(sMovimiento), iMovimiento)

            ' Definicion del Comando a trabajar en el Servidor Definido
            cm = New SqlClient.SqlCommand(sSql, Conexiones.Glb_cnnServer)
            ' Ejecuta la consulta que genera el sql
            dr = cm.ExecuteReader

            ' Datos del Movimiento
            If dr.HasRows Then
                ' Each header row overwrites the same formula fields, so if the query returns
                ' several rows the last one wins. With no rows, the fields keep their values from
                ' the report file.
                Do While dr.Read
                    Me.Reporte.DataDefinition.FormulaFields.Item("Sucursal").Text = "'" & Trim(CStr(dr("id_sucursal"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("TipoMovto").Text = "'" & Trim(CStr(dr("Tipo"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("Movimiento").Text = "'" & Trim(sMovimiento) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("FolioMovto").Text = "'" & Trim(CStr(dr("Folio"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("FechaMovto").Text = "'" & Format(dr("Fecha"), "dd/MM/yyyy") & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("Estatus").Text = "'" & Trim(CStr(dr("Estatus"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("Pedido").Text = "'" & Trim(CStr(dr("OC"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("FechaPedido").Text = "'" & Format(dr("FechaOC"), "dd/MM/yyyy") & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("SolicitaPedido").Text = "'" & Trim(CStr(dr("SolicitaPedido"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("Comprador").Text = "'" & Trim(CStr(dr("Comprador"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("DoctoOrigen").Text = "'" & Trim(CStr(dr("DoctoOrigen"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("FolioDoctoOrigen").Text = "'" & Trim(CStr(dr("FolioDoctoOrigen"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("FechaDoctoOrigen").Text = "'" & Trim(CStr(dr("FechaDoctoOrigen"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("Proveedor").Text = "'" & Trim(CStr(dr("Proveedor"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("NombreProveedor").Text = "'" & Trim(CStr(dr("NombreProveedor"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("DireccionProveedor").Text = "'" & Trim(CStr(dr("DireccionProveedor"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("ColoniaProveedor").Text = "'" & Trim(CStr(dr("ColoniaProveedor"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("MunicipioProveedor").Text = "'" & Trim(CStr(dr("CiudadProveedor"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("EstadoProveedor").Text = "'" & Trim(CStr(dr("EstadoProveedor"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("PaisProveedor").Text = "'" & Trim(CStr(dr("PaisProveedor"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("ReferenciaMovto").Text = "'" & Trim(CStr(dr("Referencia"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("ConceptoMovto").Text = "'" & Trim(CStr(dr("Coment1"))) & "'"
                    Me.Reporte.DataDefinition.FormulaFields.Item("id_Usuario").Text = "'" & Trim(CStr(dr("id_Usuario"))) & "'"
                Loop
            End If
            dr.Close()
            dr = Nothing

            ' The detail table is fetched separately from the header. If that fetch fails, it
            ' comes back empty and the report is still shown, with no lines.
            DtMovtoAlmacen = GeneraReporteMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Trim(sMovimiento))
            Me.Reporte.SetDataSource(DtMovtoAlmacen)

            Reporte.Visor.ReportSource = Me.Reporte
            Reporte.WindowState = FormWindowState.Maximized
            Reporte.Show()
        End If
    End Sub

    ''' <summary>
    ''' Reads the detail lines of one movement into a new report data table. Quantities and amounts
    ''' are stored as text formatted to two decimals, and Cantidad goes into the Pedida column. On
    ''' error the table is cleared, the reader closed and the message shown.
    ''' </summary>
    Function GeneraReporteMovtoAlmacen(ByVal Id_Empresa As String, ByVal sMovimiento As String) As DataTable
        On Error GoTo L0
        Dim sSql As String
        sSql = Conexiones.EstableceSqlReporteMovtosAlmacenDetalle(Trim(sMovimiento))
        GeneraReporteMovtoAlmacen = New dsAlmacen.RptMovtosAlmacenDataTable

        Dim cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSql, Conexiones.Glb_cnnServer)
        Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
        GeneraReporteMovtoAlmacen.Rows.Clear()

        If dr.HasRows Then
            Do While dr.Read

                ' Crea Nuevo Elemento
                Dim RowNewMovimiento As DataRow = GeneraReporteMovtoAlmacen.NewRow
                RowNewMovimiento("TipoMovto") = Trim(CStr(dr("Tipo")))
                RowNewMovimiento("Movimiento") = Trim(CStr(dr("Movimiento")))
                RowNewMovimiento("Articulo") = Trim(CStr(dr("Articulo")))
                RowNewMovimiento("Division") = Trim(CStr(dr("Division")))
                RowNewMovimiento("Depto") = Trim(CStr(dr("Depto")))
                RowNewMovimiento("Familia") = Trim(CStr(dr("Familia")))
                RowNewMovimiento("Descripcion") = Trim(CStr(dr("nombre")))
                RowNewMovimiento("Pedida") = FormatNumber(dr("Cantidad"), 2)
                RowNewMovimiento("Costo") = FormatNumber(dr("Costo"), 2)
                RowNewMovimiento("SubTotal") = FormatNumber(dr("SubTotal"), 2)
                RowNewMovimiento("Descuento") = FormatNumber(dr("Descuento"), 2)
                RowNewMovimiento("ImpIva") = FormatNumber(dr("Impuesto"), 2)
                RowNewMovimiento("Importe") = FormatNumber(dr("Importe"), 2)
                ' Iva and PorcDscto are copied as trimmed text without number formatting, unlike
                ' the amount columns above.
                RowNewMovimiento("Iva") = Trim(CStr(dr("Iva")))
                RowNewMovimiento("PorcDescuento") = Trim(CStr(dr("PorcDscto")))
                GeneraReporteMovtoAlmacen.Rows.Add(RowNewMovimiento)

            Loop

        End If

        dr.Close()
        dr = Nothing
        Exit Function
L0:
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        dr = Nothing
        GeneraReporteMovtoAlmacen.Rows.Clear()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporteMovtoAlmacen ) ")

    End Function


    Function SqlReportes(ByVal iOpt As Integer, ByVal sCveDocumento As String) As String
        Dim sSql As String

        SqlReportes = ""

        sSql = ""

        SqlReportes = sSql

    End Function

    ''' <summary>
    ''' Validates the provider code when the field loses focus. Text that is not numeric, including
    ''' an empty field, clears both code and name. A numeric code is looked up, and unless the
    ''' global provider status set by that lookup starts with NORM, the user is warned and sent back
    ''' to the field.
    ''' </summary>
    Private Sub txtProoveedorConsulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedorConsulta.LostFocus
        ' Busca el Proveedor capturado
        On Error Resume Next
        If Not IsNumeric(txtProveedorConsulta.Text) Then
            txtProveedorConsulta.Text = ""
            txtNomProveedorConsulta.Text = ""
        Else
            txtNomProveedorConsulta.Text = Conexiones.TraeProveedor(Trim(txtProveedorConsulta.Text), "", "PROVEEDOR")
            ' Only the first four characters of the status are compared, so any status beginning
            ' with NORM is accepted.
            If Mid(UCase(Trim(NetVariables.Glb_EstatusProveedor)), 1, 4) <> "NORM" Then
                Beep()
                MsgBox("El Proveedor : " & Trim(txtProveedorConsulta.Text) & " - " & Trim(txtNomProveedorConsulta.Text) & " No Presenta un Estatus NORMAL", MsgBoxStyle.Critical, "Proveedor no Valido")
                txtProveedorConsulta.Text = ""
                txtNomProveedorConsulta.Text = ""
                txtProveedorConsulta.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the provider picker modally, then takes NetVariables.Glb_Proveedor as the code and
    ''' looks up its name. Errors are ignored, so the fields keep whatever the lookup returns.
    ''' </summary>
    Private Sub cmdBuscaProvConsulta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscaProvConsulta.Click
        On Error Resume Next
        frmSelProveedor.ShowDialog()
        Me.txtProveedorConsulta.Text = NetVariables.Glb_Proveedor
        Me.txtNomProveedorConsulta.Text = Conexiones.TraeProveedor(Trim(txtProveedorConsulta.Text), "", "PROVEEDOR")
        txtProveedorConsulta.Focus()
    End Sub

    Private Sub cboTipoMovimientoConsulta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTipoMovimientoConsulta.SelectedIndexChanged
        CambiaEtiqueta()
    End Sub

    ''' <summary>
    ''' Relabels the two branch combos for transfers. For TRAENV the first combo is the sending
    ''' branch and the second the receiving one; TRAREC swaps the labels. Other types hide the
    ''' second combo and blank its label, while lblSuc keeps its last text.
    ''' </summary>
    Public Sub CambiaEtiqueta()
        If iOpcCbos = 1 Then
            ' Lleno las cajas que se piden cuando cambia el tipode movimiento de inventario
            If cboTipoMovimientoConsulta.Items.Count > 0 Then
                If cboTipoMovimientoConsulta.SelectedValue = "TRAENV" Then
                    lblSuc.Text = "Sucursal Envia"
                    lblSuc1.Text = "Sucursal Recibe"
                    cboSucursal1.Visible = True
                ElseIf cboTipoMovimientoConsulta.SelectedValue = "TRAREC" Then
                    lblSuc1.Text = "Sucursal Envia"
                    lblSuc.Text = "Sucursal Recibe"
                    cboSucursal1.Visible = True
                Else
                    lblSuc1.Text = ""
                    cboSucursal1.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking a cell in the poliza or cancellation poliza column opens that accounting entry
    ''' read-only in frmVerCtbPoliza. A blank cell does nothing, and errors are reported with their
    ''' number.
    ''' </summary>
    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick
        On Error GoTo L0
        If e.RowIndex >= 0 Then
            'elijo el boton en la celda del Grid

            If Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLPOLIZA" Or Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLCPOLIZA" Then
                Dim Poliza As String
                If Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLPOLIZA" Then
                    ' The value is read from the current cell's row, which a content click has
                    ' already moved to the clicked row.
                    Poliza = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColPoliza").Value.ToString())
                Else
                    Poliza = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColCPoliza").Value.ToString())
                End If

                If Trim(Poliza) <> "" Then
                    ' The viewer gets the company, the poliza and the CONSULTA action before
                    ' ShowDialog, so it opens on that entry.
                    frmVerCtbPoliza.CmbEmpresa.Text = NetVariables.Glb_Id_Empresa
                    frmVerCtbPoliza.TxtPoliza.Text = Poliza
                    frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
                    frmVerCtbPoliza.ShowDialog()
                    frmVerCtbPoliza.Close()
                    ' Setting the default form instance to Nothing means the next click creates a
                    ' fresh viewer instead of reusing a closed one.
                    frmVerCtbPoliza = Nothing
                End If
            End If
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error " & Err.Number.ToString)

    End Sub

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click

    End Sub

    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click

    End Sub
End Class
