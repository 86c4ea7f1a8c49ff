Partial Class FrmTraspasosTodoTipoSuc
    Inherits System.Windows.Forms.Form

    Friend WithEvents Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pnlEnv As System.Windows.Forms.Panel
    Friend WithEvents CboSucursalOriConsultaE As System.Windows.Forms.ComboBox
    Friend WithEvents lbltituloSuc1 As System.Windows.Forms.Label
    Friend WithEvents cboSucursalDesConsultaE As System.Windows.Forms.ComboBox
    Friend WithEvents lblTituloSuc As System.Windows.Forms.Label
    Friend WithEvents txtMovimientoConsulta As System.Windows.Forms.TextBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Private WithEvents BtnSolicitar As System.Windows.Forms.Button
    Private WithEvents CmdReporteResumido As System.Windows.Forms.Button
    Friend WithEvents FrameConsultas As System.Windows.Forms.GroupBox
    Private WithEvents BtnExportarAExcel As System.Windows.Forms.Button
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents DpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboEstatusConsulta As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents cmdRefrescar As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FrameAcciones As System.Windows.Forms.GroupBox
    Private WithEvents CmdSalir As System.Windows.Forms.Button
    Private WithEvents cmdEliminar As System.Windows.Forms.Button
    Private WithEvents cmdConsultar As System.Windows.Forms.Button
    Private WithEvents cmdModificar As System.Windows.Forms.Button
    Private WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents ReportDocument1 As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Private WithEvents btnRechazarSol As System.Windows.Forms.Button
    Private WithEvents btnAceptarSol As System.Windows.Forms.Button
    Private WithEvents btnEnviar As System.Windows.Forms.Button
    Private WithEvents btnRecibir As System.Windows.Forms.Button
    Friend WithEvents pnlFormas As System.Windows.Forms.Panel
    Friend WithEvents PanelTabSolTra As System.Windows.Forms.Panel
    Friend WithEvents PanelSelectedSOLTRA As System.Windows.Forms.Panel
    Friend WithEvents btnTabSolTra As System.Windows.Forms.Button
    Friend WithEvents SSTab As System.Windows.Forms.TabControl
    Friend WithEvents TabSolicitudes As System.Windows.Forms.TabPage
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents TabEnviados As System.Windows.Forms.TabPage
    Friend WithEvents GridEnviados As System.Windows.Forms.DataGridView
    Friend WithEvents TabRecibidos As System.Windows.Forms.TabPage
    Friend WithEvents GridRecibidos As System.Windows.Forms.DataGridView
    Friend WithEvents PanelTabTraEnv As System.Windows.Forms.Panel
    Friend WithEvents PanelSelectedTRAENV As System.Windows.Forms.Panel
    Friend WithEvents btnTabTraEnv As System.Windows.Forms.Button
    Friend WithEvents PanelTabTraRec As System.Windows.Forms.Panel
    Friend WithEvents PanelSelectedTraRec As System.Windows.Forms.Panel
    Friend WithEvents btnTabTraRec As System.Windows.Forms.Button
    Friend WithEvents ColMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTipoMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFolioAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSucursalDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSucursalOri As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEstatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTraEnv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTraRec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEntradaSalida As System.Windows.Forms.DataGridViewTextBoxColumn
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.ReportDocument1 = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.TabSolicitudes = New System.Windows.Forms.TabPage()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.TabEnviados = New System.Windows.Forms.TabPage()
        Me.GridEnviados = New System.Windows.Forms.DataGridView()
        Me.TabRecibidos = New System.Windows.Forms.TabPage()
        Me.GridRecibidos = New System.Windows.Forms.DataGridView()
        Me.FrameAcciones = New System.Windows.Forms.GroupBox()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdConsultar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.BtnSolicitar = New System.Windows.Forms.Button()
        Me.btnAceptarSol = New System.Windows.Forms.Button()
        Me.btnRechazarSol = New System.Windows.Forms.Button()
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.btnRecibir = New System.Windows.Forms.Button()
        Me.CmdReporteResumido = New System.Windows.Forms.Button()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.pnlFormas = New System.Windows.Forms.Panel()
        Me.PanelTabSolTra = New System.Windows.Forms.Panel()
        Me.btnTabSolTra = New System.Windows.Forms.Button()
        Me.PanelSelectedSOLTRA = New System.Windows.Forms.Panel()
        Me.PanelTabTraEnv = New System.Windows.Forms.Panel()
        Me.btnTabTraEnv = New System.Windows.Forms.Button()
        Me.PanelSelectedTRAENV = New System.Windows.Forms.Panel()
        Me.PanelTabTraRec = New System.Windows.Forms.Panel()
        Me.btnTabTraRec = New System.Windows.Forms.Button()
        Me.PanelSelectedTraRec = New System.Windows.Forms.Panel()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtMovimientoConsulta = New System.Windows.Forms.TextBox()
        Me.pnlEnv = New System.Windows.Forms.Panel()
        Me.lblTituloSuc = New System.Windows.Forms.Label()
        Me.CboSucursalOriConsultaE = New System.Windows.Forms.ComboBox()
        Me.lbltituloSuc1 = New System.Windows.Forms.Label()
        Me.cboSucursalDesConsultaE = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.cmdRefrescar = New System.Windows.Forms.Button()
        Me.ColMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipoMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolioAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSucursalDes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSucursalOri = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTraEnv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTraRec = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFechaEnvio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFechaRecibe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRenglones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidadArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSubtotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImpIva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColESucursalOri = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColETipoMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEFolioAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColESucursalDes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEMovimiento1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColETipoMovimiento1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEFolio1Almacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEEstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEPoliza = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColEFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColERenglones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColECantidadArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColESubtotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEImpIva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEntradaSalida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRSucursalOri = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRTipoMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRFolioAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRSucursalDes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRMovimiento1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRTipoMovimiento1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRFolio1Almacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColREstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRPoliza = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColRFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRRenglones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRCantidadArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRSubtotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRImpIva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SSTab.SuspendLayout()
        Me.TabSolicitudes.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEnviados.SuspendLayout()
        CType(Me.GridEnviados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabRecibidos.SuspendLayout()
        CType(Me.GridRecibidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameAcciones.SuspendLayout()
        Me.pnlFormas.SuspendLayout()
        Me.PanelTabSolTra.SuspendLayout()
        Me.PanelSelectedSOLTRA.SuspendLayout()
        Me.PanelTabTraEnv.SuspendLayout()
        Me.PanelSelectedTRAENV.SuspendLayout()
        Me.PanelTabTraRec.SuspendLayout()
        Me.PanelSelectedTraRec.SuspendLayout()
        Me.FrameConsultas.SuspendLayout()
        Me.pnlEnv.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSTab
        '
        Me.SSTab.Controls.Add(Me.TabSolicitudes)
        Me.SSTab.Controls.Add(Me.TabEnviados)
        Me.SSTab.Controls.Add(Me.TabRecibidos)
        Me.SSTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SSTab.Name = "SSTab"
        Me.SSTab.Size = New System.Drawing.Size(870, 450)
        Me.SSTab.TabIndex = 0
        '
        'TabSolicitudes
        '
        Me.TabSolicitudes.Controls.Add(Me.Grid)
        Me.TabSolicitudes.Location = New System.Drawing.Point(4, 22)
        Me.TabSolicitudes.Name = "TabSolicitudes"
        Me.TabSolicitudes.Size = New System.Drawing.Size(862, 280)
        Me.TabSolicitudes.Text = "Solicitudes"
        '
        'Grid
        '
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColMovimiento, Me.ColTipoMovimiento, Me.ColFolioAlmacen, Me.ColSucursalDes, Me.ColSucursalOri, Me.ColEstatus, Me.colTraEnv, Me.ColTraRec, Me.ColFecha, Me.ColFechaEnvio, Me.ColFechaRecibe, Me.ColConcepto, Me.ColRenglones, Me.ColCantidadArt, Me.ColSubtotal, Me.ColImpIva, Me.ColImporte, Me.ColFum, Me.ColId_Usuario})
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.Name = "Grid"
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ReadOnly = True
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.MultiSelect = False
        '
        'TabEnviados
        '
        Me.TabEnviados.Controls.Add(Me.GridEnviados)
        Me.TabEnviados.Location = New System.Drawing.Point(4, 22)
        Me.TabEnviados.Name = "TabEnviados"
        Me.TabEnviados.Size = New System.Drawing.Size(862, 280)
        Me.TabEnviados.Text = "Enviados"
        '
        'GridEnviados
        '
        Me.GridEnviados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColESucursalOri, Me.ColEMovimiento, Me.ColETipoMovimiento, Me.ColEFolioAlmacen, Me.ColESucursalDes, Me.colEMovimiento1, Me.ColETipoMovimiento1, Me.ColEFolio1Almacen, Me.ColEEstatus, Me.ColEPoliza, Me.ColEFecha, Me.ColEConcepto, Me.ColERenglones, Me.ColECantidadArt, Me.ColESubtotal, Me.ColEImpIva, Me.ColEImporte, Me.ColEFum, Me.ColEId_Usuario, Me.ColEntradaSalida})
        Me.GridEnviados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEnviados.Name = "GridEnviados"
        Me.GridEnviados.AllowUserToAddRows = False
        Me.GridEnviados.AllowUserToDeleteRows = False
        Me.GridEnviados.ReadOnly = True
        Me.GridEnviados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridEnviados.MultiSelect = False
        '
        'TabRecibidos
        '
        Me.TabRecibidos.Controls.Add(Me.GridRecibidos)
        Me.TabRecibidos.Location = New System.Drawing.Point(4, 22)
        Me.TabRecibidos.Name = "TabRecibidos"
        Me.TabRecibidos.Size = New System.Drawing.Size(862, 280)
        Me.TabRecibidos.Text = "Recibidos"
        '
        'GridRecibidos
        '
        Me.GridRecibidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColRSucursalOri, Me.ColRMovimiento, Me.ColRTipoMovimiento, Me.ColRFolioAlmacen, Me.ColRSucursalDes, Me.colRMovimiento1, Me.ColRTipoMovimiento1, Me.ColRFolio1Almacen, Me.ColREstatus, Me.ColRPoliza, Me.ColRFecha, Me.ColRConcepto, Me.ColRRenglones, Me.ColRCantidadArt, Me.ColRSubtotal, Me.ColRImpIva, Me.ColRImporte, Me.ColRFum, Me.ColRId_Usuario, Me.ColES})
        Me.GridRecibidos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridRecibidos.Name = "GridRecibidos"
        Me.GridRecibidos.AllowUserToAddRows = False
        Me.GridRecibidos.AllowUserToDeleteRows = False
        Me.GridRecibidos.ReadOnly = True
        Me.GridRecibidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridRecibidos.MultiSelect = False
        '
        'FrameAcciones
        '
        Me.FrameAcciones.Controls.Add(Me.CmdSalir)
        Me.FrameAcciones.Controls.Add(Me.BtnExportarAExcel)
        Me.FrameAcciones.Controls.Add(Me.CmdReporteResumido)
        Me.FrameAcciones.Controls.Add(Me.btnRecibir)
        Me.FrameAcciones.Controls.Add(Me.btnEnviar)
        Me.FrameAcciones.Controls.Add(Me.btnRechazarSol)
        Me.FrameAcciones.Controls.Add(Me.btnAceptarSol)
        Me.FrameAcciones.Controls.Add(Me.BtnSolicitar)
        Me.FrameAcciones.Controls.Add(Me.cmdEliminar)
        Me.FrameAcciones.Controls.Add(Me.cmdConsultar)
        Me.FrameAcciones.Controls.Add(Me.cmdModificar)
        Me.FrameAcciones.Controls.Add(Me.cmdNuevo)
        Me.FrameAcciones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FrameAcciones.Name = "FrameAcciones"
        Me.FrameAcciones.Size = New System.Drawing.Size(870, 70)
        Me.FrameAcciones.TabIndex = 1
        Me.FrameAcciones.Text = "Acciones"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(6, 22)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(68, 35)
        Me.cmdNuevo.TabIndex = 0
        Me.cmdNuevo.Text = "Nuevo"
        Me.cmdNuevo.UseVisualStyleBackColor = True
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(77, 22)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(68, 35)
        Me.cmdModificar.TabIndex = 1
        Me.cmdModificar.Text = "Modificar"
        Me.cmdModificar.UseVisualStyleBackColor = True
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Location = New System.Drawing.Point(148, 22)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Size = New System.Drawing.Size(68, 35)
        Me.cmdConsultar.TabIndex = 2
        Me.cmdConsultar.Text = "Consultar"
        Me.cmdConsultar.UseVisualStyleBackColor = True
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(219, 22)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(68, 35)
        Me.cmdEliminar.TabIndex = 3
        Me.cmdEliminar.Text = "Eliminar"
        Me.cmdEliminar.UseVisualStyleBackColor = True
        '
        'BtnSolicitar
        '
        Me.BtnSolicitar.Location = New System.Drawing.Point(290, 22)
        Me.BtnSolicitar.Name = "BtnSolicitar"
        Me.BtnSolicitar.Size = New System.Drawing.Size(68, 35)
        Me.BtnSolicitar.TabIndex = 4
        Me.BtnSolicitar.Text = "Solicitar"
        Me.BtnSolicitar.UseVisualStyleBackColor = True
        '
        'btnAceptarSol
        '
        Me.btnAceptarSol.Location = New System.Drawing.Point(361, 22)
        Me.btnAceptarSol.Name = "btnAceptarSol"
        Me.btnAceptarSol.Size = New System.Drawing.Size(68, 35)
        Me.btnAceptarSol.TabIndex = 5
        Me.btnAceptarSol.Text = "Aceptar"
        Me.btnAceptarSol.UseVisualStyleBackColor = True
        '
        'btnRechazarSol
        '
        Me.btnRechazarSol.Location = New System.Drawing.Point(432, 22)
        Me.btnRechazarSol.Name = "btnRechazarSol"
        Me.btnRechazarSol.Size = New System.Drawing.Size(68, 35)
        Me.btnRechazarSol.TabIndex = 6
        Me.btnRechazarSol.Text = "Rechazar"
        Me.btnRechazarSol.UseVisualStyleBackColor = True
        '
        'btnEnviar
        '
        Me.btnEnviar.Location = New System.Drawing.Point(503, 22)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(68, 35)
        Me.btnEnviar.TabIndex = 7
        Me.btnEnviar.Text = "Enviar"
        Me.btnEnviar.UseVisualStyleBackColor = True
        '
        'btnRecibir
        '
        Me.btnRecibir.Location = New System.Drawing.Point(574, 22)
        Me.btnRecibir.Name = "btnRecibir"
        Me.btnRecibir.Size = New System.Drawing.Size(68, 35)
        Me.btnRecibir.TabIndex = 8
        Me.btnRecibir.Text = "Recibir"
        Me.btnRecibir.UseVisualStyleBackColor = True
        '
        'CmdReporteResumido
        '
        Me.CmdReporteResumido.Location = New System.Drawing.Point(645, 22)
        Me.CmdReporteResumido.Name = "CmdReporteResumido"
        Me.CmdReporteResumido.Size = New System.Drawing.Size(68, 35)
        Me.CmdReporteResumido.TabIndex = 9
        Me.CmdReporteResumido.Text = "Imprimir"
        Me.CmdReporteResumido.UseVisualStyleBackColor = True
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(716, 22)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(68, 35)
        Me.BtnExportarAExcel.TabIndex = 10
        Me.BtnExportarAExcel.Text = "Excel"
        Me.BtnExportarAExcel.UseVisualStyleBackColor = True
        '
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(787, 22)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(68, 35)
        Me.CmdSalir.TabIndex = 11
        Me.CmdSalir.Text = "Salir"
        Me.CmdSalir.UseVisualStyleBackColor = True
        '
        'pnlFormas
        '
        Me.pnlFormas.Controls.Add(Me.PanelTabTraRec)
        Me.pnlFormas.Controls.Add(Me.PanelTabTraEnv)
        Me.pnlFormas.Controls.Add(Me.PanelTabSolTra)
        Me.pnlFormas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFormas.Name = "pnlFormas"
        Me.pnlFormas.Size = New System.Drawing.Size(870, 36)
        Me.pnlFormas.TabIndex = 2
        '
        'PanelTabSolTra
        '
        Me.PanelTabSolTra.Controls.Add(Me.PanelSelectedSOLTRA)
        Me.PanelTabSolTra.Controls.Add(Me.btnTabSolTra)
        Me.PanelTabSolTra.Location = New System.Drawing.Point(5, 0)
        Me.PanelTabSolTra.Name = "PanelTabSolTra"
        Me.PanelTabSolTra.Size = New System.Drawing.Size(180, 36)
        Me.PanelTabSolTra.TabIndex = 0
        '
        'btnTabSolTra
        '
        Me.btnTabSolTra.Location = New System.Drawing.Point(0, 0)
        Me.btnTabSolTra.Name = "btnTabSolTra"
        Me.btnTabSolTra.Size = New System.Drawing.Size(180, 30)
        Me.btnTabSolTra.TabIndex = 0
        Me.btnTabSolTra.Text = "Solicitudes"
        Me.btnTabSolTra.UseVisualStyleBackColor = True
        '
        'PanelSelectedSOLTRA
        '
        Me.PanelSelectedSOLTRA.Location = New System.Drawing.Point(0, 31)
        Me.PanelSelectedSOLTRA.Name = "PanelSelectedSOLTRA"
        Me.PanelSelectedSOLTRA.Size = New System.Drawing.Size(180, 5)
        Me.PanelSelectedSOLTRA.TabIndex = 1
        Me.PanelSelectedSOLTRA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'PanelTabTraEnv
        '
        Me.PanelTabTraEnv.Controls.Add(Me.PanelSelectedTRAENV)
        Me.PanelTabTraEnv.Controls.Add(Me.btnTabTraEnv)
        Me.PanelTabTraEnv.Location = New System.Drawing.Point(190, 0)
        Me.PanelTabTraEnv.Name = "PanelTabTraEnv"
        Me.PanelTabTraEnv.Size = New System.Drawing.Size(180, 36)
        Me.PanelTabTraEnv.TabIndex = 1
        '
        'btnTabTraEnv
        '
        Me.btnTabTraEnv.Location = New System.Drawing.Point(0, 0)
        Me.btnTabTraEnv.Name = "btnTabTraEnv"
        Me.btnTabTraEnv.Size = New System.Drawing.Size(180, 30)
        Me.btnTabTraEnv.TabIndex = 0
        Me.btnTabTraEnv.Text = "Enviados"
        Me.btnTabTraEnv.UseVisualStyleBackColor = True
        '
        'PanelSelectedTRAENV
        '
        Me.PanelSelectedTRAENV.Location = New System.Drawing.Point(0, 31)
        Me.PanelSelectedTRAENV.Name = "PanelSelectedTRAENV"
        Me.PanelSelectedTRAENV.Size = New System.Drawing.Size(180, 5)
        Me.PanelSelectedTRAENV.TabIndex = 1
        '
        'PanelTabTraRec
        '
        Me.PanelTabTraRec.Controls.Add(Me.PanelSelectedTraRec)
        Me.PanelTabTraRec.Controls.Add(Me.btnTabTraRec)
        Me.PanelTabTraRec.Location = New System.Drawing.Point(375, 0)
        Me.PanelTabTraRec.Name = "PanelTabTraRec"
        Me.PanelTabTraRec.Size = New System.Drawing.Size(180, 36)
        Me.PanelTabTraRec.TabIndex = 2
        '
        'btnTabTraRec
        '
        Me.btnTabTraRec.Location = New System.Drawing.Point(0, 0)
        Me.btnTabTraRec.Name = "btnTabTraRec"
        Me.btnTabTraRec.Size = New System.Drawing.Size(180, 30)
        Me.btnTabTraRec.TabIndex = 0
        Me.btnTabTraRec.Text = "Recibidos"
        Me.btnTabTraRec.UseVisualStyleBackColor = True
        '
        'PanelSelectedTraRec
        '
        Me.PanelSelectedTraRec.Location = New System.Drawing.Point(0, 31)
        Me.PanelSelectedTraRec.Name = "PanelSelectedTraRec"
        Me.PanelSelectedTraRec.Size = New System.Drawing.Size(180, 5)
        Me.PanelSelectedTraRec.TabIndex = 1
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Controls.Add(Me.cmdRefrescar)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label6)
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        Me.FrameConsultas.Controls.Add(Me.Label4)
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        Me.FrameConsultas.Controls.Add(Me.Label14)
        Me.FrameConsultas.Controls.Add(Me.pnlEnv)
        Me.FrameConsultas.Controls.Add(Me.txtMovimientoConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label23)
        Me.FrameConsultas.Dock = System.Windows.Forms.DockStyle.Top
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Size = New System.Drawing.Size(870, 95)
        Me.FrameConsultas.TabIndex = 3
        Me.FrameConsultas.Text = "Consultas"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(10, 25)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(70, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Movimiento"
        Me.Label23.AutoSize = True
        '
        'txtMovimientoConsulta
        '
        Me.txtMovimientoConsulta.Location = New System.Drawing.Point(85, 22)
        Me.txtMovimientoConsulta.Name = "txtMovimientoConsulta"
        Me.txtMovimientoConsulta.Size = New System.Drawing.Size(120, 20)
        Me.txtMovimientoConsulta.TabIndex = 1
        '
        'pnlEnv
        '
        Me.pnlEnv.Controls.Add(Me.cboSucursalDesConsultaE)
        Me.pnlEnv.Controls.Add(Me.lbltituloSuc1)
        Me.pnlEnv.Controls.Add(Me.CboSucursalOriConsultaE)
        Me.pnlEnv.Controls.Add(Me.lblTituloSuc)
        Me.pnlEnv.Location = New System.Drawing.Point(215, 16)
        Me.pnlEnv.Name = "pnlEnv"
        Me.pnlEnv.Size = New System.Drawing.Size(470, 30)
        Me.pnlEnv.TabIndex = 2
        '
        'lblTituloSuc
        '
        Me.lblTituloSuc.Location = New System.Drawing.Point(0, 9)
        Me.lblTituloSuc.Name = "lblTituloSuc"
        Me.lblTituloSuc.Size = New System.Drawing.Size(60, 13)
        Me.lblTituloSuc.TabIndex = 0
        Me.lblTituloSuc.Text = "Solicita"
        Me.lblTituloSuc.AutoSize = True
        '
        'CboSucursalOriConsultaE
        '
        Me.CboSucursalOriConsultaE.Location = New System.Drawing.Point(65, 5)
        Me.CboSucursalOriConsultaE.Name = "CboSucursalOriConsultaE"
        Me.CboSucursalOriConsultaE.Size = New System.Drawing.Size(160, 21)
        Me.CboSucursalOriConsultaE.TabIndex = 1
        Me.CboSucursalOriConsultaE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSucursalOriConsultaE.FormattingEnabled = True
        '
        'lbltituloSuc1
        '
        Me.lbltituloSuc1.Location = New System.Drawing.Point(240, 9)
        Me.lbltituloSuc1.Name = "lbltituloSuc1"
        Me.lbltituloSuc1.Size = New System.Drawing.Size(60, 13)
        Me.lbltituloSuc1.TabIndex = 2
        Me.lbltituloSuc1.Text = "Envia"
        Me.lbltituloSuc1.AutoSize = True
        '
        'cboSucursalDesConsultaE
        '
        Me.cboSucursalDesConsultaE.Location = New System.Drawing.Point(305, 5)
        Me.cboSucursalDesConsultaE.Name = "cboSucursalDesConsultaE"
        Me.cboSucursalDesConsultaE.Size = New System.Drawing.Size(160, 21)
        Me.cboSucursalDesConsultaE.TabIndex = 3
        Me.cboSucursalDesConsultaE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSucursalDesConsultaE.FormattingEnabled = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 60)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(30, 13)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Del"
        Me.Label14.AutoSize = True
        '
        'DpFechaIni
        '
        Me.DpFechaIni.Location = New System.Drawing.Point(45, 56)
        Me.DpFechaIni.Name = "DpFechaIni"
        Me.DpFechaIni.Size = New System.Drawing.Size(190, 20)
        Me.DpFechaIni.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(245, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Al"
        Me.Label4.AutoSize = True
        '
        'DpFechaFin
        '
        Me.DpFechaFin.Location = New System.Drawing.Point(270, 56)
        Me.DpFechaFin.Name = "DpFechaFin"
        Me.DpFechaFin.Size = New System.Drawing.Size(190, 20)
        Me.DpFechaFin.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(475, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Estatus"
        Me.Label6.AutoSize = True
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(525, 56)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(130, 21)
        Me.CboEstatusConsulta.TabIndex = 8
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.FormattingEnabled = True
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "PENDIENTE", "ACEPTADO", "ENVIADO", "RECHAZADO", "CANCELADO", "ACTUALIZAD"})
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(700, 20)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Size = New System.Drawing.Size(100, 35)
        Me.cmdRefrescar.TabIndex = 9
        Me.cmdRefrescar.Text = "Refrescar"
        Me.cmdRefrescar.UseVisualStyleBackColor = True
        '
        'ColMovimiento
        '
        Me.ColMovimiento.HeaderText = "Movimiento"
        Me.ColMovimiento.Name = "ColMovimiento"
        Me.ColMovimiento.ReadOnly = True
        Me.ColMovimiento.Width = 100
        '
        'ColTipoMovimiento
        '
        Me.ColTipoMovimiento.HeaderText = "Tipo"
        Me.ColTipoMovimiento.Name = "ColTipoMovimiento"
        Me.ColTipoMovimiento.ReadOnly = True
        Me.ColTipoMovimiento.Width = 70
        '
        'ColFolioAlmacen
        '
        Me.ColFolioAlmacen.HeaderText = "Folio"
        Me.ColFolioAlmacen.Name = "ColFolioAlmacen"
        Me.ColFolioAlmacen.ReadOnly = True
        Me.ColFolioAlmacen.Width = 70
        '
        'ColSucursalDes
        '
        Me.ColSucursalDes.HeaderText = "Solicita"
        Me.ColSucursalDes.Name = "ColSucursalDes"
        Me.ColSucursalDes.ReadOnly = True
        Me.ColSucursalDes.Width = 80
        '
        'ColSucursalOri
        '
        Me.ColSucursalOri.HeaderText = "Envia"
        Me.ColSucursalOri.Name = "ColSucursalOri"
        Me.ColSucursalOri.ReadOnly = True
        Me.ColSucursalOri.Width = 80
        '
        'ColEstatus
        '
        Me.ColEstatus.HeaderText = "Estatus"
        ' Mono finds a grid column by name matching case, and FormateaGrid asks for "Colestatus".
        Me.ColEstatus.Name = "Colestatus"
        Me.ColEstatus.ReadOnly = True
        Me.ColEstatus.Width = 90
        '
        'colTraEnv
        '
        Me.colTraEnv.HeaderText = "Traspaso Enviado"
        Me.colTraEnv.Name = "colTraEnv"
        Me.colTraEnv.ReadOnly = True
        Me.colTraEnv.Width = 100
        '
        'ColTraRec
        '
        Me.ColTraRec.HeaderText = "Traspaso Recibido"
        Me.ColTraRec.Name = "ColTraRec"
        Me.ColTraRec.ReadOnly = True
        Me.ColTraRec.Width = 100
        '
        'ColFecha
        '
        Me.ColFecha.HeaderText = "Fecha"
        Me.ColFecha.Name = "ColFecha"
        Me.ColFecha.ReadOnly = True
        Me.ColFecha.Width = 80
        '
        'ColFechaEnvio
        '
        Me.ColFechaEnvio.HeaderText = "Fecha Envio"
        Me.ColFechaEnvio.Name = "ColFechaEnvio"
        Me.ColFechaEnvio.ReadOnly = True
        Me.ColFechaEnvio.Width = 80
        '
        'ColFechaRecibe
        '
        Me.ColFechaRecibe.HeaderText = "Fecha Recibe"
        Me.ColFechaRecibe.Name = "ColFechaRecibe"
        Me.ColFechaRecibe.ReadOnly = True
        Me.ColFechaRecibe.Width = 80
        '
        'ColConcepto
        '
        Me.ColConcepto.HeaderText = "Comentarios"
        Me.ColConcepto.Name = "ColConcepto"
        Me.ColConcepto.ReadOnly = True
        Me.ColConcepto.Width = 150
        '
        'ColRenglones
        '
        Me.ColRenglones.HeaderText = "Renglones"
        Me.ColRenglones.Name = "ColRenglones"
        Me.ColRenglones.ReadOnly = True
        Me.ColRenglones.Width = 70
        '
        'ColCantidadArt
        '
        Me.ColCantidadArt.HeaderText = "Articulos"
        Me.ColCantidadArt.Name = "ColCantidadArt"
        Me.ColCantidadArt.ReadOnly = True
        Me.ColCantidadArt.Width = 70
        '
        'ColSubtotal
        '
        Me.ColSubtotal.HeaderText = "Subtotal"
        Me.ColSubtotal.Name = "ColSubtotal"
        Me.ColSubtotal.ReadOnly = True
        Me.ColSubtotal.Width = 90
        '
        'ColImpIva
        '
        Me.ColImpIva.HeaderText = "IVA"
        Me.ColImpIva.Name = "ColImpIva"
        Me.ColImpIva.ReadOnly = True
        Me.ColImpIva.Width = 80
        '
        'ColImporte
        '
        Me.ColImporte.HeaderText = "Importe"
        Me.ColImporte.Name = "ColImporte"
        Me.ColImporte.ReadOnly = True
        Me.ColImporte.Width = 90
        '
        'ColFum
        '
        Me.ColFum.HeaderText = "Fum"
        Me.ColFum.Name = "ColFum"
        Me.ColFum.ReadOnly = True
        Me.ColFum.Width = 130
        '
        'ColId_Usuario
        '
        Me.ColId_Usuario.HeaderText = "Usuario"
        Me.ColId_Usuario.Name = "ColId_Usuario"
        Me.ColId_Usuario.ReadOnly = True
        Me.ColId_Usuario.Width = 80
        '
        'ColESucursalOri
        '
        Me.ColESucursalOri.HeaderText = "Envia"
        Me.ColESucursalOri.Name = "ColESucursalOri"
        Me.ColESucursalOri.ReadOnly = True
        Me.ColESucursalOri.Width = 70
        '
        'ColEMovimiento
        '
        Me.ColEMovimiento.HeaderText = "Movimiento"
        Me.ColEMovimiento.Name = "ColEMovimiento"
        Me.ColEMovimiento.ReadOnly = True
        Me.ColEMovimiento.Width = 100
        '
        'ColETipoMovimiento
        '
        Me.ColETipoMovimiento.HeaderText = "Tipo"
        Me.ColETipoMovimiento.Name = "ColETipoMovimiento"
        Me.ColETipoMovimiento.ReadOnly = True
        Me.ColETipoMovimiento.Width = 70
        '
        'ColEFolioAlmacen
        '
        Me.ColEFolioAlmacen.HeaderText = "Folio"
        Me.ColEFolioAlmacen.Name = "ColEFolioAlmacen"
        Me.ColEFolioAlmacen.ReadOnly = True
        Me.ColEFolioAlmacen.Width = 70
        '
        'ColESucursalDes
        '
        Me.ColESucursalDes.HeaderText = "Recibe"
        Me.ColESucursalDes.Name = "ColESucursalDes"
        Me.ColESucursalDes.ReadOnly = True
        Me.ColESucursalDes.Width = 70
        '
        'colEMovimiento1
        '
        Me.colEMovimiento1.HeaderText = "Movimiento Envio"
        Me.colEMovimiento1.Name = "colEMovimiento1"
        Me.colEMovimiento1.ReadOnly = True
        Me.colEMovimiento1.Width = 100
        '
        'ColETipoMovimiento1
        '
        Me.ColETipoMovimiento1.HeaderText = "Tipo Envio"
        Me.ColETipoMovimiento1.Name = "ColETipoMovimiento1"
        Me.ColETipoMovimiento1.ReadOnly = True
        Me.ColETipoMovimiento1.Width = 70
        '
        'ColEFolio1Almacen
        '
        Me.ColEFolio1Almacen.HeaderText = "Folio Envio"
        Me.ColEFolio1Almacen.Name = "ColEFolio1Almacen"
        Me.ColEFolio1Almacen.ReadOnly = True
        Me.ColEFolio1Almacen.Width = 70
        '
        'ColEEstatus
        '
        Me.ColEEstatus.HeaderText = "Estatus"
        Me.ColEEstatus.Name = "ColEEstatus"
        Me.ColEEstatus.ReadOnly = True
        Me.ColEEstatus.Width = 90
        '
        'ColEPoliza
        '
        Me.ColEPoliza.HeaderText = "Poliza"
        Me.ColEPoliza.Name = "ColEPoliza"
        Me.ColEPoliza.ReadOnly = True
        Me.ColEPoliza.Width = 80
        '
        'ColEFecha
        '
        Me.ColEFecha.HeaderText = "Fecha"
        Me.ColEFecha.Name = "ColEFecha"
        Me.ColEFecha.ReadOnly = True
        Me.ColEFecha.Width = 80
        '
        'ColEConcepto
        '
        Me.ColEConcepto.HeaderText = "Concepto"
        Me.ColEConcepto.Name = "ColEConcepto"
        Me.ColEConcepto.ReadOnly = True
        Me.ColEConcepto.Width = 150
        '
        'ColERenglones
        '
        Me.ColERenglones.HeaderText = "Renglones"
        Me.ColERenglones.Name = "ColERenglones"
        Me.ColERenglones.ReadOnly = True
        Me.ColERenglones.Width = 70
        '
        'ColECantidadArt
        '
        Me.ColECantidadArt.HeaderText = "Articulos"
        Me.ColECantidadArt.Name = "ColECantidadArt"
        Me.ColECantidadArt.ReadOnly = True
        Me.ColECantidadArt.Width = 70
        '
        'ColESubtotal
        '
        Me.ColESubtotal.HeaderText = "Subtotal"
        Me.ColESubtotal.Name = "ColESubtotal"
        Me.ColESubtotal.ReadOnly = True
        Me.ColESubtotal.Width = 90
        '
        'ColEImpIva
        '
        Me.ColEImpIva.HeaderText = "IVA"
        Me.ColEImpIva.Name = "ColEImpIva"
        Me.ColEImpIva.ReadOnly = True
        Me.ColEImpIva.Width = 80
        '
        'ColEImporte
        '
        Me.ColEImporte.HeaderText = "Importe"
        Me.ColEImporte.Name = "ColEImporte"
        Me.ColEImporte.ReadOnly = True
        Me.ColEImporte.Width = 90
        '
        'ColEFum
        '
        Me.ColEFum.HeaderText = "Fum"
        Me.ColEFum.Name = "ColEFum"
        Me.ColEFum.ReadOnly = True
        Me.ColEFum.Width = 130
        '
        'ColEId_Usuario
        '
        Me.ColEId_Usuario.HeaderText = "Usuario"
        Me.ColEId_Usuario.Name = "ColEId_Usuario"
        Me.ColEId_Usuario.ReadOnly = True
        Me.ColEId_Usuario.Width = 80
        '
        'ColEntradaSalida
        '
        ' RellenaGrid adds Entrada_Salida as a 20th value to each row, which Mono refuses without a
        ' column for it.
        Me.ColEntradaSalida.HeaderText = "E/S"
        Me.ColEntradaSalida.Name = "ColEntradaSalida"
        Me.ColEntradaSalida.ReadOnly = True
        Me.ColEntradaSalida.Width = 40
        '
        'ColRSucursalOri
        '
        Me.ColRSucursalOri.HeaderText = "Envia"
        Me.ColRSucursalOri.Name = "ColRSucursalOri"
        Me.ColRSucursalOri.ReadOnly = True
        Me.ColRSucursalOri.Width = 70
        '
        'ColRMovimiento
        '
        Me.ColRMovimiento.HeaderText = "Movimiento"
        Me.ColRMovimiento.Name = "ColRMovimiento"
        Me.ColRMovimiento.ReadOnly = True
        Me.ColRMovimiento.Width = 100
        '
        'ColRTipoMovimiento
        '
        Me.ColRTipoMovimiento.HeaderText = "Tipo"
        Me.ColRTipoMovimiento.Name = "ColRTipoMovimiento"
        Me.ColRTipoMovimiento.ReadOnly = True
        Me.ColRTipoMovimiento.Width = 70
        '
        'ColRFolioAlmacen
        '
        Me.ColRFolioAlmacen.HeaderText = "Folio"
        Me.ColRFolioAlmacen.Name = "ColRFolioAlmacen"
        Me.ColRFolioAlmacen.ReadOnly = True
        Me.ColRFolioAlmacen.Width = 70
        '
        'ColRSucursalDes
        '
        Me.ColRSucursalDes.HeaderText = "Recibe"
        Me.ColRSucursalDes.Name = "ColRSucursalDes"
        Me.ColRSucursalDes.ReadOnly = True
        Me.ColRSucursalDes.Width = 70
        '
        'colRMovimiento1
        '
        Me.colRMovimiento1.HeaderText = "Movimiento Recibo"
        Me.colRMovimiento1.Name = "colRMovimiento1"
        Me.colRMovimiento1.ReadOnly = True
        Me.colRMovimiento1.Width = 100
        '
        'ColRTipoMovimiento1
        '
        Me.ColRTipoMovimiento1.HeaderText = "Tipo Recibo"
        Me.ColRTipoMovimiento1.Name = "ColRTipoMovimiento1"
        Me.ColRTipoMovimiento1.ReadOnly = True
        Me.ColRTipoMovimiento1.Width = 70
        '
        'ColRFolio1Almacen
        '
        Me.ColRFolio1Almacen.HeaderText = "Folio Recibo"
        Me.ColRFolio1Almacen.Name = "ColRFolio1Almacen"
        Me.ColRFolio1Almacen.ReadOnly = True
        Me.ColRFolio1Almacen.Width = 70
        '
        'ColREstatus
        '
        Me.ColREstatus.HeaderText = "Estatus"
        Me.ColREstatus.Name = "ColREstatus"
        Me.ColREstatus.ReadOnly = True
        Me.ColREstatus.Width = 90
        '
        'ColRPoliza
        '
        Me.ColRPoliza.HeaderText = "Poliza"
        Me.ColRPoliza.Name = "ColRPoliza"
        Me.ColRPoliza.ReadOnly = True
        Me.ColRPoliza.Width = 80
        '
        'ColRFecha
        '
        Me.ColRFecha.HeaderText = "Fecha"
        Me.ColRFecha.Name = "ColRFecha"
        Me.ColRFecha.ReadOnly = True
        Me.ColRFecha.Width = 80
        '
        'ColRConcepto
        '
        Me.ColRConcepto.HeaderText = "Concepto"
        Me.ColRConcepto.Name = "ColRConcepto"
        Me.ColRConcepto.ReadOnly = True
        Me.ColRConcepto.Width = 150
        '
        'ColRRenglones
        '
        Me.ColRRenglones.HeaderText = "Renglones"
        Me.ColRRenglones.Name = "ColRRenglones"
        Me.ColRRenglones.ReadOnly = True
        Me.ColRRenglones.Width = 70
        '
        'ColRCantidadArt
        '
        Me.ColRCantidadArt.HeaderText = "Articulos"
        Me.ColRCantidadArt.Name = "ColRCantidadArt"
        Me.ColRCantidadArt.ReadOnly = True
        Me.ColRCantidadArt.Width = 70
        '
        'ColRSubtotal
        '
        Me.ColRSubtotal.HeaderText = "Subtotal"
        Me.ColRSubtotal.Name = "ColRSubtotal"
        Me.ColRSubtotal.ReadOnly = True
        Me.ColRSubtotal.Width = 90
        '
        'ColRImpIva
        '
        Me.ColRImpIva.HeaderText = "IVA"
        Me.ColRImpIva.Name = "ColRImpIva"
        Me.ColRImpIva.ReadOnly = True
        Me.ColRImpIva.Width = 80
        '
        'ColRImporte
        '
        Me.ColRImporte.HeaderText = "Importe"
        Me.ColRImporte.Name = "ColRImporte"
        Me.ColRImporte.ReadOnly = True
        Me.ColRImporte.Width = 90
        '
        'ColRFum
        '
        Me.ColRFum.HeaderText = "Fum"
        Me.ColRFum.Name = "ColRFum"
        Me.ColRFum.ReadOnly = True
        Me.ColRFum.Width = 130
        '
        'ColRId_Usuario
        '
        Me.ColRId_Usuario.HeaderText = "Usuario"
        Me.ColRId_Usuario.Name = "ColRId_Usuario"
        Me.ColRId_Usuario.ReadOnly = True
        Me.ColRId_Usuario.Width = 80
        '
        'ColES
        '
        Me.ColES.HeaderText = "Paso"
        Me.ColES.Name = "ColES"
        Me.ColES.ReadOnly = True
        Me.ColES.Width = 70
        '
        'FrmTraspasosTodoTipoSuc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(870, 520)
        Me.Text = "Traspasos entre Sucursales (todos los tipos)"
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.FrameAcciones)
        Me.Controls.Add(Me.pnlFormas)
        Me.Controls.Add(Me.FrameConsultas)
        Me.Name = "FrmTraspasosTodoTipoSuc"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEnviados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridRecibidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEnv.ResumeLayout(False)
        Me.pnlEnv.PerformLayout()
        Me.FrameConsultas.ResumeLayout(False)
        Me.FrameConsultas.PerformLayout()
        Me.PanelSelectedTraRec.ResumeLayout(False)
        Me.PanelSelectedTraRec.PerformLayout()
        Me.PanelTabTraRec.ResumeLayout(False)
        Me.PanelTabTraRec.PerformLayout()
        Me.PanelSelectedTRAENV.ResumeLayout(False)
        Me.PanelSelectedTRAENV.PerformLayout()
        Me.PanelTabTraEnv.ResumeLayout(False)
        Me.PanelTabTraEnv.PerformLayout()
        Me.PanelSelectedSOLTRA.ResumeLayout(False)
        Me.PanelSelectedSOLTRA.PerformLayout()
        Me.PanelTabSolTra.ResumeLayout(False)
        Me.PanelTabSolTra.PerformLayout()
        Me.pnlFormas.ResumeLayout(False)
        Me.pnlFormas.PerformLayout()
        Me.FrameAcciones.ResumeLayout(False)
        Me.FrameAcciones.PerformLayout()
        Me.TabRecibidos.ResumeLayout(False)
        Me.TabRecibidos.PerformLayout()
        Me.TabEnviados.ResumeLayout(False)
        Me.TabEnviados.PerformLayout()
        Me.TabSolicitudes.ResumeLayout(False)
        Me.TabSolicitudes.PerformLayout()
        Me.SSTab.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
