Partial Class frmOrdenReparto
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FrameAcciones = New System.Windows.Forms.GroupBox()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdConsultar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.CmdReporteDetallado = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.TabConsulta = New System.Windows.Forms.TabPage()
        Me.TabCaptura = New System.Windows.Forms.TabPage()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboSucursalConsulta = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CboRepartidorC = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtClienteConsulta = New System.Windows.Forms.TextBox()
        Me.BtnBuscaClienteConsulta = New System.Windows.Forms.Button()
        Me.TxtNombreClienteConsulta = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboVendedorC = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtOrdenC = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtFactuaC = New System.Windows.Forms.TextBox()
        Me.cmdRefrescar = New System.Windows.Forms.Button()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.GridGral = New System.Windows.Forms.DataGridView()
        Me.FrameVenta = New System.Windows.Forms.GroupBox()
        Me.lblTipoDocto = New System.Windows.Forms.Label()
        Me.txtOrden = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DpFecha = New System.Windows.Forms.DateTimePicker()
        Me.imgQR = New System.Windows.Forms.PictureBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cboSucursal = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboTipo = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboRepartidor = New System.Windows.Forms.ComboBox()
        Me.PanelInformacion = New System.Windows.Forms.Panel()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.cmbVehiculoSeleccionado = New System.Windows.Forms.ComboBox()
        Me.pnlFacturas = New System.Windows.Forms.Panel()
        Me.btnSelFactura = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtMovimiento = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSerieFactura = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtFolioFactura = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtSucursal = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFechaFactura = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRenglonesFact = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtUUIDFact = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_Id_Cliente = New System.Windows.Forms.TextBox()
        Me.txt_NomCliente = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.BtnAgregarMO = New System.Windows.Forms.Button()
        Me.BtnEliminarMO = New System.Windows.Forms.Button()
        Me.TxtObservaciones = New System.Windows.Forms.TextBox()
        Me.TxtTotRenglones = New System.Windows.Forms.TextBox()
        Me.GridMO = New System.Windows.Forms.DataGridView()
        Me.ColAccion = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColOrden = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Repartidor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRepartidor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Id_Vehiculo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColVehiculo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColKm_Salida = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColKm_Regreso = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColNomCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimientoDet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFechaDet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_ClienteDet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColClienteDet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSerieDet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolioDet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColUUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRenglonesDet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTotalDet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColOrdenDet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Id_GrupoPrecio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FrameAcciones.SuspendLayout()
        Me.SSTab.SuspendLayout()
        Me.TabConsulta.SuspendLayout()
        Me.TabCaptura.SuspendLayout()
        Me.FrameConsultas.SuspendLayout()
        Me.FrameVenta.SuspendLayout()
        Me.PanelInformacion.SuspendLayout()
        Me.pnlFacturas.SuspendLayout()
        CType(Me.GridGral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgQR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridMO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrameAcciones
        '
        Me.FrameAcciones.Controls.Add(Me.CmdSalir)
        Me.FrameAcciones.Controls.Add(Me.CmdReporteDetallado)
        Me.FrameAcciones.Controls.Add(Me.CmdCancela)
        Me.FrameAcciones.Controls.Add(Me.CmdAceptar)
        Me.FrameAcciones.Controls.Add(Me.cmdEliminar)
        Me.FrameAcciones.Controls.Add(Me.cmdConsultar)
        Me.FrameAcciones.Controls.Add(Me.cmdModificar)
        Me.FrameAcciones.Controls.Add(Me.cmdNuevo)
        Me.FrameAcciones.Location = New System.Drawing.Point(3, 0)
        Me.FrameAcciones.Name = "FrameAcciones"
        Me.FrameAcciones.Size = New System.Drawing.Size(994, 56)
        Me.FrameAcciones.TabIndex = 0
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(8, 16)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(90, 30)
        Me.cmdNuevo.TabIndex = 0
        Me.cmdNuevo.Text = "Nuevo"
        Me.cmdNuevo.UseVisualStyleBackColor = True
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(100, 16)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(90, 30)
        Me.cmdModificar.TabIndex = 1
        Me.cmdModificar.Text = "Modificar"
        Me.cmdModificar.UseVisualStyleBackColor = True
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Location = New System.Drawing.Point(192, 16)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Size = New System.Drawing.Size(90, 30)
        Me.cmdConsultar.TabIndex = 2
        Me.cmdConsultar.Text = "Consultar"
        Me.cmdConsultar.UseVisualStyleBackColor = True
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(284, 16)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(100, 30)
        Me.cmdEliminar.TabIndex = 3
        Me.cmdEliminar.Text = "Cancelar Orden"
        Me.cmdEliminar.UseVisualStyleBackColor = True
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Enabled = False
        Me.CmdAceptar.Location = New System.Drawing.Point(400, 16)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(90, 30)
        Me.CmdAceptar.TabIndex = 4
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancela
        '
        Me.CmdCancela.Enabled = False
        Me.CmdCancela.Location = New System.Drawing.Point(492, 16)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(90, 30)
        Me.CmdCancela.TabIndex = 5
        Me.CmdCancela.Text = "Cancelar"
        Me.CmdCancela.UseVisualStyleBackColor = True
        '
        'CmdReporteDetallado
        '
        Me.CmdReporteDetallado.Location = New System.Drawing.Point(600, 16)
        Me.CmdReporteDetallado.Name = "CmdReporteDetallado"
        Me.CmdReporteDetallado.Size = New System.Drawing.Size(100, 30)
        Me.CmdReporteDetallado.TabIndex = 6
        Me.CmdReporteDetallado.Text = "Imprimir Orden"
        Me.CmdReporteDetallado.UseVisualStyleBackColor = True
        '
        'CmdSalir
        '
        Me.CmdSalir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSalir.Location = New System.Drawing.Point(896, 16)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(90, 30)
        Me.CmdSalir.TabIndex = 7
        Me.CmdSalir.Text = "Salir"
        Me.CmdSalir.UseVisualStyleBackColor = True
        '
        'SSTab
        '
        Me.SSTab.Controls.Add(Me.TabConsulta)
        Me.SSTab.Controls.Add(Me.TabCaptura)
        Me.SSTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTab.Location = New System.Drawing.Point(3, 58)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.Size = New System.Drawing.Size(994, 540)
        Me.SSTab.TabIndex = 1
        '
        'TabConsulta
        '
        Me.TabConsulta.Controls.Add(Me.GridGral)
        Me.TabConsulta.Controls.Add(Me.FrameConsultas)
        Me.TabConsulta.Location = New System.Drawing.Point(4, 22)
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Padding = New System.Windows.Forms.Padding(3)
        Me.TabConsulta.Size = New System.Drawing.Size(986, 514)
        Me.TabConsulta.TabIndex = 0
        Me.TabConsulta.Text = "Consulta"
        Me.TabConsulta.UseVisualStyleBackColor = True
        '
        'TabCaptura
        '
        Me.TabCaptura.Controls.Add(Me.GridMO)
        Me.TabCaptura.Controls.Add(Me.FrameVenta)
        Me.TabCaptura.Location = New System.Drawing.Point(4, 22)
        Me.TabCaptura.Name = "TabCaptura"
        Me.TabCaptura.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCaptura.Size = New System.Drawing.Size(986, 514)
        Me.TabCaptura.TabIndex = 1
        Me.TabCaptura.Text = "Captura"
        Me.TabCaptura.UseVisualStyleBackColor = True
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Controls.Add(Me.Barra)
        Me.FrameConsultas.Controls.Add(Me.BtnExportarAExcel)
        Me.FrameConsultas.Controls.Add(Me.cmdRefrescar)
        Me.FrameConsultas.Controls.Add(Me.txtFactuaC)
        Me.FrameConsultas.Controls.Add(Me.Label11)
        Me.FrameConsultas.Controls.Add(Me.txtOrdenC)
        Me.FrameConsultas.Controls.Add(Me.Label10)
        Me.FrameConsultas.Controls.Add(Me.CboVendedorC)
        Me.FrameConsultas.Controls.Add(Me.Label2)
        Me.FrameConsultas.Controls.Add(Me.TxtNombreClienteConsulta)
        Me.FrameConsultas.Controls.Add(Me.BtnBuscaClienteConsulta)
        Me.FrameConsultas.Controls.Add(Me.TxtClienteConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label8)
        Me.FrameConsultas.Controls.Add(Me.CboRepartidorC)
        Me.FrameConsultas.Controls.Add(Me.Label18)
        Me.FrameConsultas.Controls.Add(Me.CboSucursalConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label3)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label6)
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        Me.FrameConsultas.Controls.Add(Me.Label4)
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        Me.FrameConsultas.Controls.Add(Me.Label14)
        Me.FrameConsultas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameConsultas.Location = New System.Drawing.Point(3, 3)
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Size = New System.Drawing.Size(978, 110)
        Me.FrameConsultas.TabIndex = 0
        Me.FrameConsultas.Text = "Filtros"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(28, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Del"
        '
        'DpFechaIni
        '
        Me.DpFechaIni.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DpFechaIni.Location = New System.Drawing.Point(40, 20)
        Me.DpFechaIni.Name = "DpFechaIni"
        Me.DpFechaIni.Size = New System.Drawing.Size(110, 20)
        Me.DpFechaIni.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(158, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Al"
        '
        'DpFechaFin
        '
        Me.DpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DpFechaFin.Location = New System.Drawing.Point(182, 20)
        Me.DpFechaFin.Name = "DpFechaFin"
        Me.DpFechaFin.Size = New System.Drawing.Size(110, 20)
        Me.DpFechaFin.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(304, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Estatus"
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.FormattingEnabled = True
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "TRANSITO", "REPARTO", "FINALIZADO", "CANCELADO"})
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(352, 20)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(120, 21)
        Me.CboEstatusConsulta.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(484, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Sucursal"
        '
        'CboSucursalConsulta
        '
        Me.CboSucursalConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSucursalConsulta.FormattingEnabled = True
        Me.CboSucursalConsulta.Location = New System.Drawing.Point(538, 20)
        Me.CboSucursalConsulta.Name = "CboSucursalConsulta"
        Me.CboSucursalConsulta.Size = New System.Drawing.Size(100, 21)
        Me.CboSucursalConsulta.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(650, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 13)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Repartidor"
        '
        'CboRepartidorC
        '
        Me.CboRepartidorC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboRepartidorC.FormattingEnabled = True
        Me.CboRepartidorC.Location = New System.Drawing.Point(714, 20)
        Me.CboRepartidorC.Name = "CboRepartidorC"
        Me.CboRepartidorC.Size = New System.Drawing.Size(200, 21)
        Me.CboRepartidorC.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Cliente"
        '
        'TxtClienteConsulta
        '
        Me.TxtClienteConsulta.Location = New System.Drawing.Point(52, 50)
        Me.TxtClienteConsulta.Name = "TxtClienteConsulta"
        Me.TxtClienteConsulta.Size = New System.Drawing.Size(70, 20)
        Me.TxtClienteConsulta.TabIndex = 11
        '
        'BtnBuscaClienteConsulta
        '
        Me.BtnBuscaClienteConsulta.Location = New System.Drawing.Point(124, 49)
        Me.BtnBuscaClienteConsulta.Name = "BtnBuscaClienteConsulta"
        Me.BtnBuscaClienteConsulta.Size = New System.Drawing.Size(30, 22)
        Me.BtnBuscaClienteConsulta.TabIndex = 12
        Me.BtnBuscaClienteConsulta.Text = "..."
        Me.BtnBuscaClienteConsulta.UseVisualStyleBackColor = True
        '
        'TxtNombreClienteConsulta
        '
        Me.TxtNombreClienteConsulta.Location = New System.Drawing.Point(156, 50)
        Me.TxtNombreClienteConsulta.Name = "TxtNombreClienteConsulta"
        Me.TxtNombreClienteConsulta.ReadOnly = True
        Me.TxtNombreClienteConsulta.Size = New System.Drawing.Size(220, 20)
        Me.TxtNombreClienteConsulta.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(386, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Vendedor"
        '
        'CboVendedorC
        '
        Me.CboVendedorC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboVendedorC.FormattingEnabled = True
        Me.CboVendedorC.Location = New System.Drawing.Point(444, 50)
        Me.CboVendedorC.Name = "CboVendedorC"
        Me.CboVendedorC.Size = New System.Drawing.Size(180, 21)
        Me.CboVendedorC.TabIndex = 15
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(634, 53)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Orden"
        '
        'txtOrdenC
        '
        Me.txtOrdenC.Location = New System.Drawing.Point(674, 50)
        Me.txtOrdenC.Name = "txtOrdenC"
        Me.txtOrdenC.Size = New System.Drawing.Size(80, 20)
        Me.txtOrdenC.TabIndex = 17
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(764, 53)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Factura"
        '
        'txtFactuaC
        '
        Me.txtFactuaC.Location = New System.Drawing.Point(812, 50)
        Me.txtFactuaC.Name = "txtFactuaC"
        Me.txtFactuaC.Size = New System.Drawing.Size(80, 20)
        Me.txtFactuaC.TabIndex = 19
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(8, 76)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Size = New System.Drawing.Size(90, 26)
        Me.cmdRefrescar.TabIndex = 20
        Me.cmdRefrescar.Text = "Refrescar"
        Me.cmdRefrescar.UseVisualStyleBackColor = True
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(104, 76)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(110, 26)
        Me.BtnExportarAExcel.TabIndex = 21
        Me.BtnExportarAExcel.Text = "Exportar a Excel"
        Me.BtnExportarAExcel.UseVisualStyleBackColor = True
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(222, 80)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(400, 18)
        Me.Barra.TabIndex = 22
        '
        'GridGral
        '
        Me.GridGral.AllowUserToAddRows = False
        Me.GridGral.AllowUserToDeleteRows = False
        Me.GridGral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridGral.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridGral.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColAccion, Me.ColTipo, Me.ColOrden, Me.ColSucursal, Me.ColFecha, Me.ColId_Repartidor, Me.ColRepartidor, Me.ColEstatus, Me.Col_Id_Vehiculo, Me.ColVehiculo, Me.ColKm_Salida, Me.ColKm_Regreso, Me.ColNomCliente, Me.ColId_Usuario, Me.ColFum})
        Me.GridGral.Location = New System.Drawing.Point(3, 116)
        Me.GridGral.MultiSelect = False
        Me.GridGral.Name = "GridGral"
        Me.GridGral.ReadOnly = True
        Me.GridGral.RowHeadersVisible = False
        Me.GridGral.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridGral.Size = New System.Drawing.Size(978, 390)
        Me.GridGral.TabIndex = 1
        '
        'FrameVenta
        '
        Me.FrameVenta.Controls.Add(Me.TxtTotRenglones)
        Me.FrameVenta.Controls.Add(Me.TxtObservaciones)
        Me.FrameVenta.Controls.Add(Me.pnlFacturas)
        Me.FrameVenta.Controls.Add(Me.PanelInformacion)
        Me.FrameVenta.Controls.Add(Me.cboRepartidor)
        Me.FrameVenta.Controls.Add(Me.Label19)
        Me.FrameVenta.Controls.Add(Me.cboTipo)
        Me.FrameVenta.Controls.Add(Me.Label12)
        Me.FrameVenta.Controls.Add(Me.cboSucursal)
        Me.FrameVenta.Controls.Add(Me.Label37)
        Me.FrameVenta.Controls.Add(Me.imgQR)
        Me.FrameVenta.Controls.Add(Me.DpFecha)
        Me.FrameVenta.Controls.Add(Me.Label9)
        Me.FrameVenta.Controls.Add(Me.txtOrden)
        Me.FrameVenta.Controls.Add(Me.lblTipoDocto)
        Me.FrameVenta.Enabled = False
        Me.FrameVenta.Location = New System.Drawing.Point(3, 3)
        Me.FrameVenta.Name = "FrameVenta"
        Me.FrameVenta.Size = New System.Drawing.Size(440, 380)
        Me.FrameVenta.TabIndex = 0
        Me.FrameVenta.Text = "Orden de Reparto"
        '
        'lblTipoDocto
        '
        Me.lblTipoDocto.AutoSize = True
        Me.lblTipoDocto.Location = New System.Drawing.Point(8, 20)
        Me.lblTipoDocto.Name = "lblTipoDocto"
        Me.lblTipoDocto.Size = New System.Drawing.Size(60, 13)
        Me.lblTipoDocto.TabIndex = 0
        Me.lblTipoDocto.Text = "Orden"
        '
        'txtOrden
        '
        Me.txtOrden.Location = New System.Drawing.Point(80, 17)
        Me.txtOrden.Name = "txtOrden"
        Me.txtOrden.ReadOnly = True
        Me.txtOrden.Size = New System.Drawing.Size(100, 20)
        Me.txtOrden.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(190, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Fecha"
        '
        'DpFecha
        '
        Me.DpFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DpFecha.Location = New System.Drawing.Point(240, 17)
        Me.DpFecha.Name = "DpFecha"
        Me.DpFecha.Size = New System.Drawing.Size(110, 20)
        Me.DpFecha.TabIndex = 3
        '
        'imgQR
        '
        Me.imgQR.Location = New System.Drawing.Point(396, 14)
        Me.imgQR.Name = "imgQR"
        Me.imgQR.Size = New System.Drawing.Size(36, 36)
        Me.imgQR.TabIndex = 4
        Me.imgQR.TabStop = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(8, 46)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(60, 13)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "Sucursal"
        '
        'cboSucursal
        '
        Me.cboSucursal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSucursal.FormattingEnabled = True
        Me.cboSucursal.Location = New System.Drawing.Point(80, 43)
        Me.cboSucursal.Name = "cboSucursal"
        Me.cboSucursal.Size = New System.Drawing.Size(100, 21)
        Me.cboSucursal.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(190, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Tipo"
        '
        'cboTipo
        '
        Me.cboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipo.FormattingEnabled = True
        Me.cboTipo.Items.AddRange(New Object() {"PROGRAMADO", "URGENCIA"})
        Me.cboTipo.Location = New System.Drawing.Point(240, 43)
        Me.cboTipo.Name = "cboTipo"
        Me.cboTipo.Size = New System.Drawing.Size(110, 21)
        Me.cboTipo.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 72)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(60, 13)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "Repartidor"
        '
        'cboRepartidor
        '
        Me.cboRepartidor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRepartidor.FormattingEnabled = True
        Me.cboRepartidor.Location = New System.Drawing.Point(80, 69)
        Me.cboRepartidor.Name = "cboRepartidor"
        Me.cboRepartidor.Size = New System.Drawing.Size(270, 21)
        Me.cboRepartidor.TabIndex = 10
        '
        'PanelInformacion
        '
        Me.PanelInformacion.Controls.Add(Me.cmbVehiculoSeleccionado)
        Me.PanelInformacion.Controls.Add(Me.Label77)
        Me.PanelInformacion.Location = New System.Drawing.Point(6, 94)
        Me.PanelInformacion.Name = "PanelInformacion"
        Me.PanelInformacion.Size = New System.Drawing.Size(428, 26)
        Me.PanelInformacion.TabIndex = 11
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(2, 5)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(60, 13)
        Me.Label77.TabIndex = 0
        Me.Label77.Text = "Vehiculo"
        '
        'cmbVehiculoSeleccionado
        '
        Me.cmbVehiculoSeleccionado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVehiculoSeleccionado.FormattingEnabled = True
        Me.cmbVehiculoSeleccionado.Location = New System.Drawing.Point(74, 2)
        Me.cmbVehiculoSeleccionado.Name = "cmbVehiculoSeleccionado"
        Me.cmbVehiculoSeleccionado.Size = New System.Drawing.Size(270, 21)
        Me.cmbVehiculoSeleccionado.TabIndex = 1
        '
        'pnlFacturas
        '
        Me.pnlFacturas.Controls.Add(Me.BtnEliminarMO)
        Me.pnlFacturas.Controls.Add(Me.BtnAgregarMO)
        Me.pnlFacturas.Controls.Add(Me.txtConcepto)
        Me.pnlFacturas.Controls.Add(Me.Label22)
        Me.pnlFacturas.Controls.Add(Me.txt_NomCliente)
        Me.pnlFacturas.Controls.Add(Me.txt_Id_Cliente)
        Me.pnlFacturas.Controls.Add(Me.Label21)
        Me.pnlFacturas.Controls.Add(Me.txtUUIDFact)
        Me.pnlFacturas.Controls.Add(Me.Label7)
        Me.pnlFacturas.Controls.Add(Me.txtRenglonesFact)
        Me.pnlFacturas.Controls.Add(Me.Label5)
        Me.pnlFacturas.Controls.Add(Me.txtTotal)
        Me.pnlFacturas.Controls.Add(Me.Label16)
        Me.pnlFacturas.Controls.Add(Me.txtFechaFactura)
        Me.pnlFacturas.Controls.Add(Me.Label15)
        Me.pnlFacturas.Controls.Add(Me.txtSucursal)
        Me.pnlFacturas.Controls.Add(Me.Label27)
        Me.pnlFacturas.Controls.Add(Me.txtFolioFactura)
        Me.pnlFacturas.Controls.Add(Me.Label13)
        Me.pnlFacturas.Controls.Add(Me.txtSerieFactura)
        Me.pnlFacturas.Controls.Add(Me.Label1)
        Me.pnlFacturas.Controls.Add(Me.txtMovimiento)
        Me.pnlFacturas.Controls.Add(Me.Label20)
        Me.pnlFacturas.Controls.Add(Me.btnSelFactura)
        Me.pnlFacturas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFacturas.Location = New System.Drawing.Point(6, 124)
        Me.pnlFacturas.Name = "pnlFacturas"
        Me.pnlFacturas.Size = New System.Drawing.Size(428, 192)
        Me.pnlFacturas.TabIndex = 12
        '
        'btnSelFactura
        '
        Me.btnSelFactura.Location = New System.Drawing.Point(4, 4)
        Me.btnSelFactura.Name = "btnSelFactura"
        Me.btnSelFactura.Size = New System.Drawing.Size(150, 24)
        Me.btnSelFactura.TabIndex = 0
        Me.btnSelFactura.Text = "Seleccionar Factura..."
        Me.btnSelFactura.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(162, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(62, 13)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Movimiento"
        '
        'txtMovimiento
        '
        Me.txtMovimiento.Location = New System.Drawing.Point(230, 6)
        Me.txtMovimiento.Name = "txtMovimiento"
        Me.txtMovimiento.ReadOnly = True
        Me.txtMovimiento.Size = New System.Drawing.Size(110, 20)
        Me.txtMovimiento.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Serie"
        '
        'txtSerieFactura
        '
        Me.txtSerieFactura.Location = New System.Drawing.Point(74, 33)
        Me.txtSerieFactura.Name = "txtSerieFactura"
        Me.txtSerieFactura.ReadOnly = True
        Me.txtSerieFactura.Size = New System.Drawing.Size(60, 20)
        Me.txtSerieFactura.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(150, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(36, 13)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Folio"
        '
        'txtFolioFactura
        '
        Me.txtFolioFactura.Location = New System.Drawing.Point(190, 33)
        Me.txtFolioFactura.Name = "txtFolioFactura"
        Me.txtFolioFactura.ReadOnly = True
        Me.txtFolioFactura.Size = New System.Drawing.Size(80, 20)
        Me.txtFolioFactura.TabIndex = 6
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(4, 62)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(60, 13)
        Me.Label27.TabIndex = 7
        Me.Label27.Text = "Sucursal"
        '
        'txtSucursal
        '
        Me.txtSucursal.Location = New System.Drawing.Point(74, 59)
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.ReadOnly = True
        Me.txtSucursal.Size = New System.Drawing.Size(60, 20)
        Me.txtSucursal.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(150, 62)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Fecha"
        '
        'txtFechaFactura
        '
        Me.txtFechaFactura.Location = New System.Drawing.Point(190, 59)
        Me.txtFechaFactura.Name = "txtFechaFactura"
        Me.txtFechaFactura.ReadOnly = True
        Me.txtFechaFactura.Size = New System.Drawing.Size(80, 20)
        Me.txtFechaFactura.TabIndex = 10
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(4, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 13)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Total"
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(74, 85)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(80, 20)
        Me.txtTotal.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(170, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Renglones"
        '
        'txtRenglonesFact
        '
        Me.txtRenglonesFact.Location = New System.Drawing.Point(240, 85)
        Me.txtRenglonesFact.Name = "txtRenglonesFact"
        Me.txtRenglonesFact.ReadOnly = True
        Me.txtRenglonesFact.Size = New System.Drawing.Size(50, 20)
        Me.txtRenglonesFact.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 114)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "UUID"
        '
        'txtUUIDFact
        '
        Me.txtUUIDFact.Location = New System.Drawing.Point(74, 111)
        Me.txtUUIDFact.Name = "txtUUIDFact"
        Me.txtUUIDFact.ReadOnly = True
        Me.txtUUIDFact.Size = New System.Drawing.Size(340, 20)
        Me.txtUUIDFact.TabIndex = 16
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(4, 140)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 13)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Cliente"
        '
        'txt_Id_Cliente
        '
        Me.txt_Id_Cliente.Location = New System.Drawing.Point(74, 137)
        Me.txt_Id_Cliente.Name = "txt_Id_Cliente"
        Me.txt_Id_Cliente.ReadOnly = True
        Me.txt_Id_Cliente.Size = New System.Drawing.Size(60, 20)
        Me.txt_Id_Cliente.TabIndex = 18
        '
        'txt_NomCliente
        '
        Me.txt_NomCliente.Location = New System.Drawing.Point(138, 137)
        Me.txt_NomCliente.Name = "txt_NomCliente"
        Me.txt_NomCliente.ReadOnly = True
        Me.txt_NomCliente.Size = New System.Drawing.Size(276, 20)
        Me.txt_NomCliente.TabIndex = 19
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(4, 166)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 13)
        Me.Label22.TabIndex = 20
        Me.Label22.Text = "Concepto"
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(74, 163)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.ReadOnly = True
        Me.txtConcepto.Size = New System.Drawing.Size(200, 20)
        Me.txtConcepto.TabIndex = 21
        '
        'BtnAgregarMO
        '
        Me.BtnAgregarMO.Location = New System.Drawing.Point(280, 161)
        Me.BtnAgregarMO.Name = "BtnAgregarMO"
        Me.BtnAgregarMO.Size = New System.Drawing.Size(65, 24)
        Me.BtnAgregarMO.TabIndex = 22
        Me.BtnAgregarMO.Text = "Agregar"
        Me.BtnAgregarMO.UseVisualStyleBackColor = True
        '
        'BtnEliminarMO
        '
        Me.BtnEliminarMO.Location = New System.Drawing.Point(349, 161)
        Me.BtnEliminarMO.Name = "BtnEliminarMO"
        Me.BtnEliminarMO.Size = New System.Drawing.Size(65, 24)
        Me.BtnEliminarMO.TabIndex = 23
        Me.BtnEliminarMO.Text = "Quitar"
        Me.BtnEliminarMO.UseVisualStyleBackColor = True
        '
        'TxtObservaciones
        '
        Me.TxtObservaciones.Location = New System.Drawing.Point(8, 322)
        Me.TxtObservaciones.Multiline = True
        Me.TxtObservaciones.Name = "TxtObservaciones"
        Me.TxtObservaciones.Size = New System.Drawing.Size(330, 50)
        Me.TxtObservaciones.TabIndex = 13
        '
        'TxtTotRenglones
        '
        Me.TxtTotRenglones.Location = New System.Drawing.Point(346, 322)
        Me.TxtTotRenglones.Name = "TxtTotRenglones"
        Me.TxtTotRenglones.ReadOnly = True
        Me.TxtTotRenglones.Size = New System.Drawing.Size(86, 20)
        Me.TxtTotRenglones.TabIndex = 14
        '
        'GridMO
        '
        Me.GridMO.AllowUserToAddRows = False
        Me.GridMO.AllowUserToDeleteRows = False
        Me.GridMO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridMO.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridMO.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColMovimientoDet, Me.ColFechaDet, Me.ColId_ClienteDet, Me.ColClienteDet, Me.ColSerieDet, Me.ColFolioDet, Me.ColUUID, Me.ColRenglonesDet, Me.ColTotalDet, Me.ColOrdenDet, Me.Id_GrupoPrecio})
        Me.GridMO.Location = New System.Drawing.Point(450, 3)
        Me.GridMO.MultiSelect = False
        Me.GridMO.Name = "GridMO"
        Me.GridMO.ReadOnly = True
        Me.GridMO.RowHeadersVisible = False
        Me.GridMO.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridMO.Size = New System.Drawing.Size(530, 380)
        Me.GridMO.TabIndex = 1
        '
        'ColAccion
        '
        Me.ColAccion.HeaderText = "Accion"
        Me.ColAccion.Name = "ColAccion"
        Me.ColAccion.ReadOnly = True
        Me.ColAccion.Width = 130
        '
        'ColTipo
        '
        Me.ColTipo.HeaderText = "Tipo"
        Me.ColTipo.Name = "ColTipo"
        Me.ColTipo.ReadOnly = True
        Me.ColTipo.Width = 90
        '
        'ColOrden
        '
        Me.ColOrden.HeaderText = "Orden"
        Me.ColOrden.Name = "ColOrden"
        Me.ColOrden.ReadOnly = True
        Me.ColOrden.Width = 80
        '
        'ColSucursal
        '
        Me.ColSucursal.HeaderText = "Sucursal"
        Me.ColSucursal.Name = "ColSucursal"
        Me.ColSucursal.ReadOnly = True
        Me.ColSucursal.Width = 60
        '
        'ColFecha
        '
        Me.ColFecha.HeaderText = "Fecha"
        Me.ColFecha.Name = "ColFecha"
        Me.ColFecha.ReadOnly = True
        Me.ColFecha.Width = 80
        '
        'ColId_Repartidor
        '
        Me.ColId_Repartidor.HeaderText = "Id Rep."
        Me.ColId_Repartidor.Name = "ColId_Repartidor"
        Me.ColId_Repartidor.ReadOnly = True
        Me.ColId_Repartidor.Width = 60
        '
        'ColRepartidor
        '
        Me.ColRepartidor.HeaderText = "Repartidor"
        Me.ColRepartidor.Name = "ColRepartidor"
        Me.ColRepartidor.ReadOnly = True
        Me.ColRepartidor.Width = 150
        '
        'ColEstatus
        '
        Me.ColEstatus.HeaderText = "Estatus"
        Me.ColEstatus.Name = "ColEstatus"
        Me.ColEstatus.ReadOnly = True
        Me.ColEstatus.Width = 90
        '
        'Col_Id_Vehiculo
        '
        Me.Col_Id_Vehiculo.HeaderText = "Id Veh."
        Me.Col_Id_Vehiculo.Name = "Col_Id_Vehiculo"
        Me.Col_Id_Vehiculo.ReadOnly = True
        Me.Col_Id_Vehiculo.Width = 60
        '
        'ColVehiculo
        '
        Me.ColVehiculo.HeaderText = "Vehiculo"
        Me.ColVehiculo.Name = "ColVehiculo"
        Me.ColVehiculo.ReadOnly = True
        Me.ColVehiculo.Width = 220
        '
        'ColKm_Salida
        '
        Me.ColKm_Salida.HeaderText = "Km Salida"
        Me.ColKm_Salida.Name = "ColKm_Salida"
        Me.ColKm_Salida.ReadOnly = True
        Me.ColKm_Salida.Width = 75
        '
        'ColKm_Regreso
        '
        Me.ColKm_Regreso.HeaderText = "Km Regreso"
        Me.ColKm_Regreso.Name = "ColKm_Regreso"
        Me.ColKm_Regreso.ReadOnly = True
        Me.ColKm_Regreso.Width = 75
        '
        'ColNomCliente
        '
        Me.ColNomCliente.HeaderText = "Clientes"
        Me.ColNomCliente.Name = "ColNomCliente"
        Me.ColNomCliente.ReadOnly = True
        Me.ColNomCliente.Width = 220
        '
        'ColId_Usuario
        '
        Me.ColId_Usuario.HeaderText = "Usuario"
        Me.ColId_Usuario.Name = "ColId_Usuario"
        Me.ColId_Usuario.ReadOnly = True
        Me.ColId_Usuario.Width = 70
        '
        'ColFum
        '
        Me.ColFum.HeaderText = "Ult. Modificacion"
        Me.ColFum.Name = "ColFum"
        Me.ColFum.ReadOnly = True
        Me.ColFum.Width = 130
        '
        'ColMovimientoDet
        '
        Me.ColMovimientoDet.DataPropertyName = "Movimiento"
        Me.ColMovimientoDet.HeaderText = "Movimiento"
        Me.ColMovimientoDet.Name = "ColMovimientoDet"
        Me.ColMovimientoDet.ReadOnly = True
        Me.ColMovimientoDet.Width = 90
        '
        'ColFechaDet
        '
        Me.ColFechaDet.DataPropertyName = "Fecha"
        Me.ColFechaDet.HeaderText = "Fecha"
        Me.ColFechaDet.Name = "ColFechaDet"
        Me.ColFechaDet.ReadOnly = True
        Me.ColFechaDet.Width = 80
        '
        'ColId_ClienteDet
        '
        Me.ColId_ClienteDet.DataPropertyName = "Id_Cliente"
        Me.ColId_ClienteDet.HeaderText = "Id Cliente"
        Me.ColId_ClienteDet.Name = "ColId_ClienteDet"
        Me.ColId_ClienteDet.ReadOnly = True
        Me.ColId_ClienteDet.Width = 70
        '
        'ColClienteDet
        '
        Me.ColClienteDet.DataPropertyName = "Cliente"
        Me.ColClienteDet.HeaderText = "Cliente"
        Me.ColClienteDet.Name = "ColClienteDet"
        Me.ColClienteDet.ReadOnly = True
        Me.ColClienteDet.Width = 200
        '
        'ColSerieDet
        '
        Me.ColSerieDet.DataPropertyName = "Serie"
        Me.ColSerieDet.HeaderText = "Serie"
        Me.ColSerieDet.Name = "ColSerieDet"
        Me.ColSerieDet.ReadOnly = True
        Me.ColSerieDet.Width = 50
        '
        'ColFolioDet
        '
        Me.ColFolioDet.DataPropertyName = "Folio"
        Me.ColFolioDet.HeaderText = "Folio"
        Me.ColFolioDet.Name = "ColFolioDet"
        Me.ColFolioDet.ReadOnly = True
        Me.ColFolioDet.Width = 70
        '
        'ColUUID
        '
        Me.ColUUID.DataPropertyName = "UUID"
        Me.ColUUID.HeaderText = "UUID"
        Me.ColUUID.Name = "ColUUID"
        Me.ColUUID.ReadOnly = True
        Me.ColUUID.Width = 220
        '
        'ColRenglonesDet
        '
        Me.ColRenglonesDet.DataPropertyName = "Renglones"
        Me.ColRenglonesDet.HeaderText = "Renglones"
        Me.ColRenglonesDet.Name = "ColRenglonesDet"
        Me.ColRenglonesDet.ReadOnly = True
        Me.ColRenglonesDet.Width = 70
        '
        'ColTotalDet
        '
        Me.ColTotalDet.DataPropertyName = "Total"
        Me.ColTotalDet.HeaderText = "Total"
        Me.ColTotalDet.Name = "ColTotalDet"
        Me.ColTotalDet.ReadOnly = True
        Me.ColTotalDet.Width = 90
        '
        'ColOrdenDet
        '
        Me.ColOrdenDet.DataPropertyName = "Orden"
        Me.ColOrdenDet.HeaderText = "Orden"
        Me.ColOrdenDet.Name = "ColOrdenDet"
        Me.ColOrdenDet.ReadOnly = True
        Me.ColOrdenDet.Width = 80
        '
        'Id_GrupoPrecio
        '
        Me.Id_GrupoPrecio.HeaderText = "Grupo Precio"
        Me.Id_GrupoPrecio.Name = "Id_GrupoPrecio"
        Me.Id_GrupoPrecio.ReadOnly = True
        Me.Id_GrupoPrecio.Visible = False
        Me.Id_GrupoPrecio.Width = 80
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Excel (*.xlsx)|*.xlsx"
        '
        'frmOrdenReparto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.FrameAcciones)
        Me.Name = "frmOrdenReparto"
        Me.Text = "Ordenes de Reparto"
        CType(Me.GridMO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgQR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridGral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFacturas.ResumeLayout(False)
        Me.pnlFacturas.PerformLayout()
        Me.PanelInformacion.ResumeLayout(False)
        Me.PanelInformacion.PerformLayout()
        Me.FrameVenta.ResumeLayout(False)
        Me.FrameVenta.PerformLayout()
        Me.FrameConsultas.ResumeLayout(False)
        Me.FrameConsultas.PerformLayout()
        Me.TabCaptura.ResumeLayout(False)
        Me.TabCaptura.PerformLayout()
        Me.TabConsulta.ResumeLayout(False)
        Me.TabConsulta.PerformLayout()
        Me.SSTab.ResumeLayout(False)
        Me.FrameAcciones.ResumeLayout(False)
        Me.FrameAcciones.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FrameAcciones As System.Windows.Forms.GroupBox
    Private WithEvents CmdSalir As System.Windows.Forms.Button
    Private WithEvents CmdCancela As System.Windows.Forms.Button
    Private WithEvents CmdAceptar As System.Windows.Forms.Button
    Private WithEvents cmdEliminar As System.Windows.Forms.Button
    Private WithEvents cmdConsultar As System.Windows.Forms.Button
    Private WithEvents cmdModificar As System.Windows.Forms.Button
    Private WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents SSTab As System.Windows.Forms.TabControl
    Friend WithEvents TabConsulta As System.Windows.Forms.TabPage
    Friend WithEvents FrameConsultas As System.Windows.Forms.GroupBox
    Private WithEvents BtnExportarAExcel As System.Windows.Forms.Button
    Friend WithEvents CboEstatusConsulta As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents cmdRefrescar As System.Windows.Forms.Button
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents DpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents Barra As System.Windows.Forms.ProgressBar
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BtnBuscaClienteConsulta As System.Windows.Forms.Button
    Friend WithEvents TabCaptura As System.Windows.Forms.TabPage
    Friend WithEvents FrameVenta As System.Windows.Forms.GroupBox
    Friend WithEvents DpFecha As System.Windows.Forms.DateTimePicker
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotRenglones As System.Windows.Forms.TextBox
    Friend WithEvents Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Public WithEvents lblTipoDocto As System.Windows.Forms.Label
    Friend WithEvents txtOrden As System.Windows.Forms.TextBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Id_GrupoPrecio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtClienteConsulta As System.Windows.Forms.TextBox
    Friend WithEvents TxtNombreClienteConsulta As System.Windows.Forms.TextBox
    Private WithEvents CmdReporteDetallado As System.Windows.Forms.Button
    Friend WithEvents imgQR As PictureBox
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Label11 As Label
    Friend WithEvents txtFactuaC As TextBox
    Friend WithEvents cboTipo As ComboBox
    Public WithEvents Label12 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents pnlFacturas As Panel
    Private WithEvents BtnEliminarMO As Button
    Private WithEvents BtnAgregarMO As Button
    Friend WithEvents GridMO As DataGridView
    Friend WithEvents txtFechaFactura As TextBox
    Friend WithEvents txtSucursal As TextBox
    Public WithEvents Label27 As Label
    Public WithEvents Label15 As Label
    Friend WithEvents txtTotal As TextBox
    Public WithEvents Label16 As Label
    Friend WithEvents txtRenglonesFact As TextBox
    Friend WithEvents txtUUIDFact As TextBox
    Public WithEvents Label1 As Label
    Public WithEvents Label13 As Label
    Friend WithEvents txtSerieFactura As TextBox
    Friend WithEvents txtFolioFactura As TextBox
    Private WithEvents btnSelFactura As Button
    Public WithEvents Label20 As Label
    Friend WithEvents cboSucursal As ComboBox
End Class
