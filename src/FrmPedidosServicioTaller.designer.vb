Partial Class FrmPedidosServicioTaller
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.gboxEncabezado = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FrameOpciones = New System.Windows.Forms.GroupBox()
        Me.TabPedidos = New System.Windows.Forms.TabPage()
        Me.TabArticulos = New System.Windows.Forms.TabPage()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.CboEmpresa = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.CboTallerFiltro = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.CboMarcaFiltro = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.CboTipoFiltro = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.CboModeloFiltro = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtId_ClienteFiltro = New System.Windows.Forms.TextBox()
        Me.cmdBuscaClienteFiltro = New System.Windows.Forms.Button()
        Me.txtClienteFiltro = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TxtSerieFiltro = New System.Windows.Forms.TextBox()
        Me.CboFiltrar = New System.Windows.Forms.ComboBox()
        Me.txtFiltrar = New System.Windows.Forms.TextBox()
        Me.chk_EsPropiaFiltro = New System.Windows.Forms.CheckBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbSucursalAlmacen = New System.Windows.Forms.ComboBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.CmbSucursalTaller = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtServicioTaller = New System.Windows.Forms.TextBox()
        Me.TxtEstatus = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtIdCliente1 = New System.Windows.Forms.TextBox()
        Me.TxtCliente1 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtId_Maquinaria1 = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtSerie1 = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.TxtTipoMaquinaria1 = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.TxtMarca1 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TxtModelo1 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtArtPed = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtCantPed = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtTotalPrecioVta = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ChkFC = New System.Windows.Forms.CheckBox()
        Me.ChkFP = New System.Windows.Forms.CheckBox()
        Me.ChkSF = New System.Windows.Forms.CheckBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CmdConsultar = New System.Windows.Forms.Button()
        Me.CmdActualizar = New System.Windows.Forms.Button()
        Me.CmdDesActualizar = New System.Windows.Forms.Button()
        Me.CmdReporte = New System.Windows.Forms.Button()
        Me.CmdRefrescar = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.ColServicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPedido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColActualizar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Empresa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Almacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Autorizacion = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CodDWH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Estatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumArti = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalCosto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTotalPrecioVenta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Concepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMecanico = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSolicita = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColUsuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ren = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Factura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCotizacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColArticulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCosto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPrecioVta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRecibida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPendiente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDevuelta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImporteCosto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImportePrecioVenta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColIva1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImpuestoCosto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImpuestoPrecioVenta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSubtotalCosto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSubtotalPrecioVenta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridPedidos = New System.Windows.Forms.DataGridView()
        Me.GridArti = New System.Windows.Forms.DataGridView()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.SSTab.SuspendLayout()
        Me.TabPedidos.SuspendLayout()
        Me.TabArticulos.SuspendLayout()
        Me.FrameConsultas.SuspendLayout()
        Me.gboxEncabezado.SuspendLayout()
        Me.FrameOpciones.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.GridPedidos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(10, 23)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(48, 13)
        Me.Label48.TabIndex = 0
        Me.Label48.Text = "Empresa:"
        '
        'CboEmpresa
        '
        Me.CboEmpresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEmpresa.FormattingEnabled = True
        Me.CboEmpresa.Location = New System.Drawing.Point(70, 20)
        Me.CboEmpresa.Name = "CboEmpresa"
        Me.CboEmpresa.Size = New System.Drawing.Size(100, 21)
        Me.CboEmpresa.TabIndex = 1
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(185, 23)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(42, 13)
        Me.Label49.TabIndex = 2
        Me.Label49.Text = "Taller:"
        '
        'CboTallerFiltro
        '
        Me.CboTallerFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTallerFiltro.FormattingEnabled = True
        Me.CboTallerFiltro.Location = New System.Drawing.Point(235, 20)
        Me.CboTallerFiltro.Name = "CboTallerFiltro"
        Me.CboTallerFiltro.Size = New System.Drawing.Size(90, 21)
        Me.CboTallerFiltro.TabIndex = 3
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(340, 23)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(48, 13)
        Me.Label52.TabIndex = 4
        Me.Label52.Text = "Estatus:"
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.FormattingEnabled = True
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "ACTUALIZAD", "CANCELADO"})
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(395, 20)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(110, 21)
        Me.CboEstatusConsulta.TabIndex = 5
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(520, 23)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(36, 13)
        Me.Label55.TabIndex = 6
        Me.Label55.Text = "Marca:"
        '
        'CboMarcaFiltro
        '
        Me.CboMarcaFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMarcaFiltro.FormattingEnabled = True
        Me.CboMarcaFiltro.Location = New System.Drawing.Point(570, 20)
        Me.CboMarcaFiltro.Name = "CboMarcaFiltro"
        Me.CboMarcaFiltro.Size = New System.Drawing.Size(120, 21)
        Me.CboMarcaFiltro.TabIndex = 7
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(705, 23)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(30, 13)
        Me.Label54.TabIndex = 8
        Me.Label54.Text = "Tipo:"
        '
        'CboTipoFiltro
        '
        Me.CboTipoFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTipoFiltro.FormattingEnabled = True
        Me.CboTipoFiltro.Location = New System.Drawing.Point(745, 20)
        Me.CboTipoFiltro.Name = "CboTipoFiltro"
        Me.CboTipoFiltro.Size = New System.Drawing.Size(120, 21)
        Me.CboTipoFiltro.TabIndex = 9
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(10, 53)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(42, 13)
        Me.Label53.TabIndex = 10
        Me.Label53.Text = "Modelo:"
        '
        'CboModeloFiltro
        '
        Me.CboModeloFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboModeloFiltro.FormattingEnabled = True
        Me.CboModeloFiltro.Location = New System.Drawing.Point(70, 50)
        Me.CboModeloFiltro.Name = "CboModeloFiltro"
        Me.CboModeloFiltro.Size = New System.Drawing.Size(120, 21)
        Me.CboModeloFiltro.TabIndex = 11
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(205, 53)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(48, 13)
        Me.Label51.TabIndex = 12
        Me.Label51.Text = "Cliente:"
        '
        'txtId_ClienteFiltro
        '
        Me.txtId_ClienteFiltro.Location = New System.Drawing.Point(260, 50)
        Me.txtId_ClienteFiltro.Name = "txtId_ClienteFiltro"
        Me.txtId_ClienteFiltro.Size = New System.Drawing.Size(70, 20)
        Me.txtId_ClienteFiltro.TabIndex = 13
        '
        'cmdBuscaClienteFiltro
        '
        Me.cmdBuscaClienteFiltro.Location = New System.Drawing.Point(335, 49)
        Me.cmdBuscaClienteFiltro.Name = "cmdBuscaClienteFiltro"
        Me.cmdBuscaClienteFiltro.Size = New System.Drawing.Size(30, 22)
        Me.cmdBuscaClienteFiltro.TabIndex = 14
        Me.cmdBuscaClienteFiltro.Text = "..."
        Me.cmdBuscaClienteFiltro.UseVisualStyleBackColor = True
        '
        'txtClienteFiltro
        '
        Me.txtClienteFiltro.Location = New System.Drawing.Point(370, 50)
        Me.txtClienteFiltro.Name = "txtClienteFiltro"
        Me.txtClienteFiltro.ReadOnly = True
        Me.txtClienteFiltro.Size = New System.Drawing.Size(250, 20)
        Me.txtClienteFiltro.TabIndex = 15
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(635, 53)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(36, 13)
        Me.Label50.TabIndex = 16
        Me.Label50.Text = "Serie:"
        '
        'TxtSerieFiltro
        '
        Me.TxtSerieFiltro.Location = New System.Drawing.Point(680, 50)
        Me.TxtSerieFiltro.Name = "TxtSerieFiltro"
        Me.TxtSerieFiltro.Size = New System.Drawing.Size(120, 20)
        Me.TxtSerieFiltro.TabIndex = 17
        '
        'CboFiltrar
        '
        Me.CboFiltrar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFiltrar.FormattingEnabled = True
        Me.CboFiltrar.Items.AddRange(New Object() {"PEDIDO", "SERVICIOTALLER"})
        Me.CboFiltrar.Location = New System.Drawing.Point(10, 80)
        Me.CboFiltrar.Name = "CboFiltrar"
        Me.CboFiltrar.Size = New System.Drawing.Size(120, 21)
        Me.CboFiltrar.TabIndex = 18
        '
        'txtFiltrar
        '
        Me.txtFiltrar.Location = New System.Drawing.Point(135, 80)
        Me.txtFiltrar.Name = "txtFiltrar"
        Me.txtFiltrar.Size = New System.Drawing.Size(150, 20)
        Me.txtFiltrar.TabIndex = 19
        '
        'chk_EsPropiaFiltro
        '
        Me.chk_EsPropiaFiltro.AutoSize = True
        Me.chk_EsPropiaFiltro.Location = New System.Drawing.Point(815, 52)
        Me.chk_EsPropiaFiltro.Name = "chk_EsPropiaFiltro"
        Me.chk_EsPropiaFiltro.Size = New System.Drawing.Size(83, 17)
        Me.chk_EsPropiaFiltro.TabIndex = 20
        Me.chk_EsPropiaFiltro.Text = "Es Propia"
        Me.chk_EsPropiaFiltro.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(300, 82)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(660, 15)
        Me.ProgressBar1.TabIndex = 21
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Empresa:"
        '
        'CmbEmpresa
        '
        Me.CmbEmpresa.FormattingEnabled = True
        Me.CmbEmpresa.Location = New System.Drawing.Point(80, 20)
        Me.CmbEmpresa.Name = "CmbEmpresa"
        Me.CmbEmpresa.Size = New System.Drawing.Size(100, 21)
        Me.CmbEmpresa.TabIndex = 23
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(195, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Almacen:"
        '
        'CmbSucursalAlmacen
        '
        Me.CmbSucursalAlmacen.FormattingEnabled = True
        Me.CmbSucursalAlmacen.Location = New System.Drawing.Point(255, 20)
        Me.CmbSucursalAlmacen.Name = "CmbSucursalAlmacen"
        Me.CmbSucursalAlmacen.Size = New System.Drawing.Size(90, 21)
        Me.CmbSucursalAlmacen.TabIndex = 25
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(360, 23)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(42, 13)
        Me.Label57.TabIndex = 26
        Me.Label57.Text = "Taller:"
        '
        'CmbSucursalTaller
        '
        Me.CmbSucursalTaller.FormattingEnabled = True
        Me.CmbSucursalTaller.Location = New System.Drawing.Point(410, 20)
        Me.CmbSucursalTaller.Name = "CmbSucursalTaller"
        Me.CmbSucursalTaller.Size = New System.Drawing.Size(90, 21)
        Me.CmbSucursalTaller.TabIndex = 27
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(515, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Servicio:"
        '
        'TxtServicioTaller
        '
        Me.TxtServicioTaller.Location = New System.Drawing.Point(575, 20)
        Me.TxtServicioTaller.Name = "TxtServicioTaller"
        Me.TxtServicioTaller.Size = New System.Drawing.Size(100, 20)
        Me.TxtServicioTaller.TabIndex = 29
        '
        'TxtEstatus
        '
        Me.TxtEstatus.Location = New System.Drawing.Point(690, 20)
        Me.TxtEstatus.Name = "TxtEstatus"
        Me.TxtEstatus.ReadOnly = True
        Me.TxtEstatus.Size = New System.Drawing.Size(100, 20)
        Me.TxtEstatus.TabIndex = 30
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Cliente:"
        '
        'TxtIdCliente1
        '
        Me.TxtIdCliente1.Location = New System.Drawing.Point(80, 50)
        Me.TxtIdCliente1.Name = "TxtIdCliente1"
        Me.TxtIdCliente1.Size = New System.Drawing.Size(70, 20)
        Me.TxtIdCliente1.TabIndex = 32
        '
        'TxtCliente1
        '
        Me.TxtCliente1.Location = New System.Drawing.Point(155, 50)
        Me.TxtCliente1.Name = "TxtCliente1"
        Me.TxtCliente1.Size = New System.Drawing.Size(300, 20)
        Me.TxtCliente1.TabIndex = 33
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(470, 53)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(66, 13)
        Me.Label46.TabIndex = 34
        Me.Label46.Text = "Maquinaria:"
        '
        'TxtId_Maquinaria1
        '
        Me.TxtId_Maquinaria1.Location = New System.Drawing.Point(545, 50)
        Me.TxtId_Maquinaria1.Name = "TxtId_Maquinaria1"
        Me.TxtId_Maquinaria1.Size = New System.Drawing.Size(70, 20)
        Me.TxtId_Maquinaria1.TabIndex = 35
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(630, 53)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(36, 13)
        Me.Label44.TabIndex = 36
        Me.Label44.Text = "Serie:"
        '
        'TxtSerie1
        '
        Me.TxtSerie1.Location = New System.Drawing.Point(675, 50)
        Me.TxtSerie1.Name = "TxtSerie1"
        Me.TxtSerie1.Size = New System.Drawing.Size(120, 20)
        Me.TxtSerie1.TabIndex = 37
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(10, 83)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(30, 13)
        Me.Label58.TabIndex = 38
        Me.Label58.Text = "Tipo:"
        '
        'TxtTipoMaquinaria1
        '
        Me.TxtTipoMaquinaria1.Location = New System.Drawing.Point(80, 80)
        Me.TxtTipoMaquinaria1.Name = "TxtTipoMaquinaria1"
        Me.TxtTipoMaquinaria1.Size = New System.Drawing.Size(150, 20)
        Me.TxtTipoMaquinaria1.TabIndex = 39
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(245, 83)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(36, 13)
        Me.Label60.TabIndex = 40
        Me.Label60.Text = "Marca:"
        '
        'TxtMarca1
        '
        Me.TxtMarca1.Location = New System.Drawing.Point(295, 80)
        Me.TxtMarca1.Name = "TxtMarca1"
        Me.TxtMarca1.Size = New System.Drawing.Size(120, 20)
        Me.TxtMarca1.TabIndex = 41
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(430, 83)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(42, 13)
        Me.Label43.TabIndex = 42
        Me.Label43.Text = "Modelo:"
        '
        'TxtModelo1
        '
        Me.TxtModelo1.Location = New System.Drawing.Point(485, 80)
        Me.TxtModelo1.Name = "TxtModelo1"
        Me.TxtModelo1.Size = New System.Drawing.Size(120, 20)
        Me.TxtModelo1.TabIndex = 43
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 113)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 13)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "Articulos:"
        '
        'TxtArtPed
        '
        Me.TxtArtPed.Location = New System.Drawing.Point(80, 110)
        Me.TxtArtPed.Name = "TxtArtPed"
        Me.TxtArtPed.ReadOnly = True
        Me.TxtArtPed.Size = New System.Drawing.Size(90, 20)
        Me.TxtArtPed.TabIndex = 45
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(185, 113)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(54, 13)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = "Cantidad:"
        '
        'TxtCantPed
        '
        Me.TxtCantPed.Location = New System.Drawing.Point(245, 110)
        Me.TxtCantPed.Name = "TxtCantPed"
        Me.TxtCantPed.ReadOnly = True
        Me.TxtCantPed.Size = New System.Drawing.Size(90, 20)
        Me.TxtCantPed.TabIndex = 47
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(350, 113)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(72, 13)
        Me.Label28.TabIndex = 48
        Me.Label28.Text = "Total Costo:"
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(430, 110)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtTotal.TabIndex = 49
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(545, 113)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(102, 13)
        Me.Label29.TabIndex = 50
        Me.Label29.Text = "Total Precio Vta:"
        '
        'txtTotalPrecioVta
        '
        Me.txtTotalPrecioVta.Location = New System.Drawing.Point(650, 110)
        Me.txtTotalPrecioVta.Name = "txtTotalPrecioVta"
        Me.txtTotalPrecioVta.ReadOnly = True
        Me.txtTotalPrecioVta.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalPrecioVta.TabIndex = 51
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 52
        Me.Label13.Text = "Facturacion:"
        '
        'ChkFC
        '
        Me.ChkFC.AutoCheck = False
        Me.ChkFC.AutoSize = True
        Me.ChkFC.BackColor = System.Drawing.Color.ForestGreen
        Me.ChkFC.Location = New System.Drawing.Point(90, 20)
        Me.ChkFC.Name = "ChkFC"
        Me.ChkFC.Size = New System.Drawing.Size(76, 17)
        Me.ChkFC.TabIndex = 53
        Me.ChkFC.Text = "Completa"
        Me.ChkFC.UseVisualStyleBackColor = False
        '
        'ChkFP
        '
        Me.ChkFP.AutoCheck = False
        Me.ChkFP.AutoSize = True
        Me.ChkFP.BackColor = System.Drawing.Color.Orange
        Me.ChkFP.Location = New System.Drawing.Point(190, 20)
        Me.ChkFP.Name = "ChkFP"
        Me.ChkFP.Size = New System.Drawing.Size(69, 17)
        Me.ChkFP.TabIndex = 54
        Me.ChkFP.Text = "Parcial"
        Me.ChkFP.UseVisualStyleBackColor = False
        '
        'ChkSF
        '
        Me.ChkSF.AutoCheck = False
        Me.ChkSF.AutoSize = True
        Me.ChkSF.BackColor = System.Drawing.Color.LightYellow
        Me.ChkSF.Location = New System.Drawing.Point(290, 20)
        Me.ChkSF.Name = "ChkSF"
        Me.ChkSF.Size = New System.Drawing.Size(104, 17)
        Me.ChkSF.TabIndex = 55
        Me.ChkSF.Text = "Sin Facturar"
        Me.ChkSF.UseVisualStyleBackColor = False
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(10, 53)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(30, 13)
        Me.Label61.TabIndex = 56
        Me.Label61.Text = "Tipo:"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoCheck = False
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.DarkSlateGray
        Me.CheckBox1.ForeColor = System.Drawing.Color.White
        Me.CheckBox1.Location = New System.Drawing.Point(90, 50)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(76, 17)
        Me.CheckBox1.TabIndex = 57
        Me.CheckBox1.Text = "Garantia"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoCheck = False
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Yellow
        Me.CheckBox2.Location = New System.Drawing.Point(190, 50)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(55, 17)
        Me.CheckBox2.TabIndex = 58
        Me.CheckBox2.Text = "Acond"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoCheck = False
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.BackColor = System.Drawing.Color.SaddleBrown
        Me.CheckBox3.ForeColor = System.Drawing.Color.White
        Me.CheckBox3.Location = New System.Drawing.Point(290, 50)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(62, 17)
        Me.CheckBox3.TabIndex = 59
        Me.CheckBox3.Text = "Taller"
        Me.CheckBox3.UseVisualStyleBackColor = False
        '
        'CmdConsultar
        '
        Me.CmdConsultar.Location = New System.Drawing.Point(10, 20)
        Me.CmdConsultar.Name = "CmdConsultar"
        Me.CmdConsultar.Size = New System.Drawing.Size(64, 45)
        Me.CmdConsultar.TabIndex = 60
        Me.CmdConsultar.Text = "&Consultar"
        Me.CmdConsultar.UseVisualStyleBackColor = True
        '
        'CmdActualizar
        '
        Me.CmdActualizar.Location = New System.Drawing.Point(78, 20)
        Me.CmdActualizar.Name = "CmdActualizar"
        Me.CmdActualizar.Size = New System.Drawing.Size(64, 45)
        Me.CmdActualizar.TabIndex = 61
        Me.CmdActualizar.Text = "&Actualizar"
        Me.CmdActualizar.UseVisualStyleBackColor = True
        '
        'CmdDesActualizar
        '
        Me.CmdDesActualizar.Location = New System.Drawing.Point(146, 20)
        Me.CmdDesActualizar.Name = "CmdDesActualizar"
        Me.CmdDesActualizar.Size = New System.Drawing.Size(64, 45)
        Me.CmdDesActualizar.TabIndex = 62
        Me.CmdDesActualizar.Text = "&DesActualizar"
        Me.CmdDesActualizar.UseVisualStyleBackColor = True
        '
        'CmdReporte
        '
        Me.CmdReporte.Location = New System.Drawing.Point(214, 20)
        Me.CmdReporte.Name = "CmdReporte"
        Me.CmdReporte.Size = New System.Drawing.Size(64, 45)
        Me.CmdReporte.TabIndex = 63
        Me.CmdReporte.Text = "Re&porte"
        Me.CmdReporte.UseVisualStyleBackColor = True
        '
        'CmdRefrescar
        '
        Me.CmdRefrescar.Location = New System.Drawing.Point(282, 20)
        Me.CmdRefrescar.Name = "CmdRefrescar"
        Me.CmdRefrescar.Size = New System.Drawing.Size(64, 45)
        Me.CmdRefrescar.TabIndex = 64
        Me.CmdRefrescar.Text = "&Refrescar"
        Me.CmdRefrescar.UseVisualStyleBackColor = True
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(350, 20)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(64, 45)
        Me.CmdAceptar.TabIndex = 65
        Me.CmdAceptar.Text = "Ac&eptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancela
        '
        Me.CmdCancela.Location = New System.Drawing.Point(418, 20)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(64, 45)
        Me.CmdCancela.TabIndex = 66
        Me.CmdCancela.Text = "Ca&ncelar"
        Me.CmdCancela.UseVisualStyleBackColor = True
        '
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(486, 20)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(64, 45)
        Me.CmdSalir.TabIndex = 67
        Me.CmdSalir.Text = "&Salir"
        Me.CmdSalir.UseVisualStyleBackColor = True
        '
        'ColServicio
        '
        Me.ColServicio.HeaderText = "Servicio"
        Me.ColServicio.Name = "ColServicio"
        '
        'ColPedido
        '
        Me.ColPedido.HeaderText = "Pedido"
        Me.ColPedido.Name = "ColPedido"
        '
        'ColActualizar
        '
        Me.ColActualizar.HeaderText = "Act"
        Me.ColActualizar.Name = "ColActualizar"
        '
        'Empresa
        '
        Me.Empresa.HeaderText = "Empresa"
        Me.Empresa.Name = "Empresa"
        '
        'Almacen
        '
        Me.Almacen.HeaderText = "Almacen"
        Me.Almacen.Name = "Almacen"
        '
        'Fecha
        '
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.Name = "Fecha"
        '
        'ColTipo
        '
        Me.ColTipo.HeaderText = "Tipo"
        Me.ColTipo.Name = "ColTipo"
        '
        'Autorizacion
        '
        Me.Autorizacion.HeaderText = "Confirmo"
        Me.Autorizacion.Name = "Autorizacion"
        '
        'CodDWH
        '
        Me.CodDWH.HeaderText = "Autorizacion"
        Me.CodDWH.Name = "CodDWH"
        '
        'Estatus
        '
        Me.Estatus.HeaderText = "Estatus"
        Me.Estatus.Name = "Estatus"
        '
        'NumArti
        '
        Me.NumArti.HeaderText = "Articulos"
        Me.NumArti.Name = "NumArti"
        '
        'Cantidad
        '
        Me.Cantidad.HeaderText = "Cantidad"
        Me.Cantidad.Name = "Cantidad"
        '
        'TotalCosto
        '
        Me.TotalCosto.HeaderText = "Total Costo"
        Me.TotalCosto.Name = "TotalCosto"
        '
        'ColTotalPrecioVenta
        '
        Me.ColTotalPrecioVenta.HeaderText = "Total Precio Vta"
        Me.ColTotalPrecioVenta.Name = "ColTotalPrecioVenta"
        '
        'Concepto
        '
        Me.Concepto.HeaderText = "Concepto"
        Me.Concepto.Name = "Concepto"
        '
        'ColMecanico
        '
        Me.ColMecanico.HeaderText = "Mecanico"
        Me.ColMecanico.Name = "ColMecanico"
        '
        'ColSolicita
        '
        Me.ColSolicita.HeaderText = "Solicita"
        Me.ColSolicita.Name = "ColSolicita"
        '
        'ColFum
        '
        Me.ColFum.HeaderText = "Fum"
        Me.ColFum.Name = "ColFum"
        '
        'ColUsuario
        '
        Me.ColUsuario.HeaderText = "Usuario"
        Me.ColUsuario.Name = "ColUsuario"
        '
        'Ren
        '
        Me.Ren.HeaderText = "Ren"
        Me.Ren.Name = "Ren"
        Me.Ren.ReadOnly = True
        '
        'Factura
        '
        Me.Factura.HeaderText = "Factura"
        Me.Factura.Name = "Factura"
        Me.Factura.ReadOnly = True
        '
        'ColCotizacion
        '
        Me.ColCotizacion.HeaderText = "Cotizacion"
        Me.ColCotizacion.Name = "ColCotizacion"
        Me.ColCotizacion.ReadOnly = True
        '
        'ColArticulo
        '
        Me.ColArticulo.HeaderText = "Articulo"
        Me.ColArticulo.Name = "ColArticulo"
        Me.ColArticulo.ReadOnly = True
        '
        'Descripcion
        '
        Me.Descripcion.HeaderText = "Descripcion"
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ReadOnly = True
        '
        'ColCantidad
        '
        Me.ColCantidad.HeaderText = "Pedida"
        Me.ColCantidad.Name = "ColCantidad"
        Me.ColCantidad.ReadOnly = True
        '
        'ColCosto
        '
        Me.ColCosto.HeaderText = "Costo"
        Me.ColCosto.Name = "ColCosto"
        Me.ColCosto.ReadOnly = True
        '
        'ColPrecioVta
        '
        Me.ColPrecioVta.HeaderText = "Precio Vta"
        Me.ColPrecioVta.Name = "ColPrecioVta"
        Me.ColPrecioVta.ReadOnly = True
        '
        'ColRecibida
        '
        Me.ColRecibida.HeaderText = "Entregada"
        Me.ColRecibida.Name = "ColRecibida"
        '
        'ColPendiente
        '
        Me.ColPendiente.HeaderText = "Pendiente"
        Me.ColPendiente.Name = "ColPendiente"
        Me.ColPendiente.ReadOnly = True
        '
        'ColDevuelta
        '
        Me.ColDevuelta.HeaderText = "Devuelta"
        Me.ColDevuelta.Name = "ColDevuelta"
        '
        'ColImporteCosto
        '
        Me.ColImporteCosto.HeaderText = "Importe Costo"
        Me.ColImporteCosto.Name = "ColImporteCosto"
        Me.ColImporteCosto.ReadOnly = True
        '
        'ColImportePrecioVenta
        '
        Me.ColImportePrecioVenta.HeaderText = "Importe P.Vta"
        Me.ColImportePrecioVenta.Name = "ColImportePrecioVenta"
        Me.ColImportePrecioVenta.ReadOnly = True
        '
        'ColIva1
        '
        Me.ColIva1.HeaderText = "Iva"
        Me.ColIva1.Name = "ColIva1"
        Me.ColIva1.ReadOnly = True
        '
        'ColImpuestoCosto
        '
        Me.ColImpuestoCosto.HeaderText = "Impuesto Costo"
        Me.ColImpuestoCosto.Name = "ColImpuestoCosto"
        Me.ColImpuestoCosto.ReadOnly = True
        '
        'ColImpuestoPrecioVenta
        '
        Me.ColImpuestoPrecioVenta.HeaderText = "Impuesto P.Vta"
        Me.ColImpuestoPrecioVenta.Name = "ColImpuestoPrecioVenta"
        Me.ColImpuestoPrecioVenta.ReadOnly = True
        '
        'ColSubtotalCosto
        '
        Me.ColSubtotalCosto.HeaderText = "Subtotal Costo"
        Me.ColSubtotalCosto.Name = "ColSubtotalCosto"
        Me.ColSubtotalCosto.ReadOnly = True
        '
        'ColSubtotalPrecioVenta
        '
        Me.ColSubtotalPrecioVenta.HeaderText = "Subtotal P.Vta"
        Me.ColSubtotalPrecioVenta.Name = "ColSubtotalPrecioVenta"
        Me.ColSubtotalPrecioVenta.ReadOnly = True
        '
        'GridPedidos
        '
        Me.GridPedidos.AllowUserToAddRows = False
        Me.GridPedidos.AllowUserToDeleteRows = False
        Me.GridPedidos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridPedidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridPedidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColServicio, Me.ColPedido, Me.ColActualizar, Me.Empresa, Me.Almacen, Me.Fecha, Me.ColTipo, Me.Autorizacion, Me.CodDWH, Me.Estatus, Me.NumArti, Me.Cantidad, Me.TotalCosto, Me.ColTotalPrecioVenta, Me.Concepto, Me.ColMecanico, Me.ColSolicita, Me.ColFum, Me.ColUsuario})
        Me.GridPedidos.Location = New System.Drawing.Point(3, 116)
        Me.GridPedidos.Name = "GridPedidos"
        Me.GridPedidos.ReadOnly = True
        Me.GridPedidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridPedidos.Size = New System.Drawing.Size(980, 350)
        Me.GridPedidos.TabIndex = 68
        '
        'GridArti
        '
        Me.GridArti.AllowUserToAddRows = False
        Me.GridArti.AllowUserToDeleteRows = False
        Me.GridArti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridArti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridArti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Ren, Me.Factura, Me.ColCotizacion, Me.ColArticulo, Me.Descripcion, Me.ColCantidad, Me.ColCosto, Me.ColPrecioVta, Me.ColRecibida, Me.ColPendiente, Me.ColDevuelta, Me.ColImporteCosto, Me.ColImportePrecioVenta, Me.ColIva1, Me.ColImpuestoCosto, Me.ColImpuestoPrecioVenta, Me.ColSubtotalCosto, Me.ColSubtotalPrecioVenta})
        Me.GridArti.Location = New System.Drawing.Point(3, 156)
        Me.GridArti.Name = "GridArti"
        Me.GridArti.Size = New System.Drawing.Size(980, 310)
        Me.GridArti.TabIndex = 69
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Controls.Add(Me.Label48)
        Me.FrameConsultas.Controls.Add(Me.CboEmpresa)
        Me.FrameConsultas.Controls.Add(Me.Label49)
        Me.FrameConsultas.Controls.Add(Me.CboTallerFiltro)
        Me.FrameConsultas.Controls.Add(Me.Label52)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label55)
        Me.FrameConsultas.Controls.Add(Me.CboMarcaFiltro)
        Me.FrameConsultas.Controls.Add(Me.Label54)
        Me.FrameConsultas.Controls.Add(Me.CboTipoFiltro)
        Me.FrameConsultas.Controls.Add(Me.Label53)
        Me.FrameConsultas.Controls.Add(Me.CboModeloFiltro)
        Me.FrameConsultas.Controls.Add(Me.Label51)
        Me.FrameConsultas.Controls.Add(Me.txtId_ClienteFiltro)
        Me.FrameConsultas.Controls.Add(Me.cmdBuscaClienteFiltro)
        Me.FrameConsultas.Controls.Add(Me.txtClienteFiltro)
        Me.FrameConsultas.Controls.Add(Me.Label50)
        Me.FrameConsultas.Controls.Add(Me.TxtSerieFiltro)
        Me.FrameConsultas.Controls.Add(Me.CboFiltrar)
        Me.FrameConsultas.Controls.Add(Me.txtFiltrar)
        Me.FrameConsultas.Controls.Add(Me.chk_EsPropiaFiltro)
        Me.FrameConsultas.Controls.Add(Me.ProgressBar1)
        Me.FrameConsultas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameConsultas.Location = New System.Drawing.Point(3, 3)
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Size = New System.Drawing.Size(980, 110)
        Me.FrameConsultas.TabIndex = 70
        Me.FrameConsultas.TabStop = False
        Me.FrameConsultas.Text = "Consultas"
        '
        'gboxEncabezado
        '
        Me.gboxEncabezado.Controls.Add(Me.Label9)
        Me.gboxEncabezado.Controls.Add(Me.CmbEmpresa)
        Me.gboxEncabezado.Controls.Add(Me.Label10)
        Me.gboxEncabezado.Controls.Add(Me.CmbSucursalAlmacen)
        Me.gboxEncabezado.Controls.Add(Me.Label57)
        Me.gboxEncabezado.Controls.Add(Me.CmbSucursalTaller)
        Me.gboxEncabezado.Controls.Add(Me.Label2)
        Me.gboxEncabezado.Controls.Add(Me.TxtServicioTaller)
        Me.gboxEncabezado.Controls.Add(Me.TxtEstatus)
        Me.gboxEncabezado.Controls.Add(Me.Label3)
        Me.gboxEncabezado.Controls.Add(Me.TxtIdCliente1)
        Me.gboxEncabezado.Controls.Add(Me.TxtCliente1)
        Me.gboxEncabezado.Controls.Add(Me.Label46)
        Me.gboxEncabezado.Controls.Add(Me.TxtId_Maquinaria1)
        Me.gboxEncabezado.Controls.Add(Me.Label44)
        Me.gboxEncabezado.Controls.Add(Me.TxtSerie1)
        Me.gboxEncabezado.Controls.Add(Me.Label58)
        Me.gboxEncabezado.Controls.Add(Me.TxtTipoMaquinaria1)
        Me.gboxEncabezado.Controls.Add(Me.Label60)
        Me.gboxEncabezado.Controls.Add(Me.TxtMarca1)
        Me.gboxEncabezado.Controls.Add(Me.Label43)
        Me.gboxEncabezado.Controls.Add(Me.TxtModelo1)
        Me.gboxEncabezado.Controls.Add(Me.Label15)
        Me.gboxEncabezado.Controls.Add(Me.TxtArtPed)
        Me.gboxEncabezado.Controls.Add(Me.Label19)
        Me.gboxEncabezado.Controls.Add(Me.TxtCantPed)
        Me.gboxEncabezado.Controls.Add(Me.Label28)
        Me.gboxEncabezado.Controls.Add(Me.txtTotal)
        Me.gboxEncabezado.Controls.Add(Me.Label29)
        Me.gboxEncabezado.Controls.Add(Me.txtTotalPrecioVta)
        Me.gboxEncabezado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gboxEncabezado.Location = New System.Drawing.Point(3, 3)
        Me.gboxEncabezado.Name = "gboxEncabezado"
        Me.gboxEncabezado.Size = New System.Drawing.Size(980, 150)
        Me.gboxEncabezado.TabIndex = 71
        Me.gboxEncabezado.TabStop = False
        Me.gboxEncabezado.Text = "Pedido"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.ChkFC)
        Me.GroupBox3.Controls.Add(Me.ChkFP)
        Me.GroupBox3.Controls.Add(Me.ChkSF)
        Me.GroupBox3.Controls.Add(Me.Label61)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Controls.Add(Me.CheckBox3)
        Me.GroupBox3.Location = New System.Drawing.Point(565, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(420, 85)
        Me.GroupBox3.TabIndex = 72
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Colores"
        '
        'FrameOpciones
        '
        Me.FrameOpciones.Controls.Add(Me.CmdConsultar)
        Me.FrameOpciones.Controls.Add(Me.CmdActualizar)
        Me.FrameOpciones.Controls.Add(Me.CmdDesActualizar)
        Me.FrameOpciones.Controls.Add(Me.CmdReporte)
        Me.FrameOpciones.Controls.Add(Me.CmdRefrescar)
        Me.FrameOpciones.Controls.Add(Me.CmdAceptar)
        Me.FrameOpciones.Controls.Add(Me.CmdCancela)
        Me.FrameOpciones.Controls.Add(Me.CmdSalir)
        Me.FrameOpciones.Controls.Add(Me.GroupBox3)
        Me.FrameOpciones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FrameOpciones.Location = New System.Drawing.Point(0, 500)
        Me.FrameOpciones.Name = "FrameOpciones"
        Me.FrameOpciones.Size = New System.Drawing.Size(1000, 100)
        Me.FrameOpciones.TabIndex = 73
        Me.FrameOpciones.TabStop = False
        '
        'TabPedidos
        '
        Me.TabPedidos.Controls.Add(Me.GridPedidos)
        Me.TabPedidos.Controls.Add(Me.FrameConsultas)
        Me.TabPedidos.Location = New System.Drawing.Point(4, 22)
        Me.TabPedidos.Name = "TabPedidos"
        Me.TabPedidos.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPedidos.Size = New System.Drawing.Size(992, 474)
        Me.TabPedidos.TabIndex = 74
        Me.TabPedidos.Text = "Pedidos de Servicio"
        Me.TabPedidos.UseVisualStyleBackColor = True
        '
        'TabArticulos
        '
        Me.TabArticulos.Controls.Add(Me.GridArti)
        Me.TabArticulos.Controls.Add(Me.gboxEncabezado)
        Me.TabArticulos.Location = New System.Drawing.Point(4, 22)
        Me.TabArticulos.Name = "TabArticulos"
        Me.TabArticulos.Padding = New System.Windows.Forms.Padding(3)
        Me.TabArticulos.Size = New System.Drawing.Size(992, 474)
        Me.TabArticulos.TabIndex = 75
        Me.TabArticulos.Text = "Articulos del Pedido"
        Me.TabArticulos.UseVisualStyleBackColor = True
        '
        'SSTab
        '
        Me.SSTab.Controls.Add(Me.TabPedidos)
        Me.SSTab.Controls.Add(Me.TabArticulos)
        Me.SSTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTab.Location = New System.Drawing.Point(0, 0)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.Size = New System.Drawing.Size(1000, 500)
        Me.SSTab.TabIndex = 76
        '
        'FrmPedidosServicioTaller
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.FrameOpciones)
        Me.Name = "FrmPedidosServicioTaller"
        Me.Text = "Pedidos de Servicio de Taller"
        CType(Me.GridPedidos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab.ResumeLayout(False)
        Me.TabPedidos.ResumeLayout(False)
        Me.TabArticulos.ResumeLayout(False)
        Me.FrameConsultas.ResumeLayout(False)
        Me.FrameConsultas.PerformLayout()
        Me.gboxEncabezado.ResumeLayout(False)
        Me.gboxEncabezado.PerformLayout()
        Me.FrameOpciones.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SSTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPedidos As System.Windows.Forms.TabPage
    Friend WithEvents TabArticulos As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FrameOpciones As System.Windows.Forms.GroupBox
    Private WithEvents CmdActualizar As System.Windows.Forms.Button
    Private WithEvents CmdConsultar As System.Windows.Forms.Button
    Private WithEvents CmdCancela As System.Windows.Forms.Button
    Private WithEvents CmdAceptar As System.Windows.Forms.Button
    Private WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Friend WithEvents GridPedidos As System.Windows.Forms.DataGridView
    Private WithEvents CmdReporte As System.Windows.Forms.Button
    Private WithEvents CmdRefrescar As System.Windows.Forms.Button
    Friend WithEvents FrameConsultas As System.Windows.Forms.GroupBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents CboEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents CboTallerFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSerieFiltro As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents cmdBuscaClienteFiltro As System.Windows.Forms.Button
    Friend WithEvents txtClienteFiltro As System.Windows.Forms.TextBox
    Friend WithEvents txtId_ClienteFiltro As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents CboModeloFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents CboTipoFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents CboMarcaFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents CboEstatusConsulta As System.Windows.Forms.ComboBox
    Private WithEvents CmdDesActualizar As System.Windows.Forms.Button
    Friend WithEvents gboxEncabezado As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCantPed As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalPrecioVta As System.Windows.Forms.TextBox
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents TxtArtPed As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtIdCliente1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtServicioTaller As System.Windows.Forms.TextBox
    Friend WithEvents CmbSucursalTaller As System.Windows.Forms.ComboBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents CmbSucursalAlmacen As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmbEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TxtTipoMaquinaria1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMarca1 As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtSerie1 As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtModelo1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtId_Maquinaria1 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TxtCliente1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstatus As System.Windows.Forms.TextBox
    Friend WithEvents txtFiltrar As System.Windows.Forms.TextBox
End Class
