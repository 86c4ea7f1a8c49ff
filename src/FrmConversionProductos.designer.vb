Partial Class FrmConversionProductos
    Inherits System.Windows.Forms.Form

    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtFamiliaS As System.Windows.Forms.TextBox
    Friend WithEvents FrameArticulos As System.Windows.Forms.GroupBox
    Public WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtDeptoS As System.Windows.Forms.TextBox
    Friend WithEvents txtDivisionS As System.Windows.Forms.TextBox
    Friend WithEvents TxtUnidadVtaS As System.Windows.Forms.TextBox
    Friend WithEvents CmbCantidadS As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtNombreArticuloS As System.Windows.Forms.TextBox
    Private WithEvents BtnBuscarArticuloS As System.Windows.Forms.Button
    Private WithEvents cmdAgregaaArt As System.Windows.Forms.Button
    Friend WithEvents TxtArticuloS As System.Windows.Forms.TextBox
    Private WithEvents cmdQuitarArt As System.Windows.Forms.Button
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtInventariableS As System.Windows.Forms.TextBox
    Friend WithEvents Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Friend WithEvents FrameVenta As System.Windows.Forms.GroupBox
    Friend WithEvents txtTipo As System.Windows.Forms.TextBox
    Friend WithEvents TxtConcepto As System.Windows.Forms.TextBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cboOrigen As System.Windows.Forms.ComboBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtFolio As System.Windows.Forms.TextBox
    Friend WithEvents txtMovimiento As System.Windows.Forms.TextBox
    Friend WithEvents DpFecha As System.Windows.Forms.DateTimePicker
    Public WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TxtTotRenglones As System.Windows.Forms.TextBox
    Friend WithEvents txtEntrada As System.Windows.Forms.TextBox
    Friend WithEvents TabCaptura As System.Windows.Forms.TabPage
    Friend WithEvents GridArti As DataGridView
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Private WithEvents CmdReporteResumido As Button
    Private WithEvents BtnActualizar As Button
    Private WithEvents BtnExportarAExcel As Button
    Friend WithEvents CboSucursal As ComboBox
    Friend WithEvents CboUsuarios As ComboBox
    Public WithEvents Label2 As Label
    Friend WithEvents Barra As ProgressBar
    Public WithEvents Label14 As Label
    Public WithEvents Label4 As Label
    Friend WithEvents DpFechaFin As DateTimePicker
    Friend WithEvents DpFechaIni As DateTimePicker
    Friend WithEvents TabConsulta As TabPage
    Friend WithEvents FrameConsultas As GroupBox
    Friend WithEvents txtMovimientoConsulta As TextBox
    Friend WithEvents Label47 As Label
    Public WithEvents Label23 As Label
    Friend WithEvents CboEstatusConsulta As ComboBox
    Public WithEvents Label6 As Label
    Private WithEvents cmdRefrescar As Button
    Friend WithEvents Grid As DataGridView
    Friend WithEvents SSTab As TabControl
    Private WithEvents cmdModificar As Button
    Private WithEvents cmdNuevo As Button
    Private WithEvents CmdSalir As Button
    Private WithEvents CmdCancela As Button
    Private WithEvents CmdAceptar As Button
    Private WithEvents cmdEliminar As Button
    Private WithEvents cmdConsultar As Button
    Friend WithEvents FrameAcciones As GroupBox
    Friend WithEvents gpoEnv As GroupBox
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.BtnBuscarArticuloE = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtFamiliaS = New System.Windows.Forms.TextBox()
        Me.FrameArticulos = New System.Windows.Forms.GroupBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtDeptoS = New System.Windows.Forms.TextBox()
        Me.txtDivisionS = New System.Windows.Forms.TextBox()
        Me.TxtUnidadVtaS = New System.Windows.Forms.TextBox()
        Me.CmbCantidadS = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtNombreArticuloS = New System.Windows.Forms.TextBox()
        Me.BtnBuscarArticuloS = New System.Windows.Forms.Button()
        Me.cmdAgregaaArt = New System.Windows.Forms.Button()
        Me.TxtArticuloS = New System.Windows.Forms.TextBox()
        Me.cmdQuitarArt = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtInventariableS = New System.Windows.Forms.TextBox()
        Me.FrameVenta = New System.Windows.Forms.GroupBox()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.TxtConcepto = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cboOrigen = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.txtMovimiento = New System.Windows.Forms.TextBox()
        Me.DpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtTotRenglones = New System.Windows.Forms.TextBox()
        Me.txtEntrada = New System.Windows.Forms.TextBox()
        Me.TabCaptura = New System.Windows.Forms.TabPage()
        Me.GridArti = New System.Windows.Forms.DataGridView()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.CmdReporteResumido = New System.Windows.Forms.Button()
        Me.BtnActualizar = New System.Windows.Forms.Button()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.CboSucursal = New System.Windows.Forms.ComboBox()
        Me.CboUsuarios = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.DpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.TabConsulta = New System.Windows.Forms.TabPage()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.txtMovimientoConsulta = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdRefrescar = New System.Windows.Forms.Button()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdConsultar = New System.Windows.Forms.Button()
        Me.FrameAcciones = New System.Windows.Forms.GroupBox()
        Me.gpoEnv = New System.Windows.Forms.GroupBox()
        Me.TxtExistenciaS = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtNombreArticuloE = New System.Windows.Forms.TextBox()
        Me.TxtArticuloE = New System.Windows.Forms.TextBox()
        Me.txtFamiliaE = New System.Windows.Forms.TextBox()
        Me.txtDeptoE = New System.Windows.Forms.TextBox()
        Me.txtDivisionE = New System.Windows.Forms.TextBox()
        Me.txtInventariableE = New System.Windows.Forms.TextBox()
        Me.TxtExistenciaE = New System.Windows.Forms.TextBox()
        Me.TxtUnidadVtaE = New System.Windows.Forms.TextBox()
        Me.CmbCantidadE = New System.Windows.Forms.ComboBox()
        Me.txtSalida = New System.Windows.Forms.TextBox()
        Me.txtCostoE = New System.Windows.Forms.TextBox()
        Me.txtCostoS = New System.Windows.Forms.TextBox()
        Me.ColSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipoMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidadArtS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidadArtE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ArticuloS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RenglonS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CantidadS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostoS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ArticuloE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RenglonE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CantidadE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostoE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Movimientodet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        '
        'SSTab
        '
        Me.SSTab.Location = New System.Drawing.Point(4, 4)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.Size = New System.Drawing.Size(984, 560)
        Me.SSTab.TabIndex = 0
        Me.Controls.Add(Me.SSTab)
        '
        'FrameAcciones
        '
        Me.FrameAcciones.Location = New System.Drawing.Point(4, 528)
        Me.FrameAcciones.Name = "FrameAcciones"
        Me.FrameAcciones.Size = New System.Drawing.Size(984, 60)
        Me.FrameAcciones.Text = "Acciones"
        Me.Controls.Add(Me.FrameAcciones)
        '
        'TabConsulta
        '
        Me.TabConsulta.Location = New System.Drawing.Point(8, 20)
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Size = New System.Drawing.Size(967, 494)
        Me.TabConsulta.TabIndex = 1
        Me.TabConsulta.Text = "Consulta"
        Me.SSTab.Controls.Add(Me.TabConsulta)
        '
        'TabCaptura
        '
        Me.TabCaptura.Location = New System.Drawing.Point(8, 560)
        Me.TabCaptura.Name = "TabCaptura"
        Me.TabCaptura.Size = New System.Drawing.Size(967, 494)
        Me.TabCaptura.TabIndex = 2
        Me.TabCaptura.Text = "Captura"
        Me.SSTab.Controls.Add(Me.TabCaptura)
        '
        'FrameVenta
        '
        Me.FrameVenta.Location = New System.Drawing.Point(8, 20)
        Me.FrameVenta.Name = "FrameVenta"
        Me.FrameVenta.Size = New System.Drawing.Size(960, 110)
        Me.FrameVenta.Text = "Movimiento"
        Me.TabCaptura.Controls.Add(Me.FrameVenta)
        '
        'FrameArticulos
        '
        Me.FrameArticulos.Location = New System.Drawing.Point(8, 136)
        Me.FrameArticulos.Name = "FrameArticulos"
        Me.FrameArticulos.Size = New System.Drawing.Size(960, 80)
        Me.FrameArticulos.Text = "Articulo de Salida"
        Me.TabCaptura.Controls.Add(Me.FrameArticulos)
        '
        'gpoEnv
        '
        Me.gpoEnv.Location = New System.Drawing.Point(8, 222)
        Me.gpoEnv.Name = "gpoEnv"
        Me.gpoEnv.Size = New System.Drawing.Size(960, 80)
        Me.gpoEnv.Text = "Articulo de Entrada"
        Me.TabCaptura.Controls.Add(Me.gpoEnv)
        '
        'GridArti
        '
        Me.GridArti.Location = New System.Drawing.Point(8, 308)
        Me.GridArti.Name = "GridArti"
        Me.GridArti.Size = New System.Drawing.Size(960, 180)
        Me.GridArti.TabIndex = 3
        Me.TabCaptura.Controls.Add(Me.GridArti)
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(8, 534)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(10, 10)
        Me.TabCaptura.Controls.Add(Me.Panel1)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(95, 20)
        Me.Label27.Text = "Movimiento"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label27)
        '
        'txtMovimiento
        '
        Me.txtMovimiento.Location = New System.Drawing.Point(109, 20)
        Me.txtMovimiento.Name = "txtMovimiento"
        Me.txtMovimiento.Size = New System.Drawing.Size(130, 20)
        Me.txtMovimiento.TabIndex = 4
        Me.FrameVenta.Controls.Add(Me.txtMovimiento)
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(245, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(95, 20)
        Me.Label36.Text = "Folio"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label36)
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(346, 20)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(130, 20)
        Me.txtFolio.TabIndex = 5
        Me.FrameVenta.Controls.Add(Me.txtFolio)
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(482, 20)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(95, 20)
        Me.Label37.Text = "Tipo"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label37)
        '
        'txtTipo
        '
        Me.txtTipo.Location = New System.Drawing.Point(583, 20)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(130, 20)
        Me.txtTipo.TabIndex = 6
        Me.txtTipo.Text = "CONVER"
        Me.FrameVenta.Controls.Add(Me.txtTipo)
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(719, 20)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(95, 20)
        Me.Label46.Text = "Sucursal"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label46)
        '
        'cboOrigen
        '
        Me.cboOrigen.Location = New System.Drawing.Point(820, 20)
        Me.cboOrigen.Name = "cboOrigen"
        Me.cboOrigen.Size = New System.Drawing.Size(130, 21)
        Me.cboOrigen.TabIndex = 7
        Me.FrameVenta.Controls.Add(Me.cboOrigen)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 20)
        Me.Label9.Text = "Fecha"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label9)
        '
        'DpFecha
        '
        Me.DpFecha.Location = New System.Drawing.Point(109, 47)
        Me.DpFecha.Name = "DpFecha"
        Me.DpFecha.Size = New System.Drawing.Size(130, 20)
        Me.DpFecha.TabIndex = 8
        Me.FrameVenta.Controls.Add(Me.DpFecha)
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(245, 47)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 20)
        Me.Label20.Text = "Concepto"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label20)
        '
        'TxtConcepto
        '
        Me.TxtConcepto.Location = New System.Drawing.Point(346, 47)
        Me.TxtConcepto.Name = "TxtConcepto"
        Me.TxtConcepto.Size = New System.Drawing.Size(400, 20)
        Me.TxtConcepto.TabIndex = 9
        Me.FrameVenta.Controls.Add(Me.TxtConcepto)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 20)
        Me.Label1.Text = "Renglones"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label1)
        '
        'TxtTotRenglones
        '
        Me.TxtTotRenglones.Location = New System.Drawing.Point(109, 73)
        Me.TxtTotRenglones.Name = "TxtTotRenglones"
        Me.TxtTotRenglones.Size = New System.Drawing.Size(130, 20)
        Me.TxtTotRenglones.TabIndex = 10
        Me.FrameVenta.Controls.Add(Me.TxtTotRenglones)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(245, 73)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 20)
        Me.Label12.Text = "Salidas"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label12)
        '
        'txtSalida
        '
        Me.txtSalida.Location = New System.Drawing.Point(346, 73)
        Me.txtSalida.Name = "txtSalida"
        Me.txtSalida.Size = New System.Drawing.Size(130, 20)
        Me.txtSalida.TabIndex = 11
        Me.FrameVenta.Controls.Add(Me.txtSalida)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(482, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 20)
        Me.Label8.Text = "Entradas"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label8)
        '
        'txtEntrada
        '
        Me.txtEntrada.Location = New System.Drawing.Point(583, 73)
        Me.txtEntrada.Name = "txtEntrada"
        Me.txtEntrada.Size = New System.Drawing.Size(130, 20)
        Me.txtEntrada.TabIndex = 12
        Me.FrameVenta.Controls.Add(Me.txtEntrada)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(95, 20)
        Me.Label17.Text = "Articulo"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label17)
        '
        'TxtArticuloS
        '
        Me.TxtArticuloS.Location = New System.Drawing.Point(109, 20)
        Me.TxtArticuloS.Name = "TxtArticuloS"
        Me.TxtArticuloS.Size = New System.Drawing.Size(130, 20)
        Me.TxtArticuloS.TabIndex = 13
        Me.FrameArticulos.Controls.Add(Me.TxtArticuloS)
        '
        'BtnBuscarArticuloS
        '
        Me.BtnBuscarArticuloS.Location = New System.Drawing.Point(245, 20)
        Me.BtnBuscarArticuloS.Name = "BtnBuscarArticuloS"
        Me.BtnBuscarArticuloS.Size = New System.Drawing.Size(95, 27)
        Me.BtnBuscarArticuloS.TabIndex = 14
        Me.BtnBuscarArticuloS.Text = "..."
        Me.FrameArticulos.Controls.Add(Me.BtnBuscarArticuloS)
        '
        'TxtNombreArticuloS
        '
        Me.TxtNombreArticuloS.Location = New System.Drawing.Point(346, 20)
        Me.TxtNombreArticuloS.Name = "TxtNombreArticuloS"
        Me.TxtNombreArticuloS.Size = New System.Drawing.Size(260, 20)
        Me.TxtNombreArticuloS.TabIndex = 15
        Me.FrameArticulos.Controls.Add(Me.TxtNombreArticuloS)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(612, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(95, 20)
        Me.Label22.Text = "Cantidad"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label22)
        '
        'CmbCantidadS
        '
        Me.CmbCantidadS.Location = New System.Drawing.Point(713, 20)
        Me.CmbCantidadS.Name = "CmbCantidadS"
        Me.CmbCantidadS.Size = New System.Drawing.Size(130, 21)
        Me.CmbCantidadS.TabIndex = 16
        Me.FrameArticulos.Controls.Add(Me.CmbCantidadS)
        '
        'cmdAgregaaArt
        '
        Me.cmdAgregaaArt.Location = New System.Drawing.Point(849, 20)
        Me.cmdAgregaaArt.Name = "cmdAgregaaArt"
        Me.cmdAgregaaArt.Size = New System.Drawing.Size(95, 27)
        Me.cmdAgregaaArt.TabIndex = 17
        Me.cmdAgregaaArt.Text = "Agregar"
        Me.FrameArticulos.Controls.Add(Me.cmdAgregaaArt)
        '
        'cmdQuitarArt
        '
        Me.cmdQuitarArt.Location = New System.Drawing.Point(8, 53)
        Me.cmdQuitarArt.Name = "cmdQuitarArt"
        Me.cmdQuitarArt.Size = New System.Drawing.Size(95, 27)
        Me.cmdQuitarArt.TabIndex = 18
        Me.cmdQuitarArt.Text = "Quitar"
        Me.FrameArticulos.Controls.Add(Me.cmdQuitarArt)
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(8, 86)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(95, 20)
        Me.Label42.Text = "Unidad"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label42)
        '
        'TxtUnidadVtaS
        '
        Me.TxtUnidadVtaS.Location = New System.Drawing.Point(109, 86)
        Me.TxtUnidadVtaS.Name = "TxtUnidadVtaS"
        Me.TxtUnidadVtaS.Size = New System.Drawing.Size(130, 20)
        Me.TxtUnidadVtaS.TabIndex = 19
        Me.FrameArticulos.Controls.Add(Me.TxtUnidadVtaS)
        '
        'txtDivisionS
        '
        Me.txtDivisionS.Location = New System.Drawing.Point(245, 86)
        Me.txtDivisionS.Name = "txtDivisionS"
        Me.txtDivisionS.Size = New System.Drawing.Size(130, 20)
        Me.txtDivisionS.TabIndex = 20
        Me.FrameArticulos.Controls.Add(Me.txtDivisionS)
        '
        'txtDeptoS
        '
        Me.txtDeptoS.Location = New System.Drawing.Point(381, 86)
        Me.txtDeptoS.Name = "txtDeptoS"
        Me.txtDeptoS.Size = New System.Drawing.Size(130, 20)
        Me.txtDeptoS.TabIndex = 21
        Me.FrameArticulos.Controls.Add(Me.txtDeptoS)
        '
        'txtFamiliaS
        '
        Me.txtFamiliaS.Location = New System.Drawing.Point(517, 86)
        Me.txtFamiliaS.Name = "txtFamiliaS"
        Me.txtFamiliaS.Size = New System.Drawing.Size(130, 20)
        Me.txtFamiliaS.TabIndex = 22
        Me.FrameArticulos.Controls.Add(Me.txtFamiliaS)
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(653, 86)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(95, 20)
        Me.Label49.Text = "Existencia"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label49)
        '
        'TxtExistenciaS
        '
        Me.TxtExistenciaS.Location = New System.Drawing.Point(754, 86)
        Me.TxtExistenciaS.Name = "TxtExistenciaS"
        Me.TxtExistenciaS.Size = New System.Drawing.Size(130, 20)
        Me.TxtExistenciaS.TabIndex = 23
        Me.FrameArticulos.Controls.Add(Me.TxtExistenciaS)
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(8, 112)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(95, 20)
        Me.Label50.Text = "Costo"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label50)
        '
        'txtCostoS
        '
        Me.txtCostoS.Location = New System.Drawing.Point(109, 112)
        Me.txtCostoS.Name = "txtCostoS"
        Me.txtCostoS.Size = New System.Drawing.Size(130, 20)
        Me.txtCostoS.TabIndex = 24
        Me.FrameArticulos.Controls.Add(Me.txtCostoS)
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(245, 112)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(95, 20)
        Me.Label51.Text = "Inventariable"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label51)
        '
        'txtInventariableS
        '
        Me.txtInventariableS.Location = New System.Drawing.Point(346, 112)
        Me.txtInventariableS.Name = "txtInventariableS"
        Me.txtInventariableS.Size = New System.Drawing.Size(130, 20)
        Me.txtInventariableS.TabIndex = 25
        Me.FrameArticulos.Controls.Add(Me.txtInventariableS)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 20)
        Me.Label10.Text = "Articulo"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.gpoEnv.Controls.Add(Me.Label10)
        '
        'TxtArticuloE
        '
        Me.TxtArticuloE.Location = New System.Drawing.Point(109, 20)
        Me.TxtArticuloE.Name = "TxtArticuloE"
        Me.TxtArticuloE.Size = New System.Drawing.Size(130, 20)
        Me.TxtArticuloE.TabIndex = 26
        Me.gpoEnv.Controls.Add(Me.TxtArticuloE)
        '
        'BtnBuscarArticuloE
        '
        Me.BtnBuscarArticuloE.Location = New System.Drawing.Point(245, 20)
        Me.BtnBuscarArticuloE.Name = "BtnBuscarArticuloE"
        Me.BtnBuscarArticuloE.Size = New System.Drawing.Size(95, 27)
        Me.BtnBuscarArticuloE.TabIndex = 27
        Me.BtnBuscarArticuloE.Text = "..."
        Me.gpoEnv.Controls.Add(Me.BtnBuscarArticuloE)
        '
        'TxtNombreArticuloE
        '
        Me.TxtNombreArticuloE.Location = New System.Drawing.Point(346, 20)
        Me.TxtNombreArticuloE.Name = "TxtNombreArticuloE"
        Me.TxtNombreArticuloE.Size = New System.Drawing.Size(260, 20)
        Me.TxtNombreArticuloE.TabIndex = 28
        Me.gpoEnv.Controls.Add(Me.TxtNombreArticuloE)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(612, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 20)
        Me.Label11.Text = "Cantidad"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.gpoEnv.Controls.Add(Me.Label11)
        '
        'CmbCantidadE
        '
        Me.CmbCantidadE.Location = New System.Drawing.Point(713, 20)
        Me.CmbCantidadE.Name = "CmbCantidadE"
        Me.CmbCantidadE.Size = New System.Drawing.Size(130, 21)
        Me.CmbCantidadE.TabIndex = 29
        Me.gpoEnv.Controls.Add(Me.CmbCantidadE)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 20)
        Me.Label3.Text = "Unidad"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.gpoEnv.Controls.Add(Me.Label3)
        '
        'TxtUnidadVtaE
        '
        Me.TxtUnidadVtaE.Location = New System.Drawing.Point(109, 53)
        Me.TxtUnidadVtaE.Name = "TxtUnidadVtaE"
        Me.TxtUnidadVtaE.Size = New System.Drawing.Size(130, 20)
        Me.TxtUnidadVtaE.TabIndex = 30
        Me.gpoEnv.Controls.Add(Me.TxtUnidadVtaE)
        '
        'txtDivisionE
        '
        Me.txtDivisionE.Location = New System.Drawing.Point(245, 53)
        Me.txtDivisionE.Name = "txtDivisionE"
        Me.txtDivisionE.Size = New System.Drawing.Size(130, 20)
        Me.txtDivisionE.TabIndex = 31
        Me.gpoEnv.Controls.Add(Me.txtDivisionE)
        '
        'txtDeptoE
        '
        Me.txtDeptoE.Location = New System.Drawing.Point(381, 53)
        Me.txtDeptoE.Name = "txtDeptoE"
        Me.txtDeptoE.Size = New System.Drawing.Size(130, 20)
        Me.txtDeptoE.TabIndex = 32
        Me.gpoEnv.Controls.Add(Me.txtDeptoE)
        '
        'txtFamiliaE
        '
        Me.txtFamiliaE.Location = New System.Drawing.Point(517, 53)
        Me.txtFamiliaE.Name = "txtFamiliaE"
        Me.txtFamiliaE.Size = New System.Drawing.Size(130, 20)
        Me.txtFamiliaE.TabIndex = 33
        Me.gpoEnv.Controls.Add(Me.txtFamiliaE)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(653, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 20)
        Me.Label5.Text = "Existencia"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.gpoEnv.Controls.Add(Me.Label5)
        '
        'TxtExistenciaE
        '
        Me.TxtExistenciaE.Location = New System.Drawing.Point(754, 53)
        Me.TxtExistenciaE.Name = "TxtExistenciaE"
        Me.TxtExistenciaE.Size = New System.Drawing.Size(130, 20)
        Me.TxtExistenciaE.TabIndex = 34
        Me.gpoEnv.Controls.Add(Me.TxtExistenciaE)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 79)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 20)
        Me.Label7.Text = "Costo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.gpoEnv.Controls.Add(Me.Label7)
        '
        'txtCostoE
        '
        Me.txtCostoE.Location = New System.Drawing.Point(109, 79)
        Me.txtCostoE.Name = "txtCostoE"
        Me.txtCostoE.Size = New System.Drawing.Size(130, 20)
        Me.txtCostoE.TabIndex = 35
        Me.gpoEnv.Controls.Add(Me.txtCostoE)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(245, 79)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 20)
        Me.Label13.Text = "Inventariable"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.gpoEnv.Controls.Add(Me.Label13)
        '
        'txtInventariableE
        '
        Me.txtInventariableE.Location = New System.Drawing.Point(346, 79)
        Me.txtInventariableE.Name = "txtInventariableE"
        Me.txtInventariableE.Size = New System.Drawing.Size(130, 20)
        Me.txtInventariableE.TabIndex = 36
        Me.gpoEnv.Controls.Add(Me.txtInventariableE)
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Location = New System.Drawing.Point(8, 20)
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Size = New System.Drawing.Size(960, 110)
        Me.FrameConsultas.Text = "Filtros"
        Me.TabConsulta.Controls.Add(Me.FrameConsultas)
        '
        'Grid
        '
        Me.Grid.Location = New System.Drawing.Point(8, 136)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(950, 330)
        Me.Grid.TabIndex = 37
        Me.TabConsulta.Controls.Add(Me.Grid)
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(8, 472)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(940, 12)
        Me.Barra.TabIndex = 38
        Me.TabConsulta.Controls.Add(Me.Barra)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 20)
        Me.Label2.Text = "Sucursal"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label2)
        '
        'CboSucursal
        '
        Me.CboSucursal.Location = New System.Drawing.Point(109, 20)
        Me.CboSucursal.Name = "CboSucursal"
        Me.CboSucursal.Size = New System.Drawing.Size(130, 21)
        Me.CboSucursal.TabIndex = 39
        Me.FrameConsultas.Controls.Add(Me.CboSucursal)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(245, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 20)
        Me.Label14.Text = "Del"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label14)
        '
        'DpFechaIni
        '
        Me.DpFechaIni.Location = New System.Drawing.Point(346, 20)
        Me.DpFechaIni.Name = "DpFechaIni"
        Me.DpFechaIni.Size = New System.Drawing.Size(130, 20)
        Me.DpFechaIni.TabIndex = 40
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(482, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 20)
        Me.Label4.Text = "Al"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label4)
        '
        'DpFechaFin
        '
        Me.DpFechaFin.Location = New System.Drawing.Point(583, 20)
        Me.DpFechaFin.Name = "DpFechaFin"
        Me.DpFechaFin.Size = New System.Drawing.Size(130, 20)
        Me.DpFechaFin.TabIndex = 41
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(719, 20)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Size = New System.Drawing.Size(95, 27)
        Me.cmdRefrescar.TabIndex = 42
        Me.cmdRefrescar.Text = "Refrescar"
        Me.FrameConsultas.Controls.Add(Me.cmdRefrescar)
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 53)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(95, 20)
        Me.Label47.Text = "Movimiento"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label47)
        '
        'txtMovimientoConsulta
        '
        Me.txtMovimientoConsulta.Location = New System.Drawing.Point(109, 53)
        Me.txtMovimientoConsulta.Name = "txtMovimientoConsulta"
        Me.txtMovimientoConsulta.Size = New System.Drawing.Size(130, 20)
        Me.txtMovimientoConsulta.TabIndex = 43
        Me.FrameConsultas.Controls.Add(Me.txtMovimientoConsulta)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(245, 53)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 20)
        Me.Label23.Text = "Estatus"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label23)
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(346, 53)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(130, 21)
        Me.CboEstatusConsulta.TabIndex = 44
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(482, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 20)
        Me.Label6.Text = "Usuario"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label6)
        '
        'CboUsuarios
        '
        Me.CboUsuarios.Location = New System.Drawing.Point(583, 53)
        Me.CboUsuarios.Name = "CboUsuarios"
        Me.CboUsuarios.Size = New System.Drawing.Size(130, 21)
        Me.CboUsuarios.TabIndex = 45
        Me.FrameConsultas.Controls.Add(Me.CboUsuarios)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(719, 53)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(95, 20)
        Me.Label16.Text = ""
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label16)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(820, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 20)
        Me.Label15.Text = ""
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label15)
        '
        'BtnActualizar
        '
        Me.BtnActualizar.Location = New System.Drawing.Point(8, 80)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Size = New System.Drawing.Size(95, 27)
        Me.BtnActualizar.TabIndex = 46
        Me.BtnActualizar.Text = "Actualizar"
        Me.FrameConsultas.Controls.Add(Me.BtnActualizar)
        '
        'CmdReporteResumido
        '
        Me.CmdReporteResumido.Location = New System.Drawing.Point(109, 80)
        Me.CmdReporteResumido.Name = "CmdReporteResumido"
        Me.CmdReporteResumido.Size = New System.Drawing.Size(95, 27)
        Me.CmdReporteResumido.TabIndex = 47
        Me.CmdReporteResumido.Text = "Imprimir"
        Me.FrameConsultas.Controls.Add(Me.CmdReporteResumido)
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(210, 80)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(95, 27)
        Me.BtnExportarAExcel.TabIndex = 48
        Me.BtnExportarAExcel.Text = "Exportar a Excel"
        Me.FrameConsultas.Controls.Add(Me.BtnExportarAExcel)
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(8, 20)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(95, 27)
        Me.cmdNuevo.TabIndex = 49
        Me.cmdNuevo.Text = "Nuevo"
        Me.FrameAcciones.Controls.Add(Me.cmdNuevo)
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(109, 20)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(95, 27)
        Me.cmdModificar.TabIndex = 50
        Me.cmdModificar.Text = "Modificar"
        Me.FrameAcciones.Controls.Add(Me.cmdModificar)
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Location = New System.Drawing.Point(210, 20)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Size = New System.Drawing.Size(95, 27)
        Me.cmdConsultar.TabIndex = 51
        Me.cmdConsultar.Text = "Consultar"
        Me.FrameAcciones.Controls.Add(Me.cmdConsultar)
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(311, 20)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(95, 27)
        Me.cmdEliminar.TabIndex = 52
        Me.cmdEliminar.Text = "Eliminar"
        Me.FrameAcciones.Controls.Add(Me.cmdEliminar)
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(412, 20)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(95, 27)
        Me.CmdAceptar.TabIndex = 53
        Me.CmdAceptar.Text = "Aceptar"
        Me.FrameAcciones.Controls.Add(Me.CmdAceptar)
        '
        'CmdCancela
        '
        Me.CmdCancela.Location = New System.Drawing.Point(513, 20)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(95, 27)
        Me.CmdCancela.TabIndex = 54
        Me.CmdCancela.Text = "Cancelar"
        Me.FrameAcciones.Controls.Add(Me.CmdCancela)
        '
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(614, 20)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(95, 27)
        Me.CmdSalir.TabIndex = 55
        Me.CmdSalir.Text = "Salir"
        Me.FrameAcciones.Controls.Add(Me.CmdSalir)
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.ReadOnly = True
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColSucursal, Me.ColMovimiento, Me.ColTipoMovimiento, Me.ColFolio, Me.ColEstatus, Me.ColFecha, Me.ColConcepto, Me.ColCantidadArtS, Me.ColCantidadArtE, Me.ColFum, Me.ColId_Usuario})
        Me.ColSucursal.Name = "ColSucursal"
        Me.ColSucursal.HeaderText = "Sucursal"
        Me.ColMovimiento.Name = "ColMovimiento"
        Me.ColMovimiento.HeaderText = "Movimiento"
        Me.ColTipoMovimiento.Name = "ColTipoMovimiento"
        Me.ColTipoMovimiento.HeaderText = "TipoMovimiento"
        Me.ColFolio.Name = "ColFolio"
        Me.ColFolio.HeaderText = "Folio"
        Me.ColEstatus.Name = "ColEstatus"
        Me.ColEstatus.HeaderText = "Estatus"
        Me.ColFecha.Name = "ColFecha"
        Me.ColFecha.HeaderText = "Fecha"
        Me.ColConcepto.Name = "ColConcepto"
        Me.ColConcepto.HeaderText = "Concepto"
        Me.ColCantidadArtS.Name = "ColCantidadArtS"
        Me.ColCantidadArtS.HeaderText = "CantidadArtS"
        Me.ColCantidadArtE.Name = "ColCantidadArtE"
        Me.ColCantidadArtE.HeaderText = "CantidadArtE"
        Me.ColFum.Name = "ColFum"
        Me.ColFum.HeaderText = "Fum"
        Me.ColId_Usuario.Name = "ColId_Usuario"
        Me.ColId_Usuario.HeaderText = "Id_Usuario"
        Me.GridArti.AllowUserToAddRows = False
        Me.GridArti.ReadOnly = True
        Me.GridArti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridArti.AutoGenerateColumns = False
        Me.GridArti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RenglonS, Me.ArticuloS, Me.CantidadS, Me.CostoS, Me.RenglonE, Me.ArticuloE, Me.CantidadE, Me.CostoE, Me.Movimientodet})
        Me.RenglonS.Name = "RenglonS"
        Me.RenglonS.HeaderText = "RenglonS"
        Me.RenglonS.DataPropertyName = "RenglonS"
        Me.ArticuloS.Name = "ArticuloS"
        Me.ArticuloS.HeaderText = "ArticuloS"
        Me.ArticuloS.DataPropertyName = "ArticuloS"
        Me.CantidadS.Name = "CantidadS"
        Me.CantidadS.HeaderText = "CantidadS"
        Me.CantidadS.DataPropertyName = "CantidadS"
        Me.CostoS.Name = "CostoS"
        Me.CostoS.HeaderText = "CostoS"
        Me.CostoS.DataPropertyName = "CostoS"
        Me.RenglonE.Name = "RenglonE"
        Me.RenglonE.HeaderText = "RenglonE"
        Me.RenglonE.DataPropertyName = "RenglonE"
        Me.ArticuloE.Name = "ArticuloE"
        Me.ArticuloE.HeaderText = "ArticuloE"
        Me.ArticuloE.DataPropertyName = "ArticuloE"
        Me.CantidadE.Name = "CantidadE"
        Me.CantidadE.HeaderText = "CantidadE"
        Me.CantidadE.DataPropertyName = "CantidadE"
        Me.CostoE.Name = "CostoE"
        Me.CostoE.HeaderText = "CostoE"
        Me.CostoE.DataPropertyName = "CostoE"
        Me.Movimientodet.Name = "Movimientodet"
        Me.Movimientodet.HeaderText = "Movimientodet"
        Me.Movimientodet.DataPropertyName = "Movimiento"
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "ACTUALIZADO", "CANCELADO"})
        '
        'FrmConversionProductos
        '
        Me.ClientSize = New System.Drawing.Size(985, 588)
        Me.Name = "FrmConversionProductos"
        Me.Text = "Conversion de Productos"
    End Sub

End Class
