Partial Class frmArticulosConv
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
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Barra As System.Windows.Forms.ProgressBar
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents DpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabConsulta As System.Windows.Forms.TabPage
    Friend WithEvents FrameConsultas As System.Windows.Forms.GroupBox
    Friend WithEvents txtMovimientoConsulta As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.lblDisponibilidad = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtFamilia = New System.Windows.Forms.TextBox()
        Me.FrameArticulos = New System.Windows.Forms.GroupBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtDepto = New System.Windows.Forms.TextBox()
        Me.txtDivision = New System.Windows.Forms.TextBox()
        Me.CboIVA = New System.Windows.Forms.ComboBox()
        Me.TxtUnidadVta = New System.Windows.Forms.TextBox()
        Me.CmbCantidad = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtSubTotal = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtImporte = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtImpIva = New System.Windows.Forms.TextBox()
        Me.TxtCosto = New System.Windows.Forms.TextBox()
        Me.TxtNombreArticulo = New System.Windows.Forms.TextBox()
        Me.BtnBuscarArticulo = New System.Windows.Forms.Button()
        Me.cmdAgregaaArt = New System.Windows.Forms.Button()
        Me.TxtCodigoArticulo = New System.Windows.Forms.TextBox()
        Me.cmdQuitarArt = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtInventariable = New System.Windows.Forms.TextBox()
        Me.FrameVenta = New System.Windows.Forms.GroupBox()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.txtComentarios = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtConcepto = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cboOrigen = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.txtMovimiento = New System.Windows.Forms.TextBox()
        Me.txtTotImporte = New System.Windows.Forms.TextBox()
        Me.TxtTotImpIva = New System.Windows.Forms.TextBox()
        Me.TxtTotSubTotal = New System.Windows.Forms.TextBox()
        Me.DpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtTotRenglones = New System.Windows.Forms.TextBox()
        Me.TxtTotArticulos = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TabCaptura = New System.Windows.Forms.TabPage()
        Me.GridArti = New System.Windows.Forms.DataGridView()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.CmdReporteResumido = New System.Windows.Forms.Button()
        Me.BtnActualizar = New System.Windows.Forms.Button()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.CboSucursalOriConsultaE = New System.Windows.Forms.ComboBox()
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
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdConsultar = New System.Windows.Forms.Button()
        Me.FrameAcciones = New System.Windows.Forms.GroupBox()
        Me.gpoEnv = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboDestino = New System.Windows.Forms.ComboBox()
        Me.txtPedida = New System.Windows.Forms.TextBox()
        Me.txtDisponible = New System.Windows.Forms.TextBox()
        Me.TxtExistencia = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnDesactualizar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtCostoMin = New System.Windows.Forms.TextBox()
        Me.txtCostoMax = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboSucursalDesConsultaE = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmdProdducion = New System.Windows.Forms.Button()
        Me.ColSucursalOri = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipoMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolioAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPoliza = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColDoctoOrigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolioDoctoOrigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRenglones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidadArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSubtotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImpIva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColES = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.FrameArticulos.Size = New System.Drawing.Size(960, 110)
        Me.FrameArticulos.Text = "Articulo"
        Me.TabCaptura.Controls.Add(Me.FrameArticulos)
        '
        'GridArti
        '
        Me.GridArti.Location = New System.Drawing.Point(8, 252)
        Me.GridArti.Name = "GridArti"
        Me.GridArti.Size = New System.Drawing.Size(960, 210)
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
        Me.txtTipo.Text = "ENVASE"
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
        Me.Label9.Text = "Origen"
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
        Me.Label3.Text = "Destino"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label3)
        '
        'cboDestino
        '
        Me.cboDestino.Location = New System.Drawing.Point(346, 46)
        Me.cboDestino.Name = "cboDestino"
        Me.cboDestino.Size = New System.Drawing.Size(130, 21)
        Me.cboDestino.TabIndex = 9
        Me.FrameVenta.Controls.Add(Me.cboDestino)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(482, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 20)
        Me.Label8.Text = "Concepto"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label8)
        '
        'TxtConcepto
        '
        Me.TxtConcepto.Location = New System.Drawing.Point(583, 46)
        Me.TxtConcepto.Name = "TxtConcepto"
        Me.TxtConcepto.Size = New System.Drawing.Size(300, 20)
        Me.TxtConcepto.TabIndex = 10
        Me.FrameVenta.Controls.Add(Me.TxtConcepto)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 73)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 20)
        Me.Label19.Text = "Comentarios"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label19)
        '
        'txtComentarios
        '
        Me.txtComentarios.Location = New System.Drawing.Point(109, 73)
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.Size = New System.Drawing.Size(300, 20)
        Me.txtComentarios.TabIndex = 11
        Me.FrameVenta.Controls.Add(Me.txtComentarios)
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(415, 73)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(95, 20)
        Me.Label34.Text = "Renglones"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label34)
        '
        'TxtTotRenglones
        '
        Me.TxtTotRenglones.Location = New System.Drawing.Point(516, 73)
        Me.TxtTotRenglones.Name = "TxtTotRenglones"
        Me.TxtTotRenglones.Size = New System.Drawing.Size(130, 20)
        Me.TxtTotRenglones.TabIndex = 12
        Me.FrameVenta.Controls.Add(Me.TxtTotRenglones)
        '
        'TxtTotArticulos
        '
        Me.TxtTotArticulos.Location = New System.Drawing.Point(652, 73)
        Me.TxtTotArticulos.Name = "TxtTotArticulos"
        Me.TxtTotArticulos.Size = New System.Drawing.Size(130, 20)
        Me.TxtTotArticulos.TabIndex = 13
        Me.FrameVenta.Controls.Add(Me.TxtTotArticulos)
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(788, 73)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(95, 20)
        Me.Label44.Text = "Importe"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label44)
        '
        'txtTotImporte
        '
        Me.txtTotImporte.Location = New System.Drawing.Point(8, 99)
        Me.txtTotImporte.Name = "txtTotImporte"
        Me.txtTotImporte.Size = New System.Drawing.Size(130, 20)
        Me.txtTotImporte.TabIndex = 14
        Me.FrameVenta.Controls.Add(Me.txtTotImporte)
        '
        'TxtTotImpIva
        '
        Me.TxtTotImpIva.Location = New System.Drawing.Point(144, 99)
        Me.TxtTotImpIva.Name = "TxtTotImpIva"
        Me.TxtTotImpIva.Size = New System.Drawing.Size(130, 20)
        Me.TxtTotImpIva.TabIndex = 15
        Me.FrameVenta.Controls.Add(Me.TxtTotImpIva)
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(280, 99)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(95, 20)
        Me.Label45.Text = "Total"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameVenta.Controls.Add(Me.Label45)
        '
        'TxtTotSubTotal
        '
        Me.TxtTotSubTotal.Location = New System.Drawing.Point(381, 99)
        Me.TxtTotSubTotal.Name = "TxtTotSubTotal"
        Me.TxtTotSubTotal.Size = New System.Drawing.Size(130, 20)
        Me.TxtTotSubTotal.TabIndex = 16
        Me.FrameVenta.Controls.Add(Me.TxtTotSubTotal)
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
        Me.TxtCodigoArticulo.TabIndex = 17
        Me.FrameArticulos.Controls.Add(Me.TxtCodigoArticulo)
        '
        'BtnBuscarArticulo
        '
        Me.BtnBuscarArticulo.Location = New System.Drawing.Point(245, 20)
        Me.BtnBuscarArticulo.Name = "BtnBuscarArticulo"
        Me.BtnBuscarArticulo.Size = New System.Drawing.Size(95, 27)
        Me.BtnBuscarArticulo.TabIndex = 18
        Me.BtnBuscarArticulo.Text = "..."
        Me.FrameArticulos.Controls.Add(Me.BtnBuscarArticulo)
        '
        'TxtNombreArticulo
        '
        Me.TxtNombreArticulo.Location = New System.Drawing.Point(346, 20)
        Me.TxtNombreArticulo.Name = "TxtNombreArticulo"
        Me.TxtNombreArticulo.Size = New System.Drawing.Size(260, 20)
        Me.TxtNombreArticulo.TabIndex = 19
        Me.FrameArticulos.Controls.Add(Me.TxtNombreArticulo)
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
        'CmbCantidad
        '
        Me.CmbCantidad.Location = New System.Drawing.Point(713, 20)
        Me.CmbCantidad.Name = "CmbCantidad"
        Me.CmbCantidad.Size = New System.Drawing.Size(130, 21)
        Me.CmbCantidad.TabIndex = 20
        Me.FrameArticulos.Controls.Add(Me.CmbCantidad)
        '
        'lblDisponibilidad
        '
        Me.lblDisponibilidad.Location = New System.Drawing.Point(8, 53)
        Me.lblDisponibilidad.Name = "lblDisponibilidad"
        Me.lblDisponibilidad.Size = New System.Drawing.Size(130, 20)
        Me.lblDisponibilidad.Text = ""
        Me.lblDisponibilidad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.lblDisponibilidad)
        '
        'cmdAgregaaArt
        '
        Me.cmdAgregaaArt.Location = New System.Drawing.Point(144, 53)
        Me.cmdAgregaaArt.Name = "cmdAgregaaArt"
        Me.cmdAgregaaArt.Size = New System.Drawing.Size(95, 27)
        Me.cmdAgregaaArt.TabIndex = 21
        Me.cmdAgregaaArt.Text = "Agregar"
        Me.FrameArticulos.Controls.Add(Me.cmdAgregaaArt)
        '
        'cmdQuitarArt
        '
        Me.cmdQuitarArt.Location = New System.Drawing.Point(245, 53)
        Me.cmdQuitarArt.Name = "cmdQuitarArt"
        Me.cmdQuitarArt.Size = New System.Drawing.Size(95, 27)
        Me.cmdQuitarArt.TabIndex = 22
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
        Me.TxtUnidadVta.TabIndex = 23
        Me.FrameArticulos.Controls.Add(Me.TxtUnidadVta)
        '
        'txtDivision
        '
        Me.txtDivision.Location = New System.Drawing.Point(245, 86)
        Me.txtDivision.Name = "txtDivision"
        Me.txtDivision.Size = New System.Drawing.Size(130, 20)
        Me.txtDivision.TabIndex = 24
        Me.FrameArticulos.Controls.Add(Me.txtDivision)
        '
        'txtDepto
        '
        Me.txtDepto.Location = New System.Drawing.Point(381, 86)
        Me.txtDepto.Name = "txtDepto"
        Me.txtDepto.Size = New System.Drawing.Size(130, 20)
        Me.txtDepto.TabIndex = 25
        Me.FrameArticulos.Controls.Add(Me.txtDepto)
        '
        'txtFamilia
        '
        Me.txtFamilia.Location = New System.Drawing.Point(517, 86)
        Me.txtFamilia.Name = "txtFamilia"
        Me.txtFamilia.Size = New System.Drawing.Size(130, 20)
        Me.txtFamilia.TabIndex = 26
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
        Me.txtInventariable.TabIndex = 27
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
        Me.TxtExistencia.TabIndex = 28
        Me.FrameArticulos.Controls.Add(Me.TxtExistencia)
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(8, 138)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(95, 20)
        Me.Label51.Text = "Costo"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label51)
        '
        'TxtCosto
        '
        Me.TxtCosto.Location = New System.Drawing.Point(109, 138)
        Me.TxtCosto.Name = "TxtCosto"
        Me.TxtCosto.Size = New System.Drawing.Size(130, 20)
        Me.TxtCosto.TabIndex = 29
        Me.FrameArticulos.Controls.Add(Me.TxtCosto)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(245, 138)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 20)
        Me.Label11.Text = "IVA"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label11)
        '
        'CboIVA
        '
        Me.CboIVA.Location = New System.Drawing.Point(346, 138)
        Me.CboIVA.Name = "CboIVA"
        Me.CboIVA.Size = New System.Drawing.Size(130, 21)
        Me.CboIVA.TabIndex = 30
        Me.FrameArticulos.Controls.Add(Me.CboIVA)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(482, 138)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 20)
        Me.Label10.Text = "Importe"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label10)
        '
        'TxtImporte
        '
        Me.TxtImporte.Location = New System.Drawing.Point(583, 138)
        Me.TxtImporte.Name = "TxtImporte"
        Me.TxtImporte.Size = New System.Drawing.Size(130, 20)
        Me.TxtImporte.TabIndex = 31
        Me.FrameArticulos.Controls.Add(Me.TxtImporte)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(719, 138)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 20)
        Me.Label12.Text = "Imp. IVA"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label12)
        '
        'TxtImpIva
        '
        Me.TxtImpIva.Location = New System.Drawing.Point(820, 138)
        Me.TxtImpIva.Name = "TxtImpIva"
        Me.TxtImpIva.Size = New System.Drawing.Size(130, 20)
        Me.TxtImpIva.TabIndex = 32
        Me.FrameArticulos.Controls.Add(Me.TxtImpIva)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 165)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 20)
        Me.Label15.Text = "Subtotal"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label15)
        '
        'TxtSubTotal
        '
        Me.TxtSubTotal.Location = New System.Drawing.Point(109, 165)
        Me.TxtSubTotal.Name = "TxtSubTotal"
        Me.TxtSubTotal.Size = New System.Drawing.Size(130, 20)
        Me.TxtSubTotal.TabIndex = 33
        Me.FrameArticulos.Controls.Add(Me.TxtSubTotal)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 191)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(95, 20)
        Me.Label16.Text = "Pedida"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label16)
        '
        'txtPedida
        '
        Me.txtPedida.Location = New System.Drawing.Point(109, 191)
        Me.txtPedida.Name = "txtPedida"
        Me.txtPedida.Size = New System.Drawing.Size(130, 20)
        Me.txtPedida.TabIndex = 34
        Me.FrameArticulos.Controls.Add(Me.txtPedida)
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(245, 191)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(95, 20)
        Me.Label35.Text = "Disponible"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label35)
        '
        'txtDisponible
        '
        Me.txtDisponible.Location = New System.Drawing.Point(346, 191)
        Me.txtDisponible.Name = "txtDisponible"
        Me.txtDisponible.Size = New System.Drawing.Size(130, 20)
        Me.txtDisponible.TabIndex = 35
        Me.FrameArticulos.Controls.Add(Me.txtDisponible)
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(482, 191)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 20)
        Me.Label20.Text = "Costo Min."
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label20)
        '
        'txtCostoMin
        '
        Me.txtCostoMin.Location = New System.Drawing.Point(583, 191)
        Me.txtCostoMin.Name = "txtCostoMin"
        Me.txtCostoMin.Size = New System.Drawing.Size(130, 20)
        Me.txtCostoMin.TabIndex = 36
        Me.FrameArticulos.Controls.Add(Me.txtCostoMin)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(719, 191)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 20)
        Me.Label1.Text = "Costo Max."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameArticulos.Controls.Add(Me.Label1)
        '
        'txtCostoMax
        '
        Me.txtCostoMax.Location = New System.Drawing.Point(820, 191)
        Me.txtCostoMax.Name = "txtCostoMax"
        Me.txtCostoMax.Size = New System.Drawing.Size(130, 20)
        Me.txtCostoMax.TabIndex = 37
        Me.FrameArticulos.Controls.Add(Me.txtCostoMax)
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
        Me.Grid.TabIndex = 38
        Me.TabConsulta.Controls.Add(Me.Grid)
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(8, 472)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(940, 12)
        Me.Barra.TabIndex = 39
        Me.TabConsulta.Controls.Add(Me.Barra)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 20)
        Me.Label2.Text = "Origen"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label2)
        '
        'CboSucursalOriConsultaE
        '
        Me.CboSucursalOriConsultaE.Location = New System.Drawing.Point(109, 20)
        Me.CboSucursalOriConsultaE.Name = "CboSucursalOriConsultaE"
        Me.CboSucursalOriConsultaE.Size = New System.Drawing.Size(130, 21)
        Me.CboSucursalOriConsultaE.TabIndex = 40
        Me.FrameConsultas.Controls.Add(Me.CboSucursalOriConsultaE)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(245, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 20)
        Me.Label5.Text = "Destino"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label5)
        '
        'cboSucursalDesConsultaE
        '
        Me.cboSucursalDesConsultaE.Location = New System.Drawing.Point(346, 20)
        Me.cboSucursalDesConsultaE.Name = "cboSucursalDesConsultaE"
        Me.cboSucursalDesConsultaE.Size = New System.Drawing.Size(130, 21)
        Me.cboSucursalDesConsultaE.TabIndex = 41
        Me.FrameConsultas.Controls.Add(Me.cboSucursalDesConsultaE)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(482, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 20)
        Me.Label14.Text = "Del"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label14)
        '
        'DpFechaIni
        '
        Me.DpFechaIni.Location = New System.Drawing.Point(583, 20)
        Me.DpFechaIni.Name = "DpFechaIni"
        Me.DpFechaIni.Size = New System.Drawing.Size(130, 20)
        Me.DpFechaIni.TabIndex = 42
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(719, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 20)
        Me.Label4.Text = "Al"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label4)
        '
        'DpFechaFin
        '
        Me.DpFechaFin.Location = New System.Drawing.Point(820, 20)
        Me.DpFechaFin.Name = "DpFechaFin"
        Me.DpFechaFin.Size = New System.Drawing.Size(130, 20)
        Me.DpFechaFin.TabIndex = 43
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 47)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(95, 20)
        Me.Label47.Text = "Movimiento"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label47)
        '
        'txtMovimientoConsulta
        '
        Me.txtMovimientoConsulta.Location = New System.Drawing.Point(109, 47)
        Me.txtMovimientoConsulta.Name = "txtMovimientoConsulta"
        Me.txtMovimientoConsulta.Size = New System.Drawing.Size(130, 20)
        Me.txtMovimientoConsulta.TabIndex = 44
        Me.FrameConsultas.Controls.Add(Me.txtMovimientoConsulta)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(245, 47)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 20)
        Me.Label23.Text = "Estatus"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label23)
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(346, 47)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(130, 21)
        Me.CboEstatusConsulta.TabIndex = 45
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(482, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 20)
        Me.Label6.Text = ""
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FrameConsultas.Controls.Add(Me.Label6)
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(583, 47)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Size = New System.Drawing.Size(95, 27)
        Me.cmdRefrescar.TabIndex = 46
        Me.cmdRefrescar.Text = "Refrescar"
        Me.FrameConsultas.Controls.Add(Me.cmdRefrescar)
        '
        'BtnActualizar
        '
        Me.BtnActualizar.Location = New System.Drawing.Point(8, 80)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Size = New System.Drawing.Size(95, 27)
        Me.BtnActualizar.TabIndex = 47
        Me.BtnActualizar.Text = "Actualizar"
        Me.FrameConsultas.Controls.Add(Me.BtnActualizar)
        '
        'CmdReporteResumido
        '
        Me.CmdReporteResumido.Location = New System.Drawing.Point(109, 80)
        Me.CmdReporteResumido.Name = "CmdReporteResumido"
        Me.CmdReporteResumido.Size = New System.Drawing.Size(95, 27)
        Me.CmdReporteResumido.TabIndex = 48
        Me.CmdReporteResumido.Text = "Imprimir"
        Me.FrameConsultas.Controls.Add(Me.CmdReporteResumido)
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(210, 80)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(95, 27)
        Me.BtnExportarAExcel.TabIndex = 49
        Me.BtnExportarAExcel.Text = "Exportar a Excel"
        Me.FrameConsultas.Controls.Add(Me.BtnExportarAExcel)
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(8, 20)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(95, 27)
        Me.cmdNuevo.TabIndex = 50
        Me.cmdNuevo.Text = "Nuevo"
        Me.FrameAcciones.Controls.Add(Me.cmdNuevo)
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(109, 20)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(95, 27)
        Me.cmdModificar.TabIndex = 51
        Me.cmdModificar.Text = "Modificar"
        Me.FrameAcciones.Controls.Add(Me.cmdModificar)
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Location = New System.Drawing.Point(210, 20)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Size = New System.Drawing.Size(95, 27)
        Me.cmdConsultar.TabIndex = 52
        Me.cmdConsultar.Text = "Consultar"
        Me.FrameAcciones.Controls.Add(Me.cmdConsultar)
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(311, 20)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(95, 27)
        Me.cmdEliminar.TabIndex = 53
        Me.cmdEliminar.Text = "Eliminar"
        Me.FrameAcciones.Controls.Add(Me.cmdEliminar)
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(412, 20)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(95, 27)
        Me.CmdAceptar.TabIndex = 54
        Me.CmdAceptar.Text = "Aceptar"
        Me.FrameAcciones.Controls.Add(Me.CmdAceptar)
        '
        'CmdCancela
        '
        Me.CmdCancela.Location = New System.Drawing.Point(513, 20)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(95, 27)
        Me.CmdCancela.TabIndex = 55
        Me.CmdCancela.Text = "Cancelar"
        Me.FrameAcciones.Controls.Add(Me.CmdCancela)
        '
        'btnDesactualizar
        '
        Me.btnDesactualizar.Location = New System.Drawing.Point(614, 20)
        Me.btnDesactualizar.Name = "btnDesactualizar"
        Me.btnDesactualizar.Size = New System.Drawing.Size(95, 27)
        Me.btnDesactualizar.TabIndex = 56
        Me.btnDesactualizar.Text = "Desactualizar"
        Me.FrameAcciones.Controls.Add(Me.btnDesactualizar)
        '
        'CmdProdducion
        '
        Me.CmdProdducion.Location = New System.Drawing.Point(715, 20)
        Me.CmdProdducion.Name = "CmdProdducion"
        Me.CmdProdducion.Size = New System.Drawing.Size(95, 27)
        Me.CmdProdducion.TabIndex = 57
        Me.CmdProdducion.Text = "Produccion"
        Me.FrameAcciones.Controls.Add(Me.CmdProdducion)
        '
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(816, 20)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(95, 27)
        Me.CmdSalir.TabIndex = 58
        Me.CmdSalir.Text = "Salir"
        Me.FrameAcciones.Controls.Add(Me.CmdSalir)
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.ReadOnly = True
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColSucursalOri, Me.ColMovimiento, Me.ColTipoMovimiento, Me.ColFolioAlmacen, Me.ColEstatus, Me.ColPoliza, Me.ColDoctoOrigen, Me.ColFolioDoctoOrigen, Me.ColFecha, Me.ColConcepto, Me.ColRenglones, Me.ColCantidadArt, Me.ColSubtotal, Me.ColImpIva, Me.ColImporte, Me.ColFum, Me.ColId_Usuario, Me.ColES})
        Me.ColSucursalOri.Name = "ColSucursalOri"
        Me.ColSucursalOri.HeaderText = "SucursalOri"
        Me.ColMovimiento.Name = "ColMovimiento"
        Me.ColMovimiento.HeaderText = "Movimiento"
        Me.ColTipoMovimiento.Name = "ColTipoMovimiento"
        Me.ColTipoMovimiento.HeaderText = "TipoMovimiento"
        Me.ColFolioAlmacen.Name = "ColFolioAlmacen"
        Me.ColFolioAlmacen.HeaderText = "FolioAlmacen"
        Me.ColEstatus.Name = "ColEstatus"
        Me.ColEstatus.HeaderText = "Estatus"
        Me.ColPoliza.Name = "ColPoliza"
        Me.ColPoliza.HeaderText = "Poliza"
        Me.ColDoctoOrigen.Name = "ColDoctoOrigen"
        Me.ColDoctoOrigen.HeaderText = "DoctoOrigen"
        Me.ColFolioDoctoOrigen.Name = "ColFolioDoctoOrigen"
        Me.ColFolioDoctoOrigen.HeaderText = "FolioDoctoOrigen"
        Me.ColFecha.Name = "ColFecha"
        Me.ColFecha.HeaderText = "Fecha"
        Me.ColConcepto.Name = "ColConcepto"
        Me.ColConcepto.HeaderText = "Concepto"
        Me.ColRenglones.Name = "ColRenglones"
        Me.ColRenglones.HeaderText = "Renglones"
        Me.ColCantidadArt.Name = "ColCantidadArt"
        Me.ColCantidadArt.HeaderText = "CantidadArt"
        Me.ColSubtotal.Name = "ColSubtotal"
        Me.ColSubtotal.HeaderText = "Subtotal"
        Me.ColImpIva.Name = "ColImpIva"
        Me.ColImpIva.HeaderText = "ImpIva"
        Me.ColImporte.Name = "ColImporte"
        Me.ColImporte.HeaderText = "Importe"
        Me.ColFum.Name = "ColFum"
        Me.ColFum.HeaderText = "Fum"
        Me.ColId_Usuario.Name = "ColId_Usuario"
        Me.ColId_Usuario.HeaderText = "Id_Usuario"
        Me.ColES.Name = "ColES"
        Me.ColES.HeaderText = "ES"
        Me.GridArti.AllowUserToAddRows = False
        Me.GridArti.ReadOnly = True
        Me.GridArti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridArti.AutoGenerateColumns = False
        Me.GridArti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColRenglon, Me.Articulo, Me.Descripcion, Me.UnidadVta, Me.Solicitada, Me.Enviada, Me.Recibida, Me.Pendiente, Me.CostoUnitario, Me.Importe, Me.iva, Me.ImpIVA, Me.PorcDscto, Me.Dscto, Me.subtotal, Me.Movimientodet})
        Me.ColRenglon.Name = "ColRenglon"
        Me.ColRenglon.HeaderText = "Renglon"
        Me.ColRenglon.DataPropertyName = "Renglon"
        Me.Articulo.Name = "Articulo"
        Me.Articulo.HeaderText = "Articulo"
        Me.Articulo.DataPropertyName = "Articulo"
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.HeaderText = "Descripcion"
        Me.Descripcion.DataPropertyName = "Descripcion"
        Me.UnidadVta.Name = "UnidadVta"
        Me.UnidadVta.HeaderText = "UnidadVta"
        Me.UnidadVta.DataPropertyName = "unidadvta"
        Me.Solicitada.Name = "Solicitada"
        Me.Solicitada.HeaderText = "Solicitada"
        Me.Solicitada.DataPropertyName = "solicitada"
        Me.Enviada.Name = "Enviada"
        Me.Enviada.HeaderText = "Enviada"
        Me.Enviada.DataPropertyName = "enviada"
        Me.Recibida.Name = "Recibida"
        Me.Recibida.HeaderText = "Recibida"
        Me.Recibida.DataPropertyName = "recibida"
        Me.Pendiente.Name = "Pendiente"
        Me.Pendiente.HeaderText = "Pendiente"
        Me.Pendiente.DataPropertyName = "pendiente"
        Me.CostoUnitario.Name = "CostoUnitario"
        Me.CostoUnitario.HeaderText = "CostoUnitario"
        Me.CostoUnitario.DataPropertyName = "costo"
        Me.Importe.Name = "Importe"
        Me.Importe.HeaderText = "Importe"
        Me.Importe.DataPropertyName = "importe"
        Me.iva.Name = "Iva"
        Me.iva.HeaderText = "iva"
        Me.iva.DataPropertyName = "iva"
        Me.ImpIVA.Name = "ImpIva"
        Me.ImpIVA.HeaderText = "ImpIVA"
        Me.ImpIVA.DataPropertyName = "impiva"
        Me.PorcDscto.Name = "PorcDscto"
        Me.PorcDscto.HeaderText = "PorcDscto"
        Me.PorcDscto.DataPropertyName = "porcdscto"
        Me.Dscto.Name = "Dscto"
        Me.Dscto.HeaderText = "Dscto"
        Me.Dscto.DataPropertyName = "dscto"
        Me.subtotal.Name = "Subtotal"
        Me.subtotal.HeaderText = "subtotal"
        Me.subtotal.DataPropertyName = "subtotal"
        Me.Movimientodet.Name = "Movimientodet"
        Me.Movimientodet.HeaderText = "Movimientodet"
        Me.Movimientodet.DataPropertyName = "Movimiento"
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "ENPROCESO", "ACTUALIZADO", "CANCELADO"})
        '
        'frmArticulosConv
        '
        Me.ClientSize = New System.Drawing.Size(985, 588)
        Me.Name = "frmArticulosConv"
        Me.Text = "Envasado de Articulos"
    End Sub

End Class
