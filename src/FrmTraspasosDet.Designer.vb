Partial Class FrmTraspasosDet
    Inherits System.Windows.Forms.Form

    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtFamilia As System.Windows.Forms.TextBox
    Friend WithEvents FrameArticulos As System.Windows.Forms.GroupBox
    Public WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtDepto As System.Windows.Forms.TextBox
    Friend WithEvents txtDivision As System.Windows.Forms.TextBox
    Friend WithEvents CboIVA As System.Windows.Forms.ComboBox
    Friend WithEvents TxtUnidadVta As System.Windows.Forms.TextBox
    Friend WithEvents CmbCantidad As System.Windows.Forms.ComboBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtSubTotal As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtImporte As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtImpIva As System.Windows.Forms.TextBox
    Friend WithEvents TxtCosto As System.Windows.Forms.TextBox
    Friend WithEvents TxtNombreArticulo As System.Windows.Forms.TextBox
    Private WithEvents BtnBuscarArticulo As System.Windows.Forms.Button
    Private WithEvents cmdAgregaaArt As System.Windows.Forms.Button
    Friend WithEvents TxtCodigoArticulo As System.Windows.Forms.TextBox
    Private WithEvents cmdQuitarArt As System.Windows.Forms.Button
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtInventariable As System.Windows.Forms.TextBox
    Friend WithEvents Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Friend WithEvents FrameVenta As System.Windows.Forms.GroupBox
    Friend WithEvents txtTipo As System.Windows.Forms.TextBox
    Friend WithEvents txtComentarios As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtConcepto As System.Windows.Forms.TextBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cboOrigen As System.Windows.Forms.ComboBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtFolio As System.Windows.Forms.TextBox
    Friend WithEvents txtMovimiento As System.Windows.Forms.TextBox
    Friend WithEvents txtTotImporte As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotImpIva As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents DpFecha As System.Windows.Forms.DateTimePicker
    Public WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TxtTotRenglones As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotArticulos As System.Windows.Forms.TextBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TabCaptura As System.Windows.Forms.TabPage
    Friend WithEvents GridArti As System.Windows.Forms.DataGridView
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Private WithEvents CmdReporteResumido As System.Windows.Forms.Button
    Private WithEvents BtnActualizar As System.Windows.Forms.Button
    Private WithEvents BtnExportarAExcel As System.Windows.Forms.Button
    Friend WithEvents CboSucursalOriConsultaE As System.Windows.Forms.ComboBox
    Friend WithEvents Barra As System.Windows.Forms.ProgressBar
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents DpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabConsulta As System.Windows.Forms.TabPage
    Friend WithEvents FrameConsultas As System.Windows.Forms.GroupBox
    Friend WithEvents txtMovimientoConsulta As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CboEstatusConsulta As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents cmdRefrescar As System.Windows.Forms.Button
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.TabCaptura = New System.Windows.Forms.TabPage()
        Me.FrameVenta = New System.Windows.Forms.GroupBox()
        Me.gpoEnv = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtMovimiento = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.DpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboOrigen = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboDestino = New System.Windows.Forms.ComboBox()
        Me.chkTodas = New System.Windows.Forms.CheckBox()
        Me.txtSucOrigen = New System.Windows.Forms.TextBox()
        Me.txtSucDestino = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtConcepto = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtComentarios = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtTotRenglones = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtTotArticulos = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TxtTotSubTotal = New System.Windows.Forms.TextBox()
        Me.TxtTotImpIva = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtTotImporte = New System.Windows.Forms.TextBox()
        Me.FrameArticulos = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtCodigoArticulo = New System.Windows.Forms.TextBox()
        Me.BtnBuscarArticulo = New System.Windows.Forms.Button()
        Me.TxtNombreArticulo = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CmbCantidad = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtUnidadVta = New System.Windows.Forms.TextBox()
        Me.cmdAgregaaArt = New System.Windows.Forms.Button()
        Me.cmdQuitarArt = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtCosto = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CboIVA = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtImporte = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtImpIva = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtSubTotal = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCostoMin = New System.Windows.Forms.TextBox()
        Me.txtCostoMax = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtDivision = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtDepto = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtFamilia = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtExistencia = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtPedida = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDisponible = New System.Windows.Forms.TextBox()
        Me.txtInventariable = New System.Windows.Forms.TextBox()
        Me.GridArti = New System.Windows.Forms.DataGridView()
        Me.TabConsulta = New System.Windows.Forms.TabPage()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtMovimientoConsulta = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CboSucursalOriConsultaE = New System.Windows.Forms.ComboBox()
        Me.cboSucursalDesConsultaE = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.cmdRefrescar = New System.Windows.Forms.Button()
        Me.BtnActualizar = New System.Windows.Forms.Button()
        Me.btnDesactualizar = New System.Windows.Forms.Button()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.CmdReporteResumido = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.FrameAcciones = New System.Windows.Forms.GroupBox()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.cmdRegresar = New System.Windows.Forms.Button()
        Me.ColRenglon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Articulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UnidadVta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Solicitada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Enviada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Recibida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pendiente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostoUnitario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImpIVA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Importe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PorcDscto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dscto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.subtotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Movimientodet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SSTab.SuspendLayout()
        Me.TabCaptura.SuspendLayout()
        Me.FrameVenta.SuspendLayout()
        Me.gpoEnv.SuspendLayout()
        Me.FrameArticulos.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabConsulta.SuspendLayout()
        Me.FrameConsultas.SuspendLayout()
        Me.FrameAcciones.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSTab
        '
        Me.SSTab.Controls.Add(Me.TabCaptura)
        Me.SSTab.Controls.Add(Me.TabConsulta)
        Me.SSTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SSTab.Name = "SSTab"
        Me.SSTab.Size = New System.Drawing.Size(1040, 580)
        Me.SSTab.TabIndex = 0
        '
        'TabCaptura
        '
        Me.TabCaptura.Controls.Add(Me.GridArti)
        Me.TabCaptura.Controls.Add(Me.FrameArticulos)
        Me.TabCaptura.Controls.Add(Me.FrameVenta)
        Me.TabCaptura.Location = New System.Drawing.Point(4, 22)
        Me.TabCaptura.Name = "TabCaptura"
        Me.TabCaptura.Size = New System.Drawing.Size(1032, 554)
        Me.TabCaptura.Text = "Captura"
        '
        'FrameVenta
        '
        Me.FrameVenta.Controls.Add(Me.txtTotImporte)
        Me.FrameVenta.Controls.Add(Me.Label46)
        Me.FrameVenta.Controls.Add(Me.TxtTotImpIva)
        Me.FrameVenta.Controls.Add(Me.TxtTotSubTotal)
        Me.FrameVenta.Controls.Add(Me.Label45)
        Me.FrameVenta.Controls.Add(Me.TxtTotArticulos)
        Me.FrameVenta.Controls.Add(Me.Label44)
        Me.FrameVenta.Controls.Add(Me.TxtTotRenglones)
        Me.FrameVenta.Controls.Add(Me.Label34)
        Me.FrameVenta.Controls.Add(Me.gpoEnv)
        Me.FrameVenta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameVenta.Location = New System.Drawing.Point(3, 3)
        Me.FrameVenta.Name = "FrameVenta"
        Me.FrameVenta.Size = New System.Drawing.Size(1020, 160)
        Me.FrameVenta.TabIndex = 0
        '
        'gpoEnv
        '
        Me.gpoEnv.Controls.Add(Me.txtComentarios)
        Me.gpoEnv.Controls.Add(Me.Label5)
        Me.gpoEnv.Controls.Add(Me.TxtConcepto)
        Me.gpoEnv.Controls.Add(Me.Label8)
        Me.gpoEnv.Controls.Add(Me.txtSucDestino)
        Me.gpoEnv.Controls.Add(Me.txtSucOrigen)
        Me.gpoEnv.Controls.Add(Me.chkTodas)
        Me.gpoEnv.Controls.Add(Me.cboDestino)
        Me.gpoEnv.Controls.Add(Me.Label3)
        Me.gpoEnv.Controls.Add(Me.cboOrigen)
        Me.gpoEnv.Controls.Add(Me.Label9)
        Me.gpoEnv.Controls.Add(Me.DpFecha)
        Me.gpoEnv.Controls.Add(Me.Label36)
        Me.gpoEnv.Controls.Add(Me.txtTipo)
        Me.gpoEnv.Controls.Add(Me.txtFolio)
        Me.gpoEnv.Controls.Add(Me.Label37)
        Me.gpoEnv.Controls.Add(Me.txtMovimiento)
        Me.gpoEnv.Controls.Add(Me.Label27)
        Me.gpoEnv.Location = New System.Drawing.Point(5, 10)
        Me.gpoEnv.Name = "gpoEnv"
        Me.gpoEnv.Size = New System.Drawing.Size(700, 145)
        Me.gpoEnv.TabIndex = 0
        Me.gpoEnv.Text = "SOLICITUD TRASPASO"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(60, 13)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Movimiento"
        Me.Label27.AutoSize = True
        '
        'txtMovimiento
        '
        Me.txtMovimiento.Location = New System.Drawing.Point(90, 17)
        Me.txtMovimiento.Name = "txtMovimiento"
        Me.txtMovimiento.Size = New System.Drawing.Size(120, 20)
        Me.txtMovimiento.TabIndex = 1
        Me.txtMovimiento.ReadOnly = True
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(220, 20)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(30, 13)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "Folio"
        Me.Label37.AutoSize = True
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(255, 17)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(80, 20)
        Me.txtFolio.TabIndex = 3
        Me.txtFolio.ReadOnly = True
        '
        'txtTipo
        '
        Me.txtTipo.Location = New System.Drawing.Point(345, 17)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(80, 20)
        Me.txtTipo.TabIndex = 4
        Me.txtTipo.ReadOnly = True
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(440, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(40, 13)
        Me.Label36.TabIndex = 5
        Me.Label36.Text = "Fecha"
        Me.Label36.AutoSize = True
        '
        'DpFecha
        '
        Me.DpFecha.Location = New System.Drawing.Point(490, 17)
        Me.DpFecha.Name = "DpFecha"
        Me.DpFecha.Size = New System.Drawing.Size(200, 20)
        Me.DpFecha.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Origen"
        Me.Label9.AutoSize = True
        '
        'cboOrigen
        '
        Me.cboOrigen.Location = New System.Drawing.Point(90, 45)
        Me.cboOrigen.Name = "cboOrigen"
        Me.cboOrigen.Size = New System.Drawing.Size(150, 21)
        Me.cboOrigen.TabIndex = 8
        Me.cboOrigen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrigen.FormattingEnabled = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(255, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Destino"
        Me.Label3.AutoSize = True
        '
        'cboDestino
        '
        Me.cboDestino.Location = New System.Drawing.Point(305, 45)
        Me.cboDestino.Name = "cboDestino"
        Me.cboDestino.Size = New System.Drawing.Size(150, 21)
        Me.cboDestino.TabIndex = 10
        Me.cboDestino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDestino.FormattingEnabled = True
        '
        'chkTodas
        '
        Me.chkTodas.Location = New System.Drawing.Point(470, 47)
        Me.chkTodas.Name = "chkTodas"
        Me.chkTodas.Size = New System.Drawing.Size(140, 17)
        Me.chkTodas.TabIndex = 11
        Me.chkTodas.Text = "Todas las sucursales"
        Me.chkTodas.AutoSize = True
        Me.chkTodas.Enabled = False
        Me.chkTodas.UseVisualStyleBackColor = True
        '
        'txtSucOrigen
        '
        Me.txtSucOrigen.Location = New System.Drawing.Point(615, 45)
        Me.txtSucOrigen.Name = "txtSucOrigen"
        Me.txtSucOrigen.Size = New System.Drawing.Size(35, 20)
        Me.txtSucOrigen.TabIndex = 12
        Me.txtSucOrigen.Visible = False
        '
        'txtSucDestino
        '
        Me.txtSucDestino.Location = New System.Drawing.Point(655, 45)
        Me.txtSucDestino.Name = "txtSucDestino"
        Me.txtSucDestino.Size = New System.Drawing.Size(35, 20)
        Me.txtSucDestino.TabIndex = 13
        Me.txtSucDestino.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 78)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Concepto"
        Me.Label8.AutoSize = True
        '
        'TxtConcepto
        '
        Me.TxtConcepto.Location = New System.Drawing.Point(90, 75)
        Me.TxtConcepto.Name = "TxtConcepto"
        Me.TxtConcepto.Size = New System.Drawing.Size(600, 20)
        Me.TxtConcepto.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Comentarios"
        Me.Label5.AutoSize = True
        '
        'txtComentarios
        '
        Me.txtComentarios.Location = New System.Drawing.Point(90, 105)
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.Size = New System.Drawing.Size(600, 20)
        Me.txtComentarios.TabIndex = 17
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(720, 23)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(60, 13)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "Renglones"
        Me.Label34.AutoSize = True
        '
        'TxtTotRenglones
        '
        Me.TxtTotRenglones.Location = New System.Drawing.Point(800, 20)
        Me.TxtTotRenglones.Name = "TxtTotRenglones"
        Me.TxtTotRenglones.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotRenglones.TabIndex = 2
        Me.TxtTotRenglones.ReadOnly = True
        Me.TxtTotRenglones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(720, 50)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(55, 13)
        Me.Label44.TabIndex = 3
        Me.Label44.Text = "Articulos"
        Me.Label44.AutoSize = True
        '
        'TxtTotArticulos
        '
        Me.TxtTotArticulos.Location = New System.Drawing.Point(800, 47)
        Me.TxtTotArticulos.Name = "TxtTotArticulos"
        Me.TxtTotArticulos.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotArticulos.TabIndex = 4
        Me.TxtTotArticulos.ReadOnly = True
        Me.TxtTotArticulos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(720, 77)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(75, 13)
        Me.Label45.TabIndex = 5
        Me.Label45.Text = "Subtotal / IVA"
        Me.Label45.AutoSize = True
        '
        'TxtTotSubTotal
        '
        Me.TxtTotSubTotal.Location = New System.Drawing.Point(800, 74)
        Me.TxtTotSubTotal.Name = "TxtTotSubTotal"
        Me.TxtTotSubTotal.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotSubTotal.TabIndex = 6
        Me.TxtTotSubTotal.ReadOnly = True
        Me.TxtTotSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotImpIva
        '
        Me.TxtTotImpIva.Location = New System.Drawing.Point(905, 74)
        Me.TxtTotImpIva.Name = "TxtTotImpIva"
        Me.TxtTotImpIva.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotImpIva.TabIndex = 7
        Me.TxtTotImpIva.ReadOnly = True
        Me.TxtTotImpIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(720, 104)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(35, 13)
        Me.Label46.TabIndex = 8
        Me.Label46.Text = "Total"
        Me.Label46.AutoSize = True
        '
        'txtTotImporte
        '
        Me.txtTotImporte.Location = New System.Drawing.Point(800, 101)
        Me.txtTotImporte.Name = "txtTotImporte"
        Me.txtTotImporte.Size = New System.Drawing.Size(100, 20)
        Me.txtTotImporte.TabIndex = 9
        Me.txtTotImporte.ReadOnly = True
        Me.txtTotImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrameArticulos
        '
        Me.FrameArticulos.Controls.Add(Me.txtInventariable)
        Me.FrameArticulos.Controls.Add(Me.txtDisponible)
        Me.FrameArticulos.Controls.Add(Me.Label20)
        Me.FrameArticulos.Controls.Add(Me.txtPedida)
        Me.FrameArticulos.Controls.Add(Me.Label35)
        Me.FrameArticulos.Controls.Add(Me.TxtExistencia)
        Me.FrameArticulos.Controls.Add(Me.Label19)
        Me.FrameArticulos.Controls.Add(Me.txtFamilia)
        Me.FrameArticulos.Controls.Add(Me.Label51)
        Me.FrameArticulos.Controls.Add(Me.txtDepto)
        Me.FrameArticulos.Controls.Add(Me.Label50)
        Me.FrameArticulos.Controls.Add(Me.txtDivision)
        Me.FrameArticulos.Controls.Add(Me.Label49)
        Me.FrameArticulos.Controls.Add(Me.Panel1)
        Me.FrameArticulos.Controls.Add(Me.TxtSubTotal)
        Me.FrameArticulos.Controls.Add(Me.Label17)
        Me.FrameArticulos.Controls.Add(Me.TxtImpIva)
        Me.FrameArticulos.Controls.Add(Me.Label15)
        Me.FrameArticulos.Controls.Add(Me.TxtImporte)
        Me.FrameArticulos.Controls.Add(Me.Label12)
        Me.FrameArticulos.Controls.Add(Me.CboIVA)
        Me.FrameArticulos.Controls.Add(Me.Label10)
        Me.FrameArticulos.Controls.Add(Me.TxtCosto)
        Me.FrameArticulos.Controls.Add(Me.Label11)
        Me.FrameArticulos.Controls.Add(Me.cmdQuitarArt)
        Me.FrameArticulos.Controls.Add(Me.cmdAgregaaArt)
        Me.FrameArticulos.Controls.Add(Me.TxtUnidadVta)
        Me.FrameArticulos.Controls.Add(Me.Label42)
        Me.FrameArticulos.Controls.Add(Me.CmbCantidad)
        Me.FrameArticulos.Controls.Add(Me.Label22)
        Me.FrameArticulos.Controls.Add(Me.TxtNombreArticulo)
        Me.FrameArticulos.Controls.Add(Me.BtnBuscarArticulo)
        Me.FrameArticulos.Controls.Add(Me.TxtCodigoArticulo)
        Me.FrameArticulos.Controls.Add(Me.Label16)
        Me.FrameArticulos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameArticulos.Location = New System.Drawing.Point(3, 165)
        Me.FrameArticulos.Name = "FrameArticulos"
        Me.FrameArticulos.Size = New System.Drawing.Size(1020, 112)
        Me.FrameArticulos.TabIndex = 1
        Me.FrameArticulos.Text = "Articulos"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Articulo"
        Me.Label16.AutoSize = True
        '
        'TxtCodigoArticulo
        '
        Me.TxtCodigoArticulo.Location = New System.Drawing.Point(70, 19)
        Me.TxtCodigoArticulo.Name = "TxtCodigoArticulo"
        Me.TxtCodigoArticulo.Size = New System.Drawing.Size(90, 20)
        Me.TxtCodigoArticulo.TabIndex = 1
        '
        'BtnBuscarArticulo
        '
        Me.BtnBuscarArticulo.Location = New System.Drawing.Point(165, 17)
        Me.BtnBuscarArticulo.Name = "BtnBuscarArticulo"
        Me.BtnBuscarArticulo.Size = New System.Drawing.Size(30, 23)
        Me.BtnBuscarArticulo.TabIndex = 2
        Me.BtnBuscarArticulo.Text = "..."
        Me.BtnBuscarArticulo.UseVisualStyleBackColor = True
        '
        'TxtNombreArticulo
        '
        Me.TxtNombreArticulo.Location = New System.Drawing.Point(200, 19)
        Me.TxtNombreArticulo.Name = "TxtNombreArticulo"
        Me.TxtNombreArticulo.Size = New System.Drawing.Size(300, 20)
        Me.TxtNombreArticulo.TabIndex = 3
        Me.TxtNombreArticulo.ReadOnly = True
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(510, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Cantidad"
        Me.Label22.AutoSize = True
        '
        'CmbCantidad
        '
        Me.CmbCantidad.Location = New System.Drawing.Point(570, 19)
        Me.CmbCantidad.Name = "CmbCantidad"
        Me.CmbCantidad.Size = New System.Drawing.Size(70, 21)
        Me.CmbCantidad.TabIndex = 5
        Me.CmbCantidad.FormattingEnabled = True
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(650, 22)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(40, 13)
        Me.Label42.TabIndex = 6
        Me.Label42.Text = "Unidad"
        Me.Label42.AutoSize = True
        '
        'TxtUnidadVta
        '
        Me.TxtUnidadVta.Location = New System.Drawing.Point(700, 19)
        Me.TxtUnidadVta.Name = "TxtUnidadVta"
        Me.TxtUnidadVta.Size = New System.Drawing.Size(80, 20)
        Me.TxtUnidadVta.TabIndex = 7
        Me.TxtUnidadVta.ReadOnly = True
        '
        'cmdAgregaaArt
        '
        Me.cmdAgregaaArt.Location = New System.Drawing.Point(800, 15)
        Me.cmdAgregaaArt.Name = "cmdAgregaaArt"
        Me.cmdAgregaaArt.Size = New System.Drawing.Size(90, 27)
        Me.cmdAgregaaArt.TabIndex = 8
        Me.cmdAgregaaArt.Text = "Agregar"
        Me.cmdAgregaaArt.UseVisualStyleBackColor = True
        '
        'cmdQuitarArt
        '
        Me.cmdQuitarArt.Location = New System.Drawing.Point(900, 15)
        Me.cmdQuitarArt.Name = "cmdQuitarArt"
        Me.cmdQuitarArt.Size = New System.Drawing.Size(90, 27)
        Me.cmdQuitarArt.TabIndex = 9
        Me.cmdQuitarArt.Text = "Quitar"
        Me.cmdQuitarArt.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Costo"
        Me.Label11.AutoSize = True
        '
        'TxtCosto
        '
        Me.TxtCosto.Location = New System.Drawing.Point(70, 49)
        Me.TxtCosto.Name = "TxtCosto"
        Me.TxtCosto.Size = New System.Drawing.Size(80, 20)
        Me.TxtCosto.TabIndex = 11
        Me.TxtCosto.ReadOnly = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(160, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(25, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "IVA"
        Me.Label10.AutoSize = True
        '
        'CboIVA
        '
        Me.CboIVA.Location = New System.Drawing.Point(195, 49)
        Me.CboIVA.Name = "CboIVA"
        Me.CboIVA.Size = New System.Drawing.Size(60, 21)
        Me.CboIVA.TabIndex = 13
        Me.CboIVA.FormattingEnabled = True
        Me.CboIVA.Items.AddRange(New Object() {"0", "8", "16"})
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(265, 52)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Importe"
        Me.Label12.AutoSize = True
        '
        'TxtImporte
        '
        Me.TxtImporte.Location = New System.Drawing.Point(315, 49)
        Me.TxtImporte.Name = "TxtImporte"
        Me.TxtImporte.Size = New System.Drawing.Size(80, 20)
        Me.TxtImporte.TabIndex = 15
        Me.TxtImporte.ReadOnly = True
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(405, 52)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 13)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Imp. IVA"
        Me.Label15.AutoSize = True
        '
        'TxtImpIva
        '
        Me.TxtImpIva.Location = New System.Drawing.Point(460, 49)
        Me.TxtImpIva.Name = "TxtImpIva"
        Me.TxtImpIva.Size = New System.Drawing.Size(80, 20)
        Me.TxtImpIva.TabIndex = 17
        Me.TxtImpIva.ReadOnly = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(550, 52)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Total"
        Me.Label17.AutoSize = True
        '
        'TxtSubTotal
        '
        Me.TxtSubTotal.Location = New System.Drawing.Point(590, 49)
        Me.TxtSubTotal.Name = "TxtSubTotal"
        Me.TxtSubTotal.Size = New System.Drawing.Size(90, 20)
        Me.TxtSubTotal.TabIndex = 19
        Me.TxtSubTotal.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtCostoMax)
        Me.Panel1.Controls.Add(Me.txtCostoMin)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(690, 46)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(320, 26)
        Me.Panel1.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Costo Min / Max"
        Me.Label1.AutoSize = True
        '
        'txtCostoMin
        '
        Me.txtCostoMin.Location = New System.Drawing.Point(95, 3)
        Me.txtCostoMin.Name = "txtCostoMin"
        Me.txtCostoMin.Size = New System.Drawing.Size(80, 20)
        Me.txtCostoMin.TabIndex = 1
        Me.txtCostoMin.ReadOnly = True
        '
        'txtCostoMax
        '
        Me.txtCostoMax.Location = New System.Drawing.Point(180, 3)
        Me.txtCostoMax.Name = "txtCostoMax"
        Me.txtCostoMax.Size = New System.Drawing.Size(80, 20)
        Me.txtCostoMax.TabIndex = 2
        Me.txtCostoMax.ReadOnly = True
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(8, 82)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(45, 13)
        Me.Label49.TabIndex = 21
        Me.Label49.Text = "Division"
        Me.Label49.AutoSize = True
        '
        'txtDivision
        '
        Me.txtDivision.Location = New System.Drawing.Point(70, 79)
        Me.txtDivision.Name = "txtDivision"
        Me.txtDivision.Size = New System.Drawing.Size(80, 20)
        Me.txtDivision.TabIndex = 22
        Me.txtDivision.ReadOnly = True
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(160, 82)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(40, 13)
        Me.Label50.TabIndex = 23
        Me.Label50.Text = "Depto"
        Me.Label50.AutoSize = True
        '
        'txtDepto
        '
        Me.txtDepto.Location = New System.Drawing.Point(205, 79)
        Me.txtDepto.Name = "txtDepto"
        Me.txtDepto.Size = New System.Drawing.Size(80, 20)
        Me.txtDepto.TabIndex = 24
        Me.txtDepto.ReadOnly = True
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(295, 82)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(40, 13)
        Me.Label51.TabIndex = 25
        Me.Label51.Text = "Familia"
        Me.Label51.AutoSize = True
        '
        'txtFamilia
        '
        Me.txtFamilia.Location = New System.Drawing.Point(340, 79)
        Me.txtFamilia.Name = "txtFamilia"
        Me.txtFamilia.Size = New System.Drawing.Size(80, 20)
        Me.txtFamilia.TabIndex = 26
        Me.txtFamilia.ReadOnly = True
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(430, 82)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(55, 13)
        Me.Label19.TabIndex = 27
        Me.Label19.Text = "Existencia"
        Me.Label19.AutoSize = True
        '
        'TxtExistencia
        '
        Me.TxtExistencia.Location = New System.Drawing.Point(490, 79)
        Me.TxtExistencia.Name = "TxtExistencia"
        Me.TxtExistencia.Size = New System.Drawing.Size(70, 20)
        Me.TxtExistencia.TabIndex = 28
        Me.TxtExistencia.ReadOnly = True
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(570, 82)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(40, 13)
        Me.Label35.TabIndex = 29
        Me.Label35.Text = "Pedida"
        Me.Label35.AutoSize = True
        '
        'txtPedida
        '
        Me.txtPedida.Location = New System.Drawing.Point(615, 79)
        Me.txtPedida.Name = "txtPedida"
        Me.txtPedida.Size = New System.Drawing.Size(70, 20)
        Me.txtPedida.TabIndex = 30
        Me.txtPedida.ReadOnly = True
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(695, 82)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(55, 13)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "Disponible"
        Me.Label20.AutoSize = True
        '
        'txtDisponible
        '
        Me.txtDisponible.Location = New System.Drawing.Point(755, 79)
        Me.txtDisponible.Name = "txtDisponible"
        Me.txtDisponible.Size = New System.Drawing.Size(70, 20)
        Me.txtDisponible.TabIndex = 32
        Me.txtDisponible.ReadOnly = True
        '
        'txtInventariable
        '
        Me.txtInventariable.Location = New System.Drawing.Point(835, 79)
        Me.txtInventariable.Name = "txtInventariable"
        Me.txtInventariable.Size = New System.Drawing.Size(30, 20)
        Me.txtInventariable.TabIndex = 33
        Me.txtInventariable.ReadOnly = True
        Me.txtInventariable.Visible = False
        '
        'GridArti
        '
        Me.GridArti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColRenglon, Me.Articulo, Me.Descripcion, Me.UnidadVta, Me.Solicitada, Me.Enviada, Me.Recibida, Me.Pendiente, Me.CostoUnitario, Me.iva, Me.ImpIVA, Me.Importe, Me.PorcDscto, Me.Dscto, Me.subtotal, Me.Movimientodet})
        Me.GridArti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridArti.Location = New System.Drawing.Point(3, 280)
        Me.GridArti.Name = "GridArti"
        Me.GridArti.Size = New System.Drawing.Size(1020, 260)
        Me.GridArti.TabIndex = 2
        Me.GridArti.AllowUserToAddRows = False
        Me.GridArti.AllowUserToDeleteRows = False
        Me.GridArti.AutoGenerateColumns = False
        Me.GridArti.MultiSelect = False
        '
        'TabConsulta
        '
        Me.TabConsulta.Controls.Add(Me.FrameConsultas)
        Me.TabConsulta.Location = New System.Drawing.Point(4, 22)
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Size = New System.Drawing.Size(1032, 554)
        Me.TabConsulta.Text = "Consulta"
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Controls.Add(Me.Barra)
        Me.FrameConsultas.Controls.Add(Me.Button1)
        Me.FrameConsultas.Controls.Add(Me.CmdReporteResumido)
        Me.FrameConsultas.Controls.Add(Me.BtnExportarAExcel)
        Me.FrameConsultas.Controls.Add(Me.btnDesactualizar)
        Me.FrameConsultas.Controls.Add(Me.BtnActualizar)
        Me.FrameConsultas.Controls.Add(Me.cmdRefrescar)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label6)
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        Me.FrameConsultas.Controls.Add(Me.Label4)
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        Me.FrameConsultas.Controls.Add(Me.Label14)
        Me.FrameConsultas.Controls.Add(Me.cboSucursalDesConsultaE)
        Me.FrameConsultas.Controls.Add(Me.CboSucursalOriConsultaE)
        Me.FrameConsultas.Controls.Add(Me.Label23)
        Me.FrameConsultas.Controls.Add(Me.txtMovimientoConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label47)
        Me.FrameConsultas.Location = New System.Drawing.Point(3, 3)
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Size = New System.Drawing.Size(1020, 120)
        Me.FrameConsultas.TabIndex = 0
        Me.FrameConsultas.Text = "Consultas"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(10, 25)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(60, 13)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "Movimiento"
        Me.Label47.AutoSize = True
        '
        'txtMovimientoConsulta
        '
        Me.txtMovimientoConsulta.Location = New System.Drawing.Point(80, 22)
        Me.txtMovimientoConsulta.Name = "txtMovimientoConsulta"
        Me.txtMovimientoConsulta.Size = New System.Drawing.Size(120, 20)
        Me.txtMovimientoConsulta.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(215, 25)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(50, 13)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Sucursal"
        Me.Label23.AutoSize = True
        '
        'CboSucursalOriConsultaE
        '
        Me.CboSucursalOriConsultaE.Location = New System.Drawing.Point(270, 22)
        Me.CboSucursalOriConsultaE.Name = "CboSucursalOriConsultaE"
        Me.CboSucursalOriConsultaE.Size = New System.Drawing.Size(150, 21)
        Me.CboSucursalOriConsultaE.TabIndex = 3
        Me.CboSucursalOriConsultaE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSucursalOriConsultaE.FormattingEnabled = True
        '
        'cboSucursalDesConsultaE
        '
        Me.cboSucursalDesConsultaE.Location = New System.Drawing.Point(430, 22)
        Me.cboSucursalDesConsultaE.Name = "cboSucursalDesConsultaE"
        Me.cboSucursalDesConsultaE.Size = New System.Drawing.Size(150, 21)
        Me.cboSucursalDesConsultaE.TabIndex = 4
        Me.cboSucursalDesConsultaE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSucursalDesConsultaE.FormattingEnabled = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 58)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(30, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Del"
        Me.Label14.AutoSize = True
        '
        'DpFechaIni
        '
        Me.DpFechaIni.Location = New System.Drawing.Point(45, 55)
        Me.DpFechaIni.Name = "DpFechaIni"
        Me.DpFechaIni.Size = New System.Drawing.Size(190, 20)
        Me.DpFechaIni.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(245, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Al"
        Me.Label4.AutoSize = True
        '
        'DpFechaFin
        '
        Me.DpFechaFin.Location = New System.Drawing.Point(270, 55)
        Me.DpFechaFin.Name = "DpFechaFin"
        Me.DpFechaFin.Size = New System.Drawing.Size(190, 20)
        Me.DpFechaFin.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(475, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Estatus"
        Me.Label6.AutoSize = True
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(525, 55)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(130, 21)
        Me.CboEstatusConsulta.TabIndex = 10
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.FormattingEnabled = True
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(680, 18)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Size = New System.Drawing.Size(90, 30)
        Me.cmdRefrescar.TabIndex = 11
        Me.cmdRefrescar.Text = "Refrescar"
        Me.cmdRefrescar.UseVisualStyleBackColor = True
        '
        'BtnActualizar
        '
        Me.BtnActualizar.Location = New System.Drawing.Point(775, 18)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Size = New System.Drawing.Size(90, 30)
        Me.BtnActualizar.TabIndex = 12
        Me.BtnActualizar.Text = "Actualizar"
        Me.BtnActualizar.UseVisualStyleBackColor = True
        '
        'btnDesactualizar
        '
        Me.btnDesactualizar.Location = New System.Drawing.Point(870, 18)
        Me.btnDesactualizar.Name = "btnDesactualizar"
        Me.btnDesactualizar.Size = New System.Drawing.Size(90, 30)
        Me.btnDesactualizar.TabIndex = 13
        Me.btnDesactualizar.Text = "Desactualizar"
        Me.btnDesactualizar.UseVisualStyleBackColor = True
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(680, 52)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(90, 30)
        Me.BtnExportarAExcel.TabIndex = 14
        Me.BtnExportarAExcel.Text = "Excel"
        Me.BtnExportarAExcel.UseVisualStyleBackColor = True
        '
        'CmdReporteResumido
        '
        Me.CmdReporteResumido.Location = New System.Drawing.Point(775, 52)
        Me.CmdReporteResumido.Name = "CmdReporteResumido"
        Me.CmdReporteResumido.Size = New System.Drawing.Size(90, 30)
        Me.CmdReporteResumido.TabIndex = 15
        Me.CmdReporteResumido.Text = "Imprimir"
        Me.CmdReporteResumido.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(870, 52)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 30)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(10, 90)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(1000, 15)
        Me.Barra.TabIndex = 17
        '
        'FrameAcciones
        '
        Me.FrameAcciones.Controls.Add(Me.cmdRegresar)
        Me.FrameAcciones.Controls.Add(Me.CmdCancela)
        Me.FrameAcciones.Controls.Add(Me.CmdAceptar)
        Me.FrameAcciones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FrameAcciones.Name = "FrameAcciones"
        Me.FrameAcciones.Size = New System.Drawing.Size(1040, 60)
        Me.FrameAcciones.TabIndex = 1
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(10, 18)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(100, 32)
        Me.CmdAceptar.TabIndex = 0
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancela
        '
        Me.CmdCancela.Location = New System.Drawing.Point(115, 18)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(100, 32)
        Me.CmdCancela.TabIndex = 1
        Me.CmdCancela.Text = "Cancelar"
        Me.CmdCancela.UseVisualStyleBackColor = True
        '
        'cmdRegresar
        '
        Me.cmdRegresar.Location = New System.Drawing.Point(220, 18)
        Me.cmdRegresar.Name = "cmdRegresar"
        Me.cmdRegresar.Size = New System.Drawing.Size(100, 32)
        Me.cmdRegresar.TabIndex = 2
        Me.cmdRegresar.Text = "Regresar"
        Me.cmdRegresar.UseVisualStyleBackColor = True
        '
        'ColRenglon
        '
        Me.ColRenglon.HeaderText = "Renglon"
        Me.ColRenglon.Name = "ColRenglon"
        Me.ColRenglon.DataPropertyName = "Renglon"
        Me.ColRenglon.ReadOnly = True
        Me.ColRenglon.Width = 60
        '
        'Articulo
        '
        Me.Articulo.HeaderText = "Articulo"
        Me.Articulo.Name = "Articulo"
        Me.Articulo.DataPropertyName = "Articulo"
        Me.Articulo.ReadOnly = True
        Me.Articulo.Width = 80
        '
        'Descripcion
        '
        Me.Descripcion.HeaderText = "Descripcion"
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.DataPropertyName = "Descripcion"
        Me.Descripcion.ReadOnly = True
        Me.Descripcion.Width = 250
        '
        'UnidadVta
        '
        Me.UnidadVta.HeaderText = "Unidad"
        Me.UnidadVta.Name = "UnidadVta"
        Me.UnidadVta.DataPropertyName = "unidadvta"
        Me.UnidadVta.ReadOnly = True
        Me.UnidadVta.Width = 70
        '
        'Solicitada
        '
        Me.Solicitada.HeaderText = "Solicitada"
        Me.Solicitada.Name = "Solicitada"
        Me.Solicitada.DataPropertyName = "solicitada"
        Me.Solicitada.ReadOnly = True
        Me.Solicitada.Width = 70
        '
        'Enviada
        '
        Me.Enviada.HeaderText = "Enviada"
        Me.Enviada.Name = "Enviada"
        Me.Enviada.DataPropertyName = "enviada"
        Me.Enviada.ReadOnly = True
        Me.Enviada.Width = 70
        '
        'Recibida
        '
        Me.Recibida.HeaderText = "Recibida"
        Me.Recibida.Name = "Recibida"
        Me.Recibida.DataPropertyName = "recibida"
        Me.Recibida.ReadOnly = True
        Me.Recibida.Width = 70
        '
        'Pendiente
        '
        Me.Pendiente.HeaderText = "Pendiente"
        Me.Pendiente.Name = "Pendiente"
        Me.Pendiente.DataPropertyName = "pendiente"
        Me.Pendiente.ReadOnly = True
        Me.Pendiente.Width = 70
        '
        'CostoUnitario
        '
        Me.CostoUnitario.HeaderText = "Costo"
        Me.CostoUnitario.Name = "CostoUnitario"
        Me.CostoUnitario.DataPropertyName = "costo"
        Me.CostoUnitario.ReadOnly = True
        Me.CostoUnitario.Width = 80
        '
        'iva
        '
        Me.iva.HeaderText = "% IVA"
        Me.iva.Name = "iva"
        Me.iva.DataPropertyName = "iva"
        Me.iva.ReadOnly = True
        Me.iva.Width = 50
        '
        'ImpIVA
        '
        Me.ImpIVA.HeaderText = "IVA"
        Me.ImpIVA.Name = "ImpIVA"
        Me.ImpIVA.DataPropertyName = "impiva"
        Me.ImpIVA.ReadOnly = True
        Me.ImpIVA.Width = 70
        '
        'Importe
        '
        Me.Importe.HeaderText = "Importe"
        Me.Importe.Name = "Importe"
        Me.Importe.DataPropertyName = "importe"
        Me.Importe.ReadOnly = True
        Me.Importe.Width = 80
        '
        'PorcDscto
        '
        Me.PorcDscto.HeaderText = "% Dscto"
        Me.PorcDscto.Name = "PorcDscto"
        Me.PorcDscto.DataPropertyName = "porcdscto"
        Me.PorcDscto.ReadOnly = True
        Me.PorcDscto.Width = 50
        '
        'Dscto
        '
        Me.Dscto.HeaderText = "Dscto"
        Me.Dscto.Name = "Dscto"
        Me.Dscto.DataPropertyName = "dscto"
        Me.Dscto.ReadOnly = True
        Me.Dscto.Width = 60
        '
        'subtotal
        '
        Me.subtotal.HeaderText = "Total"
        Me.subtotal.Name = "subtotal"
        Me.subtotal.DataPropertyName = "subtotal"
        Me.subtotal.ReadOnly = True
        Me.subtotal.Width = 80
        '
        'Movimientodet
        '
        Me.Movimientodet.HeaderText = "Movimiento"
        Me.Movimientodet.Name = "Movimientodet"
        Me.Movimientodet.DataPropertyName = "Movimiento"
        Me.Movimientodet.ReadOnly = True
        Me.Movimientodet.Width = 90
        '
        'FrmTraspasosDet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1040, 640)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Traspaso"
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.FrameAcciones)
        Me.Name = "FrmTraspasosDet"
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameAcciones.ResumeLayout(False)
        Me.FrameAcciones.PerformLayout()
        Me.FrameConsultas.ResumeLayout(False)
        Me.FrameConsultas.PerformLayout()
        Me.TabConsulta.ResumeLayout(False)
        Me.TabConsulta.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FrameArticulos.ResumeLayout(False)
        Me.FrameArticulos.PerformLayout()
        Me.gpoEnv.ResumeLayout(False)
        Me.gpoEnv.PerformLayout()
        Me.FrameVenta.ResumeLayout(False)
        Me.FrameVenta.PerformLayout()
        Me.TabCaptura.ResumeLayout(False)
        Me.TabCaptura.PerformLayout()
        Me.SSTab.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
