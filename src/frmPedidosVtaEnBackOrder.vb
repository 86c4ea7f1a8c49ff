' Lists back-ordered sales order lines in a grid, filtered by company, region, zone, branch,
' segment, channel, customer, status, currency and a date range. The company, region, zone and
' branch lists cascade: a selection at one level is copied into that level's DataTable, and that
' table is used to refill the next list down. The six selection tables are then passed to the
' back-order query in RellenaGrid, which requires at least one branch. The aminlb flag is raised
' while list handlers set their "all" check boxes, so the check box handlers do not re-select or
' clear the list that is being processed. Double-clicking a row opens a comments dialog for that
' order and article, then reloads the grid.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Public Class frmPedidosVtaEnBackOrder
#Region "DECLARACIONES DE VARIABLES"
    ' Variables GLOBALES
    Dim iMon As Integer

    Dim Cliente As String
    Dim NombreCliente As String

    '********** CAMBIOS PARA EDICION EN EL GRID
    Private RowTemDetalle As DataRow        ' fila para mover informacion del grid a la base de datos

    '*********CONTROLA CBOS
    Private iOpcCbo As Integer


    '********* Declaramos los dts que utilizaremos para almacenar las empresas seleccionadas
    Dim dtVtsEmpresas As DataTable = Nothing
    ''' <summary>
    ''' Each of these tables receives one "valor" row per selected item in its matching list, and is
    ''' handed to the Conexiones fill and query methods as a filter.
    ''' </summary>
    Dim dtVtsRegiones As DataTable = Nothing
    Dim dtVtsZonas As DataTable = Nothing
    Dim dtVtsSucursales As DataTable = Nothing
    Dim dtVtsSegmentos As DataTable = Nothing
    Dim dtVtsCanales As DataTable = Nothing

    ''' <summary>
    ''' True while a list handler is changing check boxes in code; the check box handlers exit early
    ''' while it is set.
    ''' </summary>
    Private aminlb As Boolean = False

    ''' <summary>
    ''' Shows a modal busy indicator from the moment RellenaGrid starts the query until the grid is
    ''' filled.
    ''' </summary>
    Dim miBackWorker As New miBackWorker

#End Region

#Region "FORMATEA GRID"
    Private Sub FormateaGrid()
        '*******TIPO
        Grid.Columns("ColTipo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        '*******PromesaDias
        Grid.Columns("ColPromesaDias").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        '******* CANTIDAD
        Grid.Columns("ColCantidad").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub
#End Region

#Region "EVENTOS DE LOAD Y SIZE CHANGED"
    Private Sub frmPedidosVtaEnBackOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '*******ESTABLECEMOS PRIVILEGIOS
        Call VOficina.btnMostrar(Me.cmdRefrescar)

        'INICIALIZAMOS LA VARIABLE iMon, que engloba si mostramos datos en PESOS o en DOLARES
        iMon = 0 ' CERO para PESOS

        '*********FORMATEA GRID
        FormateaGrid()

        '***********ACTIVAMOS BANDERA
        iOpcCbo = 0

        iOpcCbo = 1

        '******CARGA COMBO MONEDAS
        CatalogosSAT.pubRellenarCboCatalogos(Me.CboMoneda, "MONEDA", False)
        Me.CboMoneda.SelectedValue = "MXN"

        iMon = 1 '******* UNO PARA DOLARES

        '********RRELLENA COMBO DE EMPRESAS
        dtVtsEmpresas = New DataTable("dtVtsEmpresas")
        ' Every filter table is built the same way, so ValoresSelecciones can write the "valor"
        ' column into any of them.
        Call VOficina.CrearDtTempString(dtVtsEmpresas)

        dtVtsRegiones = New DataTable("dtVtsRegiones")
        Call VOficina.CrearDtTempString(dtVtsRegiones)

        dtVtsZonas = New DataTable("dtVtsZonas")
        Call VOficina.CrearDtTempString(dtVtsZonas)

        dtVtsSucursales = New DataTable("dtVtsSucursales")
        Call VOficina.CrearDtTempString(dtVtsSucursales)

        dtVtsSegmentos = New DataTable("dtVtsSegmentos")
        Call VOficina.CrearDtTempString(dtVtsSegmentos)

        dtVtsCanales = New DataTable("dtVtsCanales")
        Call VOficina.CrearDtTempString(dtVtsCanales)

        ' Segments and channels are loaded independently of the company cascade; companies are
        ' loaded here, and regions, zones and branches are filled from the company selection.
        Call Conexiones.pubRellenarSegmentosCanalaes(Me.lbSegmentos, "SEGMENTO", True)
        Call Conexiones.pubRellenarSegmentosCanalaes(Me.lbCanales, "CANAL", True)
        Call Conexiones.RellenarListaEmpresas(lbEmpresa)

        Call VOficina.seleccionarTodo(lbRegion)
        Call VOficina.seleccionarTodo(lbSegmentos)
        Call VOficina.seleccionarTodo(lbCanales)

        Call VOficina.seleccionarTodo(Me.lbRegion)
        Call VOficina.seleccionarTodo(Me.lbZonas)
        Call VOficina.seleccionarTodo(Me.lbSucursales)

        ' The start date defaults to the first day of the current month; the end date keeps its
        ' designer value.
        DpFechaIni.Value = New Date(Now.Year, Now.Month, 1)

        ' Selecting the first item raises SelectedIndexChanged whenever the selection changes,
        ' which runs the cascade handlers below and fills the filter tables before the first
        ' query.
        If lbEmpresa.Items.Count > 0 Then lbEmpresa.SelectedIndex = 0
        If lbRegion.Items.Count > 0 Then lbRegion.SelectedIndex = 0
        If lbZonas.Items.Count > 0 Then lbZonas.SelectedIndex = 0
        If lbSucursales.Items.Count > 0 Then lbSucursales.SelectedIndex = 0
    End Sub

    'SELECCIONA REGION 
    Private Sub lbRegion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbRegion.SelectedIndexChanged
        ' Raised before the check box changes below, so ChkRegiones_CheckedChanged exits instead
        ' of re-selecting or clearing lbRegion.
        aminlb = True
        ChkRegiones.Checked = False

        If (lbRegion.SelectedItems.Count = 0) Then
            ChkRegiones.Checked = False
        End If

        If (lbRegion.Items.Count = lbRegion.SelectedItems.Count) Then
            ChkRegiones.Checked = True
        End If

        '*********RELLENA EL DT de REGIONES CON LAS REGIONES SELECCIONADAS
        dtVtsRegiones.Rows.Clear()
        dtVtsZonas.Rows.Clear()
        dtVtsSucursales.Rows.Clear()

        ' Only the first two characters of each region item are stored as its value.
        Call ValoresSelecciones(dtVtsRegiones, lbRegion, 0, 2)

        '*********LLENA LISTA DE ZONAS
        Call Conexiones.RellenarListaZonas(lbZonas, dtVtsRegiones)
        ' After lbZonas is refilled, its current selection becomes the zone filter, and the branch
        ' list is then built from that filter.
        Call ValoresSelecciones(dtVtsZonas, lbZonas, 0, 2)

        '*******LLENA LISTA DE SUCURSALES
        Call Conexiones.RellenarListaSucursales(lbSucursales, dtVtsZonas)

        aminlb = False

        '*****desactivamos
        ChkZonas.Checked = False
        ChkSucursales.Checked = False
    End Sub
    ''' <summary>
    ''' Adds one row to dt for each selected item, converted to String. With opt = 0, the row's
    ''' "valor" is the first nLen characters, or the whole item when nLen is 0. For example, an item
    ''' "05 Centro" with nLen 2 stores "05". With any other opt, an empty row is added. Returns True
    ''' only when at least one item was selected. The caller clears dt first; without that, values
    ''' from the previous selection would remain.
    ''' </summary>
    Private Function ValoresSelecciones(ByVal dt As DataTable, ByVal lista As ListBox, ByVal opt As Integer _
                                        , Optional ByVal nLen As Integer = 0) As Boolean
        '@objetivo:         Rellena los datatables posteriores con los elementos seleccionados en la lista del primer dt
        Dim Temp As String
        Dim encontrado As Boolean = False

        For Each Temp In lista.SelectedItems
            RowTemDetalle = dt.NewRow

            If opt = 0 Then
                If nLen > 0 Then
                    RowTemDetalle.Item("valor") = Mid(Temp, 1, nLen)
                Else
                    RowTemDetalle.Item("valor") = Temp
                End If
            End If

            dt.Rows.Add(RowTemDetalle)
            encontrado = True
        Next

        ValoresSelecciones = encontrado
    End Function
    ''' <summary>
    ''' Selecting or clearing lbRegion here raises lbRegion_SelectedIndexChanged, which rebuilds the
    ''' region, zone and branch tables.
    ''' </summary>
    Private Sub ChkRegiones_CheckedChanged(sender As Object, e As EventArgs) Handles ChkRegiones.CheckedChanged
        If (aminlb) Then Exit Sub

        If ChkRegiones.Checked Then
            Call VOficina.seleccionarTodo(lbRegion)
        Else
            lbRegion.ClearSelected()
        End If

        ChkZonas.Checked = False
        ChkSucursales.Checked = False
    End Sub
    ''' <summary>
    ''' Sizes the grid to fill the tab below the filter frame; errors from these assignments are
    ''' skipped. For example, a form height of 700 gives a tab of 660, and with a 200-high frame the
    ''' grid is 430.
    ''' </summary>
    Private Sub frmPedidosVtaEnBackOrder_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        On Error Resume Next    ' FOR WEIRD NON-DOCUMENTED PROPERTY CHANGE
        SSTab.Height = Me.Height - 40
        Grid.Height = SSTab.Height - FrameConsultas.Height - 30
    End Sub
#End Region


#Region "EVENTOS DE LOS TXT"
    'Solo se aceptan numeros
    Private Sub txtCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged
        ' Non-numeric, non-blank text is wiped as it is typed. IsNumeric also accepts values such
        ' as "1.5", which CInt later rounds.
        If Not IsNumeric(txtCliente.Text) And Trim(txtCliente.Text) <> "" Then
            txtCliente.Text = ""
        End If
    End Sub

    'Condicionales que al presionar ENTER
    Private Sub TxtCliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCliente.KeyDown
        If IsNumeric(txtCliente.Text) Then
            If (e.KeyCode = Keys.Enter) And (IsNumeric(txtCliente.Text)) Then
                ' On Enter, the id is padded to at least four digits, for example "42" becomes
                ' "0042". The customer lookup then fills NetVariables.Glb_NombreCliente, which is
                ' copied into the name box.
                txtCliente.Text = String.Format("{0:0000}", CInt(txtCliente.Text))
                '¨*************TRAEMOS EL NOMBRE y los datos del Cliente
                Call Conexiones.CLI_SP_TraerDatosxCliente(RTrim(txtCliente.Text))
                txtNombreCliente.Text = NetVariables.Glb_NombreCliente '***** desplegamos el cliente

                '***** ponemos foco en el siguiente control
                BtnBuscarCliente.Focus()
            End If
        End If
    End Sub

    'Cuando ganas el foco, se resalta el texto
    Private Sub TxtCliente_GotFocus(sender As Object, e As EventArgs) Handles txtCliente.GotFocus
        Call Conexiones.pubResalta(txtCliente)
    End Sub

    'Evita que al presional ENTER se emita un sonido
    Private Sub TxtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then e.Handled = True
    End Sub

    'Rellena los datos del cliente al perder el foco
    Private Sub TxtCliente_LostFocus(sender As Object, e As EventArgs) Handles txtCliente.LostFocus
        ' A blank box also becomes "000000" here, which the back-order list takes as every customer.
        If Not IsNumeric(txtCliente.Text) Then
            ' Any text IsNumeric rejects is turned into zeros before the lookup, so the CInt below
            ' always gets a number.
            txtCliente.Text = "000000"
        End If

        '**********Trae el nombre del Cliente
        Call Conexiones.CLI_SP_TraerDatosxCliente(RTrim(txtCliente.Text))
        txtNombreCliente.Text = NetVariables.Glb_NombreCliente '***** desplegamos el cliente
        ' Pads the id to at least six digits, for example "42" becomes "000042"; the extra
        ' "CLIENTE" argument is not used by the format string.
        txtCliente.Text = String.Format("{0:000000}", CInt(txtCliente.Text), "CLIENTE")
    End Sub

    'Abre el formulario para buscar y seleccionar un cliente
    Private Sub BtnBuscarCliente_Click(sender As Object, e As EventArgs) Handles BtnBuscarCliente.Click
        ' The id and name are read from NetVariables after the dialog closes, so those globals
        ' carry the chosen customer back; errors along the way are skipped instead of raised.
        On Error Resume Next
        frmSelCliente.ShowDialog()

        '********** traemos variables publicas
        txtCliente.Text = NetVariables.Glb_IdCliente
        txtNombreCliente.Text = NetVariables.Glb_NombreCliente

        cmdRefrescar.Focus()
    End Sub
#End Region

    Private Sub Grid_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles Grid.SortCompare
        ' Row comparison during column sorts is delegated to Conexiones.OrdenaGrid.
        Call Conexiones.OrdenaGrid(sender, e)
    End Sub

#Region "SELECCIONA EN LAS LISTAS DE SEGMENTOS Y CANALES"
    ''' <summary>
    ''' Segments and channels take part in no cascade, so these handlers have no aminlb guard.
    ''' </summary>
    Private Sub ChkSegmentos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSegmentos.CheckedChanged
        If ChkSegmentos.Checked Then
            Call VOficina.seleccionarTodo(Me.lbSegmentos)
        Else
            Me.lbSegmentos.ClearSelected()
        End If
    End Sub
    Private Sub ChkCanales_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCanales.CheckedChanged
        If ChkCanales.Checked Then
            Call VOficina.seleccionarTodo(Me.lbCanales)
        Else
            Me.lbCanales.ClearSelected()
        End If
    End Sub

#End Region

#Region "SELECCIONA EN LAS LISTAS DE ZONAS Y SUCURSALES"
    Private Sub ChkZonas_CheckedChanged(sender As Object, e As EventArgs) Handles ChkZonas.CheckedChanged
        If (aminlb) Then Exit Sub

        If ChkZonas.Checked Then
            Call VOficina.seleccionarTodo(lbZonas)
        Else
            lbZonas.ClearSelected()
        End If

        ChkSucursales.Checked = False
    End Sub
    Private Sub ChkSucursales_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSucursales.CheckedChanged
        If (aminlb) Then Exit Sub

        If ChkSucursales.Checked Then
            Call VOficina.seleccionarTodo(lbSucursales)
        Else
            lbSucursales.ClearSelected()
        End If
    End Sub
#End Region
#Region "DAN EL VALOR DE SELECCION DE LOS COMBOS"

    Private Sub lbSegmentos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbSegmentos.SelectedIndexChanged
        ' The box is changed only when the selection is empty or complete, so the check box
        ' handler's clear or select-all matches the list and changes nothing further.
        If (Me.lbSegmentos.SelectedItems.Count = 0) Then
            Me.ChkSegmentos.Checked = False
        End If

        If (Me.lbSegmentos.Items.Count = Me.lbSegmentos.SelectedItems.Count) Then
            Me.ChkSegmentos.Checked = True
        End If

        Me.dtVtsSegmentos.Rows.Clear()
        Call ValoresSelecciones(Me.dtVtsSegmentos, Me.lbSegmentos, 0)
    End Sub
    Private Sub lbCanales_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbCanales.SelectedIndexChanged
        If (Me.lbCanales.SelectedItems.Count = 0) Then
            Me.ChkCanales.Checked = False
        End If

        If (Me.lbCanales.Items.Count = Me.lbCanales.SelectedItems.Count) Then
            Me.ChkCanales.Checked = True
        End If

        '*****RELLENA LOS DATA TABLES
        Me.dtVtsCanales.Rows.Clear()
        Call ValoresSelecciones(Me.dtVtsCanales, Me.lbCanales, 0)
    End Sub
    ''' <summary>
    ''' Same pattern as regions one level down: the flag keeps ChkZonas_CheckedChanged from acting,
    ''' the zone table is rebuilt from two-character values, and the branch list is refilled from
    ''' it.
    ''' </summary>
    Private Sub lbZonas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbZonas.SelectedIndexChanged
        aminlb = True

        ChkZonas.Checked = False

        If (lbZonas.SelectedItems.Count = 0) Then
            ChkZonas.Checked = False
        End If

        If (lbZonas.Items.Count = lbZonas.SelectedItems.Count) Then
            ChkZonas.Checked = True
        End If

        '*********RELLENA EL DT de ZONAS CON LAS ZONAS SELECCIONADAS
        dtVtsZonas.Rows.Clear()
        dtVtsSucursales.Rows.Clear()
        Call ValoresSelecciones(dtVtsZonas, lbZonas, 0, 2)

        '*********LLENA LISTA DE SUCURSALES
        Call Conexiones.RellenarListaSucursales(lbSucursales, dtVtsZonas)

        aminlb = False

        '****desactivamos zonas
        ChkSucursales.Checked = False
    End Sub
    ''' <summary>
    ''' The branch table filled here is the one RellenaGrid checks before querying; branch values
    ''' are stored whole, with no length limit.
    ''' </summary>
    Private Sub lbSucursales_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbSucursales.SelectedIndexChanged
        aminlb = True

        ChkSucursales.Checked = False

        If (lbSucursales.SelectedItems.Count = 0) Then
            ChkSucursales.Checked = False
        End If

        If (lbSucursales.Items.Count = lbSucursales.SelectedItems.Count) Then
            ChkSucursales.Checked = True
        End If

        '*********RELLENA EL DTVTSSUCURSALES CON LAS SUCURSALES SELECCIONADAS
        dtVtsSucursales.Rows.Clear()
        Call ValoresSelecciones(dtVtsSucursales, lbSucursales, 0)

        aminlb = False
    End Sub
    ''' <summary>
    ''' Top of the cascade: clears every level below, then refills regions from the chosen
    ''' companies. Zones and branches are refilled with the company table as an extra filter, and
    ''' each level's current selection is captured in turn.
    ''' </summary>
    Private Sub lbEmpresa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbEmpresa.SelectedIndexChanged
        aminlb = True

        chkEmpresas.Checked = False

        If (lbEmpresa.SelectedItems.Count = 0) Then
            chkEmpresas.Checked = False
        End If

        If (lbEmpresa.Items.Count = lbEmpresa.SelectedItems.Count) Then
            chkEmpresas.Checked = True
        End If

        '*********RELLENA EL DTVTSEMPRESAS CON LAS EMPRESAS SELECCIONADAS
        dtVtsEmpresas.Rows.Clear()
        dtVtsRegiones.Rows.Clear()
        dtVtsZonas.Rows.Clear()
        dtVtsSucursales.Rows.Clear()
        Call ValoresSelecciones(dtVtsEmpresas, lbEmpresa, 0)

        '*********RELLENA EL DTVTSREGIONES CON LAS REGIONES SELECCIONADAS
        Call Conexiones.RellenarListaRegiones(lbRegion, dtVtsEmpresas)
        Call ValoresSelecciones(dtVtsRegiones, lbRegion, 0, 2)

        '*********LLENA LISTA DE ZONAS
        Call Conexiones.RellenarListaZonas(lbZonas, dtVtsRegiones, dtVtsEmpresas)
        Call ValoresSelecciones(dtVtsZonas, lbZonas, 0, 2)

        '*******LLENA LISTA DE SUCURSALES
        Call Conexiones.RellenarListaSucursales(lbSucursales, dtVtsZonas, dtVtsEmpresas)

        aminlb = False

        '*****desactivamos zonas
        ChkRegiones.Checked = False
        ChkZonas.Checked = False
        ChkSucursales.Checked = False
    End Sub
#End Region

    'MUESTRA TODAS LAS EMPRESAS
    Private Sub chkEmpresas_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmpresas.CheckedChanged
        ' Selecting or clearing lbEmpresa raises lbEmpresa_SelectedIndexChanged, which rebuilds
        ' the whole cascade below companies.
        If (aminlb) Then Exit Sub

        If chkEmpresas.Checked Then
            Call VOficina.seleccionarTodo(lbEmpresa)
        Else
            lbEmpresa.ClearSelected()
        End If

        ChkRegiones.Checked = False
        ChkZonas.Checked = False
        ChkSucursales.Checked = False
    End Sub
#Region "SUBRUTINAS Y FUNCIONES"
    Private Sub CmdRefrescar_Click(sender As Object, e As EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub

    ''' <summary>
    ''' Runs the back-order query with the current filters, loads each reader row into the grid,
    ''' then appends a yellow total row. Grid.Rows.Add fills cells by position, so the order of
    ''' reader fields here must match the order of the grid's columns.
    ''' </summary>
    Private Sub RellenaGrid()
        Dim bTodosClientes = False

        Dim sCodCliente As String = ""
        Dim sMoneda As String = ""

        Dim CosTotales As Decimal = 0
        Dim miRow As DataRow
        Dim Readerl As SqlDataReader

        Dim codigoqr As String = ""

        '********** Salimos si no se han dado todos los datos
        If Me.dtVtsSucursales.Rows.Count <= 0 Then
            MsgBox("Debes especificar al menos una Sucursal", MsgBoxStyle.Information, "Atencion!!")
            Exit Sub
        End If

        '*******SE TIENE QUE ESPECIFICAR UN CLIENTE O TODOS
        If Len(Trim(txtCliente.Text)) = 0 Then
            sCodCliente = ""
        Else
            sCodCliente = txtCliente.Text
        End If

        ' SelectedValue holds the code of the chosen currency, for example "MXN", which is the
        ' value set at load.
        sMoneda = UCase(Trim(Me.CboMoneda.SelectedValue))

        ' The button is enabled again only after the total row is written and the modal is
        ' cancelled.
        cmdRefrescar.Enabled = False '***impde que se de doble click

        miBackWorker.IniciarModal(2)

        Readerl = Conexiones.Prov_SPR_Listar_PedidosVta_BackOrderVtas(Me.dtVtsEmpresas, Me.dtVtsSegmentos, Me.dtVtsCanales _
            , Me.dtVtsSucursales, sCodCliente, IIf(UCase(Trim(CboEstatusConsulta.Text)) = "TODOS", "", CboEstatusConsulta.Text), sMoneda, Conexiones.Pub_FechayHora_Str(DpFechaIni.Value, 1), Conexiones.Pub_FechayHora_Str(DpFechaFin.Value, 2))

        Dim iCta As Integer = 0

        Grid.Rows.Clear()
        Grid.Rows.Clear()
        If Readerl.HasRows Then
            Do While Readerl.Read
                Grid.Rows.Add(Trim(Readerl("Id_Empresa")), Trim(Readerl("Movimiento")), Trim(Readerl("Origen")), Trim(Readerl("Sucursal")), Format(Readerl("Fecha"), "dd/MM/yyyy"), Readerl("Tipo") _
                , Readerl("PromesaDias"), Readerl("Articulo"), Readerl("Descripcion"), Readerl("Unidad_Vta"), Readerl("Cantidad") _
                , Readerl("Litros"), Readerl("Factura"), Readerl("Id_Vendedor"), Readerl("Vendedor"), Readerl("Id_Cliente"), Readerl("Cliente"), Readerl("Division"), Readerl("Depto"), Readerl("Familia"), Readerl("Comentarios"))

                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipo").Style.BackColor = Color.Moccasin
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipo").Style.ForeColor = Color.Black

                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipo").Style.BackColor = Color.LightGreen
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipo").Style.ForeColor = Color.Black
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColCantidad").Style.ForeColor = Color.Maroon

                iCta = iCta + 1
                ' Adds up Cantidad across the loaded rows for the total row; iCta counts the same
                ' rows, so the total row is not included in the count.
                CosTotales += Readerl("Cantidad")
            Loop
        End If
        Readerl.Close()

        ' The total row is added even when nothing was found. For example, quantities 10, 5.5 and
        ' 2 show "17.50", and an empty result shows "0.00".
        Grid.Rows.Add()
        Grid.Rows.Item(Grid.Rows.Count - 1).Cells("ColCantidad").Value = FormatNumber(CosTotales, 2)
        Grid.Rows.Item(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Yellow

        ' The record count is shown in the window title, after the product name.
        Me.Text = My.Application.Info.ProductName & " (" & iCta & ") Registros Encontrados "

        miBackWorker.CancelarModal()
        cmdRefrescar.Enabled = True
    End Sub

    '@NAME: BtnExporta_a_Excel_Click
    '@DESC: Exporta a excel
    Private Sub BtnExporta_a_Excel_Click(sender As Object, e As EventArgs) Handles BtnExporta_a_Excel.Click

        ' The export takes whatever the grid currently shows, including the yellow total row.
        If (MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", vbQuestion + vbYesNo, "Exportar a Excel") = vbYes) Then

            Cursor = Cursors.WaitCursor

            Conexiones.Exporta_a_Excel(Grid)

            Cursor = Cursors.Default

        End If

    End Sub

    Private Sub CmdSalir_Click(sender As System.Object, e As System.EventArgs) Handles CmdSalir.Click
        Reset()

        Close()
    End Sub


#End Region

#Region "GRID COMENTARIOS BACK ORDER COMENTARIOS"
    ''' <summary>
    ''' Double-clicking the total row sends empty strings, because its order and article cells have
    ''' no value.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub ' Evita dobles clics en encabezados

        Dim filaActual As DataGridViewRow = Grid.Rows(e.RowIndex)

        ' Obtener pedido y artículo
        Dim pedido As String = If(filaActual.Cells("ColMovimiento").Value IsNot Nothing, filaActual.Cells("ColMovimiento").Value.ToString(), "")
        ' The article is read from the column named "CoArticulo", and an empty cell becomes an
        ' empty string.
        Dim articulo As String = If(filaActual.Cells("CoArticulo").Value IsNot Nothing, filaActual.Cells("CoArticulo").Value.ToString(), "")

        Dim modalBackOrder As New FrmModalComentBack
        modalBackOrder.Pedido = pedido  ' Asignar valores
        modalBackOrder.Articulo = articulo

        ' Mostrar el formulario modal
        modalBackOrder.ShowDialog()
        ' The grid is reloaded with the current filters once the dialog closes, so changes to
        ' comments appear. If no branch is selected, the reload stops at the branch message.
        RellenaGrid()
    End Sub
#End Region
End Class
