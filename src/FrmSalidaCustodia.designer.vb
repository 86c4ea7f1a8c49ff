Partial Class FrmSalidaCustodia
    Inherits System.Windows.Forms.Form

    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtFamilia As System.Windows.Forms.TextBox
    Friend WithEvents FrameArticulos As System.Windows.Forms.GroupBox
    Public WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtDepto As System.Windows.Forms.TextBox
    Friend WithEvents txtDivision As System.Windows.Forms.TextBox
    Friend WithEvents TxtUnidadVta As System.Windows.Forms.TextBox
    Friend WithEvents CmbCantidad As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtNombreArticulo As System.Windows.Forms.TextBox
    Private WithEvents BtnBuscarArticulo As System.Windows.Forms.Button
    Private WithEvents cmdAgregaaArt As System.Windows.Forms.Button
    Friend WithEvents TxtCodigoArticulo As System.Windows.Forms.TextBox
    Private WithEvents cmdQuitarArt As System.Windows.Forms.Button
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtInventariable As System.Windows.Forms.TextBox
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
    Friend WithEvents TxtTotArticulos As System.Windows.Forms.TextBox
    Friend WithEvents TabCaptura As System.Windows.Forms.TabPage
    Friend WithEvents GridArti As System.Windows.Forms.DataGridView
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Private WithEvents CmdReporteResumido As System.Windows.Forms.Button
    Private WithEvents BtnActualizar As System.Windows.Forms.Button
    Private WithEvents BtnExportarAExcel As System.Windows.Forms.Button
    Friend WithEvents CboSucursalOriConsultaE As System.Windows.Forms.ComboBox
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtFamilia = New System.Windows.Forms.TextBox()
        Me.FrameArticulos = New System.Windows.Forms.GroupBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtDepto = New System.Windows.Forms.TextBox()
        Me.txtDivision = New System.Windows.Forms.TextBox()
        Me.TxtUnidadVta = New System.Windows.Forms.TextBox()
        Me.CmbCantidad = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtNombreArticulo = New System.Windows.Forms.TextBox()
        Me.BtnBuscarArticulo = New System.Windows.Forms.Button()
        Me.cmdAgregaaArt = New System.Windows.Forms.Button()
        Me.TxtCodigoArticulo = New System.Windows.Forms.TextBox()
        Me.cmdQuitarArt = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtInventariable = New System.Windows.Forms.TextBox()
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
        Me.TxtTotArticulos = New System.Windows.Forms.TextBox()
        Me.TabCaptura = New System.Windows.Forms.TabPage()
        Me.GridArti = New System.Windows.Forms.DataGridView()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.CmdReporteResumido = New System.Windows.Forms.Button()
        Me.BtnActualizar = New System.Windows.Forms.Button()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.CboSucursalOriConsultaE = New System.Windows.Forms.ComboBox()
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
        Me.TxtExistencia = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnBuscaRecibe = New System.Windows.Forms.Button()
        Me.txtId_Recibe = New System.Windows.Forms.TextBox()
        Me.txtNomRecibe = New System.Windows.Forms.TextBox()
        Me.BtnBuscaEntrega = New System.Windows.Forms.Button()
        Me.TxtId_Entrega = New System.Windows.Forms.TextBox()
        Me.TxtNomEntrega = New System.Windows.Forms.TextBox()
        Me.ColRenglon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Articulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UnidadOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Movimientodet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipoMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRenglones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidadArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRecibe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEntrega = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.FrameVenta.Size = New System.Drawing.Size(960, 156)
        Me.FrameVenta.Text = "Movimiento"
        Me.TabCaptura.Controls.Add(Me.FrameVenta)
        '
        'FrameArticulos
        '
        Me.FrameArticulos.Location = New System.Drawing.Point(8, 180)
        Me.FrameArticulos.Name = "FrameArticulos"
        Me.FrameArticulos.Size = New System.Drawing.Size(960, 80)
        Me.FrameArticulos.Text = "Articulo"
        Me.TabCaptura.Controls.Add(Me.FrameArticulos)
        '
        'GridArti
        '
        Me.GridArti.Location = New System.Drawing.Point(8, 266)
        Me.GridArti.Name = "GridArti"
        Me.GridArti.Size = New System.Drawing.Size(960, 196)
        Me.GridArti.TabIndex = 3
        Me.TabCaptura.Controls.Add(Me.GridArti)
        '
        'gpoEnv
        '
        Me.gpoEnv.Location = New System.Drawing.Point(8, 468)
        Me.gpoEnv.Name = "gpoEnv"
        Me.gpoEnv.Size = New System.Drawing.Size(960, 40)
        Me.TabCaptura.Controls.Add(Me.gpoEnv)
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(8, 514)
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
        Me.txtTipo.Text = "SALIDA"
        Me.FrameVenta.Controls.Add(Me.txtTipo)
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(719, 20)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(95, 20)
        Me.Label46.Text = "Fecha"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label46)
        '
        'DpFecha
        '
        Me.DpFecha.Location = New System.Drawing.Point(820, 20)
        Me.DpFecha.Name = "DpFecha"
        Me.DpFecha.Size = New System.Drawing.Size(130, 20)
        Me.DpFecha.TabIndex = 7
        Me.FrameVenta.Controls.Add(Me.DpFecha)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 20)
        Me.Label9.Text = "Sucursal"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label9)
        '
        'cboOrigen
        '
        Me.cboOrigen.Location = New System.Drawing.Point(109, 46)
        Me.cboOrigen.Name = "cboOrigen"
        Me.cboOrigen.Size = New System.Drawing.Size(130, 21)
        Me.cboOrigen.TabIndex = 8
        Me.FrameVenta.Controls.Add(Me.cboOrigen)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(245, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 20)
        Me.Label3.Text = "Concepto"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label3)
        '
        'TxtConcepto
        '
        Me.TxtConcepto.Location = New System.Drawing.Point(346, 46)
        Me.TxtConcepto.Name = "TxtConcepto"
        Me.TxtConcepto.Size = New System.Drawing.Size(300, 20)
        Me.TxtConcepto.TabIndex = 9
        Me.FrameVenta.Controls.Add(Me.TxtConcepto)
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(652, 46)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 20)
        Me.Label20.Text = "Renglones"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label20)
        '
        'TxtTotRenglones
        '
        Me.TxtTotRenglones.Location = New System.Drawing.Point(753, 46)
        Me.TxtTotRenglones.Name = "TxtTotRenglones"
        Me.TxtTotRenglones.Size = New System.Drawing.Size(130, 20)
        Me.TxtTotRenglones.TabIndex = 10
        Me.FrameVenta.Controls.Add(Me.TxtTotRenglones)
        '
        'TxtTotArticulos
        '
        Me.TxtTotArticulos.Location = New System.Drawing.Point(8, 73)
        Me.TxtTotArticulos.Name = "TxtTotArticulos"
        Me.TxtTotArticulos.Size = New System.Drawing.Size(130, 20)
        Me.TxtTotArticulos.TabIndex = 11
        Me.FrameVenta.Controls.Add(Me.TxtTotArticulos)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 20)
        Me.Label1.Text = "Entrega"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label1)
        '
        'TxtId_Entrega
        '
        Me.TxtId_Entrega.Location = New System.Drawing.Point(109, 99)
        Me.TxtId_Entrega.Name = "TxtId_Entrega"
        Me.TxtId_Entrega.Size = New System.Drawing.Size(130, 20)
        Me.TxtId_Entrega.TabIndex = 12
        Me.FrameVenta.Controls.Add(Me.TxtId_Entrega)
        '
        'BtnBuscaEntrega
        '
        Me.BtnBuscaEntrega.Location = New System.Drawing.Point(245, 99)
        Me.BtnBuscaEntrega.Name = "BtnBuscaEntrega"
        Me.BtnBuscaEntrega.Size = New System.Drawing.Size(30, 22)
        Me.BtnBuscaEntrega.TabIndex = 13
        Me.BtnBuscaEntrega.Text = "..."
        Me.FrameVenta.Controls.Add(Me.BtnBuscaEntrega)
        '
        'TxtNomEntrega
        '
        Me.TxtNomEntrega.Location = New System.Drawing.Point(281, 99)
        Me.TxtNomEntrega.Name = "TxtNomEntrega"
        Me.TxtNomEntrega.Size = New System.Drawing.Size(250, 20)
        Me.TxtNomEntrega.TabIndex = 14
        Me.FrameVenta.Controls.Add(Me.TxtNomEntrega)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(537, 99)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 20)
        Me.Label7.Text = "Recibe"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label7)
        '
        'txtId_Recibe
        '
        Me.txtId_Recibe.Location = New System.Drawing.Point(638, 99)
        Me.txtId_Recibe.Name = "txtId_Recibe"
        Me.txtId_Recibe.Size = New System.Drawing.Size(130, 20)
        Me.txtId_Recibe.TabIndex = 15
        Me.FrameVenta.Controls.Add(Me.txtId_Recibe)
        '
        'btnBuscaRecibe
        '
        Me.btnBuscaRecibe.Location = New System.Drawing.Point(774, 99)
        Me.btnBuscaRecibe.Name = "btnBuscaRecibe"
        Me.btnBuscaRecibe.Size = New System.Drawing.Size(30, 22)
        Me.btnBuscaRecibe.TabIndex = 16
        Me.btnBuscaRecibe.Text = "..."
        Me.FrameVenta.Controls.Add(Me.btnBuscaRecibe)
        '
        'txtNomRecibe
        '
        Me.txtNomRecibe.Location = New System.Drawing.Point(8, 127)
        Me.txtNomRecibe.Name = "txtNomRecibe"
        Me.txtNomRecibe.Size = New System.Drawing.Size(250, 20)
        Me.txtNomRecibe.TabIndex = 17
        Me.FrameVenta.Controls.Add(Me.txtNomRecibe)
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
        'TxtCodigoArticulo
        '
        Me.TxtCodigoArticulo.Location = New System.Drawing.Point(109, 20)
        Me.TxtCodigoArticulo.Name = "TxtCodigoArticulo"
        Me.TxtCodigoArticulo.Size = New System.Drawing.Size(130, 20)
        Me.TxtCodigoArticulo.TabIndex = 18
        Me.FrameArticulos.Controls.Add(Me.TxtCodigoArticulo)
        '
        'BtnBuscarArticulo
        '
        Me.BtnBuscarArticulo.Location = New System.Drawing.Point(245, 20)
        Me.BtnBuscarArticulo.Name = "BtnBuscarArticulo"
        Me.BtnBuscarArticulo.Size = New System.Drawing.Size(30, 22)
        Me.BtnBuscarArticulo.TabIndex = 19
        Me.BtnBuscarArticulo.Text = "..."
        Me.FrameArticulos.Controls.Add(Me.BtnBuscarArticulo)
        '
        'TxtNombreArticulo
        '
        Me.TxtNombreArticulo.Location = New System.Drawing.Point(281, 20)
        Me.TxtNombreArticulo.Name = "TxtNombreArticulo"
        Me.TxtNombreArticulo.Size = New System.Drawing.Size(260, 20)
        Me.TxtNombreArticulo.TabIndex = 20
        Me.FrameArticulos.Controls.Add(Me.TxtNombreArticulo)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(547, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(95, 20)
        Me.Label22.Text = "Cantidad"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label22)
        '
        'CmbCantidad
        '
        Me.CmbCantidad.Location = New System.Drawing.Point(648, 20)
        Me.CmbCantidad.Name = "CmbCantidad"
        Me.CmbCantidad.Size = New System.Drawing.Size(130, 21)
        Me.CmbCantidad.TabIndex = 21
        Me.FrameArticulos.Controls.Add(Me.CmbCantidad)
        '
        'cmdAgregaaArt
        '
        Me.cmdAgregaaArt.Location = New System.Drawing.Point(784, 20)
        Me.cmdAgregaaArt.Name = "cmdAgregaaArt"
        Me.cmdAgregaaArt.Size = New System.Drawing.Size(95, 27)
        Me.cmdAgregaaArt.TabIndex = 22
        Me.cmdAgregaaArt.Text = "Agregar"
        Me.FrameArticulos.Controls.Add(Me.cmdAgregaaArt)
        '
        'cmdQuitarArt
        '
        Me.cmdQuitarArt.Location = New System.Drawing.Point(8, 53)
        Me.cmdQuitarArt.Name = "cmdQuitarArt"
        Me.cmdQuitarArt.Size = New System.Drawing.Size(95, 27)
        Me.cmdQuitarArt.TabIndex = 23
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
        'TxtUnidadVta
        '
        Me.TxtUnidadVta.Location = New System.Drawing.Point(109, 86)
        Me.TxtUnidadVta.Name = "TxtUnidadVta"
        Me.TxtUnidadVta.Size = New System.Drawing.Size(130, 20)
        Me.TxtUnidadVta.TabIndex = 24
        Me.FrameArticulos.Controls.Add(Me.TxtUnidadVta)
        '
        'txtDivision
        '
        Me.txtDivision.Location = New System.Drawing.Point(245, 86)
        Me.txtDivision.Name = "txtDivision"
        Me.txtDivision.Size = New System.Drawing.Size(130, 20)
        Me.txtDivision.TabIndex = 25
        Me.FrameArticulos.Controls.Add(Me.txtDivision)
        '
        'txtDepto
        '
        Me.txtDepto.Location = New System.Drawing.Point(381, 86)
        Me.txtDepto.Name = "txtDepto"
        Me.txtDepto.Size = New System.Drawing.Size(130, 20)
        Me.txtDepto.TabIndex = 26
        Me.FrameArticulos.Controls.Add(Me.txtDepto)
        '
        'txtFamilia
        '
        Me.txtFamilia.Location = New System.Drawing.Point(517, 86)
        Me.txtFamilia.Name = "txtFamilia"
        Me.txtFamilia.Size = New System.Drawing.Size(130, 20)
        Me.txtFamilia.TabIndex = 27
        Me.FrameArticulos.Controls.Add(Me.txtFamilia)
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(653, 86)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(95, 20)
        Me.Label49.Text = "Inventariable"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label49)
        '
        'txtInventariable
        '
        Me.txtInventariable.Location = New System.Drawing.Point(754, 86)
        Me.txtInventariable.Name = "txtInventariable"
        Me.txtInventariable.Size = New System.Drawing.Size(130, 20)
        Me.txtInventariable.TabIndex = 28
        Me.txtInventariable.Text = "0"
        Me.FrameArticulos.Controls.Add(Me.txtInventariable)
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(8, 112)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(95, 20)
        Me.Label50.Text = "Existencia"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label50)
        '
        'TxtExistencia
        '
        Me.TxtExistencia.Location = New System.Drawing.Point(109, 112)
        Me.TxtExistencia.Name = "TxtExistencia"
        Me.TxtExistencia.Size = New System.Drawing.Size(130, 20)
        Me.TxtExistencia.TabIndex = 29
        Me.FrameArticulos.Controls.Add(Me.TxtExistencia)
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(245, 112)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(95, 20)
        Me.Label51.Text = ""
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label51)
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
        Me.Grid.TabIndex = 30
        Me.TabConsulta.Controls.Add(Me.Grid)
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(8, 472)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(940, 12)
        Me.Barra.TabIndex = 31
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
        'CboSucursalOriConsultaE
        '
        Me.CboSucursalOriConsultaE.Location = New System.Drawing.Point(109, 20)
        Me.CboSucursalOriConsultaE.Name = "CboSucursalOriConsultaE"
        Me.CboSucursalOriConsultaE.Size = New System.Drawing.Size(130, 21)
        Me.CboSucursalOriConsultaE.TabIndex = 32
        Me.FrameConsultas.Controls.Add(Me.CboSucursalOriConsultaE)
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
        Me.DpFechaIni.TabIndex = 33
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
        Me.DpFechaFin.TabIndex = 34
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(719, 20)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Size = New System.Drawing.Size(95, 27)
        Me.cmdRefrescar.TabIndex = 35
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
        Me.txtMovimientoConsulta.TabIndex = 36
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
        Me.CboEstatusConsulta.TabIndex = 37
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
        Me.CboUsuarios.TabIndex = 38
        Me.FrameConsultas.Controls.Add(Me.CboUsuarios)
        '
        'BtnActualizar
        '
        Me.BtnActualizar.Location = New System.Drawing.Point(8, 80)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Size = New System.Drawing.Size(95, 27)
        Me.BtnActualizar.TabIndex = 39
        Me.BtnActualizar.Text = "Actualizar"
        Me.FrameConsultas.Controls.Add(Me.BtnActualizar)
        '
        'CmdReporteResumido
        '
        Me.CmdReporteResumido.Location = New System.Drawing.Point(109, 80)
        Me.CmdReporteResumido.Name = "CmdReporteResumido"
        Me.CmdReporteResumido.Size = New System.Drawing.Size(95, 27)
        Me.CmdReporteResumido.TabIndex = 40
        Me.CmdReporteResumido.Text = "Imprimir"
        Me.FrameConsultas.Controls.Add(Me.CmdReporteResumido)
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(210, 80)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(95, 27)
        Me.BtnExportarAExcel.TabIndex = 41
        Me.BtnExportarAExcel.Text = "Exportar a Excel"
        Me.FrameConsultas.Controls.Add(Me.BtnExportarAExcel)
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(8, 20)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(95, 27)
        Me.cmdNuevo.TabIndex = 42
        Me.cmdNuevo.Text = "Nuevo"
        Me.FrameAcciones.Controls.Add(Me.cmdNuevo)
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(109, 20)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(95, 27)
        Me.cmdModificar.TabIndex = 43
        Me.cmdModificar.Text = "Modificar"
        Me.FrameAcciones.Controls.Add(Me.cmdModificar)
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Location = New System.Drawing.Point(210, 20)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Size = New System.Drawing.Size(95, 27)
        Me.cmdConsultar.TabIndex = 44
        Me.cmdConsultar.Text = "Consultar"
        Me.FrameAcciones.Controls.Add(Me.cmdConsultar)
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(311, 20)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(95, 27)
        Me.cmdEliminar.TabIndex = 45
        Me.cmdEliminar.Text = "Eliminar"
        Me.FrameAcciones.Controls.Add(Me.cmdEliminar)
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(412, 20)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(95, 27)
        Me.CmdAceptar.TabIndex = 46
        Me.CmdAceptar.Text = "Aceptar"
        Me.FrameAcciones.Controls.Add(Me.CmdAceptar)
        '
        'CmdCancela
        '
        Me.CmdCancela.Location = New System.Drawing.Point(513, 20)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(95, 27)
        Me.CmdCancela.TabIndex = 47
        Me.CmdCancela.Text = "Cancelar"
        Me.FrameAcciones.Controls.Add(Me.CmdCancela)
        '
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(614, 20)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(95, 27)
        Me.CmdSalir.TabIndex = 48
        Me.CmdSalir.Text = "Salir"
        Me.FrameAcciones.Controls.Add(Me.CmdSalir)
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.ReadOnly = True
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColSucursal, Me.ColMovimiento, Me.ColTipoMovimiento, Me.ColFolio, Me.ColEstatus, Me.ColFecha, Me.ColConcepto, Me.ColRenglones, Me.ColCantidadArt, Me.ColRecibe, Me.ColEntrega, Me.ColFum, Me.ColId_Usuario})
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
        Me.ColRenglones.Name = "ColRenglones"
        Me.ColRenglones.HeaderText = "Renglones"
        Me.ColCantidadArt.Name = "ColCantidadArt"
        Me.ColCantidadArt.HeaderText = "CantidadArt"
        Me.ColRecibe.Name = "ColRecibe"
        Me.ColRecibe.HeaderText = "Recibe"
        Me.ColEntrega.Name = "ColEntrega"
        Me.ColEntrega.HeaderText = "Entrega"
        Me.ColFum.Name = "ColFum"
        Me.ColFum.HeaderText = "Fum"
        Me.ColId_Usuario.Name = "ColId_Usuario"
        Me.ColId_Usuario.HeaderText = "Id_Usuario"
        Me.GridArti.AllowUserToAddRows = False
        Me.GridArti.ReadOnly = True
        Me.GridArti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridArti.AutoGenerateColumns = False
        Me.GridArti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColRenglon, Me.Articulo, Me.Descripcion, Me.UnidadOperacion, Me.Cantidad, Me.Movimientodet})
        Me.ColRenglon.Name = "ColRenglon"
        Me.ColRenglon.HeaderText = "Renglon"
        Me.ColRenglon.DataPropertyName = "Renglon"
        Me.Articulo.Name = "Articulo"
        Me.Articulo.HeaderText = "Articulo"
        Me.Articulo.DataPropertyName = "Articulo"
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.HeaderText = "Descripcion"
        Me.Descripcion.DataPropertyName = "Descripcion"
        Me.UnidadOperacion.Name = "UnidadOperacion"
        Me.UnidadOperacion.HeaderText = "UnidadOperacion"
        Me.UnidadOperacion.DataPropertyName = "UnidadOperacion"
        Me.Cantidad.Name = "Cantidad"
        Me.Cantidad.HeaderText = "Cantidad"
        Me.Cantidad.DataPropertyName = "Cantidad"
        Me.Movimientodet.Name = "Movimientodet"
        Me.Movimientodet.HeaderText = "Movimientodet"
        Me.Movimientodet.DataPropertyName = "Movimiento"
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "ACTUALIZADO", "CANCELADO"})
        '
        'FrmSalidaCustodia
        '
        Me.ClientSize = New System.Drawing.Size(985, 588)
        Me.Name = "FrmSalidaCustodia"
        Me.Text = "Salida de Articulos en Custodia"
    End Sub

End Class
