Partial Class FrmTraspasosRecibidos
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GridArti = New System.Windows.Forms.DataGridView()
        Me.gpoRec = New System.Windows.Forms.GroupBox()
        Me.gpoEnv = New System.Windows.Forms.GroupBox()
        Me.FrameVenta = New System.Windows.Forms.GroupBox()
        Me.GridRecibidos = New System.Windows.Forms.DataGridView()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.TabCaptura = New System.Windows.Forms.TabPage()
        Me.TabConsulta = New System.Windows.Forms.TabPage()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.FrameAcciones = New System.Windows.Forms.GroupBox()
        Me.btnRecepcionar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdConsultar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.cmdRefrescar = New System.Windows.Forms.Button()
        Me.BtnActualizar = New System.Windows.Forms.Button()
        Me.btnDesactualizar = New System.Windows.Forms.Button()
        Me.CmdReporteResumido = New System.Windows.Forms.Button()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboUsuarios = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboSucursalOriConsultaR = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboSucursalDesConsultaR = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtMovimientoEnvConsulta = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtMovimientoRecConsulta = New System.Windows.Forms.TextBox()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cboOrigen = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboDestino = New System.Windows.Forms.ComboBox()
        Me.btnBuscaOC = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtConcepto = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtComentarios = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.txtMovTraEnv = New System.Windows.Forms.TextBox()
        Me.dpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtTipo1 = New System.Windows.Forms.TextBox()
        Me.txtFolio1 = New System.Windows.Forms.TextBox()
        Me.txtMovTraRec = New System.Windows.Forms.TextBox()
        Me.dpFecha1 = New System.Windows.Forms.DateTimePicker()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtTotRenglones = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtTotArticulos = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtTotSubTotal = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TxtTotImpIva = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTotImporte = New System.Windows.Forms.TextBox()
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
        Me.ColRDoctoOrigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRFolioDoctoOrigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRRenglones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRCantidadArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRSubtotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRImpIva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRenglon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Articulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UnidadVta = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.Panel2.SuspendLayout()
        Me.GridArti.SuspendLayout()
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpoRec.SuspendLayout()
        Me.gpoEnv.SuspendLayout()
        Me.FrameVenta.SuspendLayout()
        Me.GridRecibidos.SuspendLayout()
        CType(Me.GridRecibidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameConsultas.SuspendLayout()
        Me.TabCaptura.SuspendLayout()
        Me.TabConsulta.SuspendLayout()
        Me.SSTab.SuspendLayout()
        Me.FrameAcciones.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label46)
        Me.Panel2.Controls.Add(Me.TxtTotRenglones)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.TxtTotArticulos)
        Me.Panel2.Controls.Add(Me.Label44)
        Me.Panel2.Controls.Add(Me.TxtTotSubTotal)
        Me.Panel2.Controls.Add(Me.Label45)
        Me.Panel2.Controls.Add(Me.TxtTotImpIva)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.txtTotImporte)
        Me.Panel2.Location = New System.Drawing.Point(4, 512)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(970, 40)
        Me.Panel2.TabIndex = 0
        '
        'GridArti
        '
        Me.GridArti.AllowUserToAddRows = False
        Me.GridArti.AllowUserToDeleteRows = False
        Me.GridArti.AutoGenerateColumns = False
        Me.GridArti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridArti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColRenglon, Me.Articulo, Me.Descripcion, Me.UnidadVta, Me.Enviada, Me.Recibida, Me.Pendiente, Me.CostoUnitario, Me.iva, Me.ImpIVA, Me.Importe, Me.PorcDscto, Me.Dscto, Me.subtotal, Me.Movimientodet})
        Me.GridArti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridArti.Location = New System.Drawing.Point(4, 158)
        Me.GridArti.Name = "GridArti"
        Me.GridArti.Size = New System.Drawing.Size(970, 350)
        Me.GridArti.TabIndex = 1
        '
        'gpoRec
        '
        Me.gpoRec.Controls.Add(Me.Label18)
        Me.gpoRec.Controls.Add(Me.txtTipo1)
        Me.gpoRec.Controls.Add(Me.txtFolio1)
        Me.gpoRec.Controls.Add(Me.txtMovTraRec)
        Me.gpoRec.Controls.Add(Me.dpFecha1)
        Me.gpoRec.Location = New System.Drawing.Point(500, 76)
        Me.gpoRec.Name = "gpoRec"
        Me.gpoRec.Size = New System.Drawing.Size(465, 70)
        Me.gpoRec.TabIndex = 2
        Me.gpoRec.Text = "TRASPASO RECIBIDO"
        '
        'gpoEnv
        '
        Me.gpoEnv.Controls.Add(Me.Label36)
        Me.gpoEnv.Controls.Add(Me.txtTipo)
        Me.gpoEnv.Controls.Add(Me.Label37)
        Me.gpoEnv.Controls.Add(Me.txtFolio)
        Me.gpoEnv.Controls.Add(Me.txtMovTraEnv)
        Me.gpoEnv.Controls.Add(Me.dpFecha)
        Me.gpoEnv.Location = New System.Drawing.Point(4, 76)
        Me.gpoEnv.Name = "gpoEnv"
        Me.gpoEnv.Size = New System.Drawing.Size(490, 70)
        Me.gpoEnv.TabIndex = 3
        Me.gpoEnv.Text = "TRASPASO ENVIADO"
        '
        'FrameVenta
        '
        Me.FrameVenta.Controls.Add(Me.gpoRec)
        Me.FrameVenta.Controls.Add(Me.gpoEnv)
        Me.FrameVenta.Controls.Add(Me.Label27)
        Me.FrameVenta.Controls.Add(Me.cboOrigen)
        Me.FrameVenta.Controls.Add(Me.Label3)
        Me.FrameVenta.Controls.Add(Me.cboDestino)
        Me.FrameVenta.Controls.Add(Me.btnBuscaOC)
        Me.FrameVenta.Controls.Add(Me.Label8)
        Me.FrameVenta.Controls.Add(Me.TxtConcepto)
        Me.FrameVenta.Controls.Add(Me.Label9)
        Me.FrameVenta.Controls.Add(Me.txtComentarios)
        Me.FrameVenta.Location = New System.Drawing.Point(4, 4)
        Me.FrameVenta.Name = "FrameVenta"
        Me.FrameVenta.Size = New System.Drawing.Size(970, 150)
        Me.FrameVenta.TabIndex = 4
        Me.FrameVenta.Text = "Recepcion de Traspaso"
        '
        'GridRecibidos
        '
        Me.GridRecibidos.AllowUserToAddRows = False
        Me.GridRecibidos.AllowUserToDeleteRows = False
        Me.GridRecibidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridRecibidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColRSucursalOri, Me.ColRMovimiento, Me.ColRTipoMovimiento, Me.ColRFolioAlmacen, Me.ColRSucursalDes, Me.colRMovimiento1, Me.ColRTipoMovimiento1, Me.ColRFolio1Almacen, Me.ColREstatus, Me.ColRPoliza, Me.ColRDoctoOrigen, Me.ColRFolioDoctoOrigen, Me.ColRFecha, Me.ColRConcepto, Me.ColRRenglones, Me.ColRCantidadArt, Me.ColRSubtotal, Me.ColRImpIva, Me.ColRImporte, Me.ColRFum, Me.ColRId_Usuario, Me.ColRES})
        Me.GridRecibidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridRecibidos.Location = New System.Drawing.Point(4, 116)
        Me.GridRecibidos.Name = "GridRecibidos"
        Me.GridRecibidos.Size = New System.Drawing.Size(970, 480)
        Me.GridRecibidos.TabIndex = 5
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Controls.Add(Me.Label14)
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        Me.FrameConsultas.Controls.Add(Me.Label4)
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        Me.FrameConsultas.Controls.Add(Me.Label6)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label2)
        Me.FrameConsultas.Controls.Add(Me.CboUsuarios)
        Me.FrameConsultas.Controls.Add(Me.Label1)
        Me.FrameConsultas.Controls.Add(Me.CboSucursalOriConsultaR)
        Me.FrameConsultas.Controls.Add(Me.Label7)
        Me.FrameConsultas.Controls.Add(Me.cboSucursalDesConsultaR)
        Me.FrameConsultas.Controls.Add(Me.Label23)
        Me.FrameConsultas.Controls.Add(Me.txtMovimientoEnvConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label13)
        Me.FrameConsultas.Controls.Add(Me.txtMovimientoRecConsulta)
        Me.FrameConsultas.Controls.Add(Me.Barra)
        Me.FrameConsultas.Location = New System.Drawing.Point(4, 4)
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Size = New System.Drawing.Size(970, 108)
        Me.FrameConsultas.TabIndex = 6
        Me.FrameConsultas.Text = "Filtros"
        '
        'TabCaptura
        '
        Me.TabCaptura.Controls.Add(Me.Panel2)
        Me.TabCaptura.Controls.Add(Me.GridArti)
        Me.TabCaptura.Controls.Add(Me.FrameVenta)
        Me.TabCaptura.Location = New System.Drawing.Point(4, 22)
        Me.TabCaptura.Name = "TabCaptura"
        Me.TabCaptura.Size = New System.Drawing.Size(982, 594)
        Me.TabCaptura.TabIndex = 7
        Me.TabCaptura.Text = "Captura"
        Me.TabCaptura.UseVisualStyleBackColor = True
        '
        'TabConsulta
        '
        Me.TabConsulta.Controls.Add(Me.GridRecibidos)
        Me.TabConsulta.Controls.Add(Me.FrameConsultas)
        Me.TabConsulta.Location = New System.Drawing.Point(4, 22)
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Size = New System.Drawing.Size(982, 594)
        Me.TabConsulta.TabIndex = 8
        Me.TabConsulta.Text = "Consulta"
        Me.TabConsulta.UseVisualStyleBackColor = True
        '
        'SSTab
        '
        Me.SSTab.Controls.Add(Me.TabConsulta)
        Me.SSTab.Controls.Add(Me.TabCaptura)
        Me.SSTab.Location = New System.Drawing.Point(4, 56)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.Size = New System.Drawing.Size(990, 620)
        Me.SSTab.TabIndex = 9
        '
        'FrameAcciones
        '
        Me.FrameAcciones.Controls.Add(Me.btnRecepcionar)
        Me.FrameAcciones.Controls.Add(Me.cmdModificar)
        Me.FrameAcciones.Controls.Add(Me.cmdConsultar)
        Me.FrameAcciones.Controls.Add(Me.cmdEliminar)
        Me.FrameAcciones.Controls.Add(Me.CmdAceptar)
        Me.FrameAcciones.Controls.Add(Me.CmdCancela)
        Me.FrameAcciones.Controls.Add(Me.cmdRefrescar)
        Me.FrameAcciones.Controls.Add(Me.BtnActualizar)
        Me.FrameAcciones.Controls.Add(Me.btnDesactualizar)
        Me.FrameAcciones.Controls.Add(Me.CmdReporteResumido)
        Me.FrameAcciones.Controls.Add(Me.BtnExportarAExcel)
        Me.FrameAcciones.Controls.Add(Me.CmdSalir)
        Me.FrameAcciones.Location = New System.Drawing.Point(4, 0)
        Me.FrameAcciones.Name = "FrameAcciones"
        Me.FrameAcciones.Size = New System.Drawing.Size(990, 52)
        Me.FrameAcciones.TabIndex = 10
        Me.FrameAcciones.Text = "Acciones"
        '
        'btnRecepcionar
        '
        Me.btnRecepcionar.Location = New System.Drawing.Point(8, 20)
        Me.btnRecepcionar.Name = "btnRecepcionar"
        Me.btnRecepcionar.Size = New System.Drawing.Size(74, 22)
        Me.btnRecepcionar.TabIndex = 11
        Me.btnRecepcionar.Text = "Recepcionar"
        Me.btnRecepcionar.UseVisualStyleBackColor = True
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(88, 20)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(74, 22)
        Me.cmdModificar.TabIndex = 12
        Me.cmdModificar.Text = "Modificar"
        Me.cmdModificar.UseVisualStyleBackColor = True
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Location = New System.Drawing.Point(168, 20)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Size = New System.Drawing.Size(74, 22)
        Me.cmdConsultar.TabIndex = 13
        Me.cmdConsultar.Text = "Consultar"
        Me.cmdConsultar.UseVisualStyleBackColor = True
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(248, 20)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(74, 22)
        Me.cmdEliminar.TabIndex = 14
        Me.cmdEliminar.Text = "Eliminar"
        Me.cmdEliminar.UseVisualStyleBackColor = True
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(328, 20)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(74, 22)
        Me.CmdAceptar.TabIndex = 15
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancela
        '
        Me.CmdCancela.Location = New System.Drawing.Point(408, 20)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(74, 22)
        Me.CmdCancela.TabIndex = 16
        Me.CmdCancela.Text = "Cancelar"
        Me.CmdCancela.UseVisualStyleBackColor = True
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(488, 20)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Size = New System.Drawing.Size(74, 22)
        Me.cmdRefrescar.TabIndex = 17
        Me.cmdRefrescar.Text = "Refrescar"
        Me.cmdRefrescar.UseVisualStyleBackColor = True
        '
        'BtnActualizar
        '
        Me.BtnActualizar.Location = New System.Drawing.Point(568, 20)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Size = New System.Drawing.Size(74, 22)
        Me.BtnActualizar.TabIndex = 18
        Me.BtnActualizar.Text = "Actualizar"
        Me.BtnActualizar.UseVisualStyleBackColor = True
        '
        'btnDesactualizar
        '
        Me.btnDesactualizar.Location = New System.Drawing.Point(648, 20)
        Me.btnDesactualizar.Name = "btnDesactualizar"
        Me.btnDesactualizar.Size = New System.Drawing.Size(74, 22)
        Me.btnDesactualizar.TabIndex = 19
        Me.btnDesactualizar.Text = "Desactualizar"
        Me.btnDesactualizar.UseVisualStyleBackColor = True
        '
        'CmdReporteResumido
        '
        Me.CmdReporteResumido.Location = New System.Drawing.Point(728, 20)
        Me.CmdReporteResumido.Name = "CmdReporteResumido"
        Me.CmdReporteResumido.Size = New System.Drawing.Size(74, 22)
        Me.CmdReporteResumido.TabIndex = 20
        Me.CmdReporteResumido.Text = "Imprimir"
        Me.CmdReporteResumido.UseVisualStyleBackColor = True
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(808, 20)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(74, 22)
        Me.BtnExportarAExcel.TabIndex = 21
        Me.BtnExportarAExcel.Text = "Excel"
        Me.BtnExportarAExcel.UseVisualStyleBackColor = True
        '
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(888, 20)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(74, 22)
        Me.CmdSalir.TabIndex = 22
        Me.CmdSalir.Text = "Salir"
        Me.CmdSalir.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 22)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Fecha Inicial"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DpFechaIni
        '
        Me.DpFechaIni.Location = New System.Drawing.Point(94, 20)
        Me.DpFechaIni.Name = "DpFechaIni"
        Me.DpFechaIni.Size = New System.Drawing.Size(150, 22)
        Me.DpFechaIni.TabIndex = 24
        Me.DpFechaIni.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(250, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 22)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Fecha Final"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DpFechaFin
        '
        Me.DpFechaFin.Location = New System.Drawing.Point(336, 20)
        Me.DpFechaFin.Name = "DpFechaFin"
        Me.DpFechaFin.Size = New System.Drawing.Size(150, 22)
        Me.DpFechaFin.TabIndex = 26
        Me.DpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(492, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 22)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Estatus"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.FormattingEnabled = True
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "ACTUALIZAD", "CANCELADO"})
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(578, 20)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(120, 22)
        Me.CboEstatusConsulta.TabIndex = 28
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(704, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 22)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Usuario"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboUsuarios
        '
        Me.CboUsuarios.Location = New System.Drawing.Point(790, 20)
        Me.CboUsuarios.Name = "CboUsuarios"
        Me.CboUsuarios.Size = New System.Drawing.Size(120, 22)
        Me.CboUsuarios.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 22)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Suc. Recibe"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboSucursalOriConsultaR
        '
        Me.CboSucursalOriConsultaR.Location = New System.Drawing.Point(94, 48)
        Me.CboSucursalOriConsultaR.Name = "CboSucursalOriConsultaR"
        Me.CboSucursalOriConsultaR.Size = New System.Drawing.Size(120, 22)
        Me.CboSucursalOriConsultaR.TabIndex = 32
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(220, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 22)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Suc. Envia"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboSucursalDesConsultaR
        '
        Me.cboSucursalDesConsultaR.Location = New System.Drawing.Point(306, 48)
        Me.cboSucursalDesConsultaR.Name = "cboSucursalDesConsultaR"
        Me.cboSucursalDesConsultaR.Size = New System.Drawing.Size(120, 22)
        Me.cboSucursalDesConsultaR.TabIndex = 34
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(432, 48)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 22)
        Me.Label23.TabIndex = 35
        Me.Label23.Text = "Trasp. Enviado"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMovimientoEnvConsulta
        '
        Me.txtMovimientoEnvConsulta.Location = New System.Drawing.Point(518, 48)
        Me.txtMovimientoEnvConsulta.Name = "txtMovimientoEnvConsulta"
        Me.txtMovimientoEnvConsulta.Size = New System.Drawing.Size(100, 22)
        Me.txtMovimientoEnvConsulta.TabIndex = 36
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(624, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 22)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Trasp. Recibido"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMovimientoRecConsulta
        '
        Me.txtMovimientoRecConsulta.Location = New System.Drawing.Point(710, 48)
        Me.txtMovimientoRecConsulta.Name = "txtMovimientoRecConsulta"
        Me.txtMovimientoRecConsulta.Size = New System.Drawing.Size(100, 22)
        Me.txtMovimientoRecConsulta.TabIndex = 38
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(8, 76)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(150, 22)
        Me.Barra.TabIndex = 39
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 22)
        Me.Label27.TabIndex = 40
        Me.Label27.Text = "Suc. Origen"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboOrigen
        '
        Me.cboOrigen.Location = New System.Drawing.Point(94, 20)
        Me.cboOrigen.Name = "cboOrigen"
        Me.cboOrigen.Size = New System.Drawing.Size(120, 22)
        Me.cboOrigen.TabIndex = 41
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(220, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 22)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Suc. Destino"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDestino
        '
        Me.cboDestino.Location = New System.Drawing.Point(306, 20)
        Me.cboDestino.Name = "cboDestino"
        Me.cboDestino.Size = New System.Drawing.Size(120, 22)
        Me.cboDestino.TabIndex = 43
        '
        'btnBuscaOC
        '
        Me.btnBuscaOC.Location = New System.Drawing.Point(432, 20)
        Me.btnBuscaOC.Name = "btnBuscaOC"
        Me.btnBuscaOC.Size = New System.Drawing.Size(74, 22)
        Me.btnBuscaOC.TabIndex = 44
        Me.btnBuscaOC.Text = "Traspaso..."
        Me.btnBuscaOC.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(512, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 22)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "Concepto"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtConcepto
        '
        Me.TxtConcepto.Location = New System.Drawing.Point(598, 20)
        Me.TxtConcepto.Name = "TxtConcepto"
        Me.TxtConcepto.Size = New System.Drawing.Size(300, 22)
        Me.TxtConcepto.TabIndex = 46
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 22)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "Comentarios"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtComentarios
        '
        Me.txtComentarios.Location = New System.Drawing.Point(94, 48)
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.Size = New System.Drawing.Size(560, 22)
        Me.txtComentarios.TabIndex = 48
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(8, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(80, 22)
        Me.Label36.TabIndex = 49
        Me.Label36.Text = "Tipo"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTipo
        '
        Me.txtTipo.Location = New System.Drawing.Point(94, 20)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(70, 22)
        Me.txtTipo.TabIndex = 50
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(170, 20)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(80, 22)
        Me.Label37.TabIndex = 51
        Me.Label37.Text = "Folio"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(256, 20)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(70, 22)
        Me.txtFolio.TabIndex = 52
        '
        'txtMovTraEnv
        '
        Me.txtMovTraEnv.Location = New System.Drawing.Point(332, 20)
        Me.txtMovTraEnv.Name = "txtMovTraEnv"
        Me.txtMovTraEnv.Size = New System.Drawing.Size(120, 22)
        Me.txtMovTraEnv.TabIndex = 53
        '
        'dpFecha
        '
        Me.dpFecha.Location = New System.Drawing.Point(8, 48)
        Me.dpFecha.Name = "dpFecha"
        Me.dpFecha.Size = New System.Drawing.Size(200, 22)
        Me.dpFecha.TabIndex = 54
        Me.dpFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 22)
        Me.Label18.TabIndex = 55
        Me.Label18.Text = "Tipo / Folio"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTipo1
        '
        Me.txtTipo1.Location = New System.Drawing.Point(94, 20)
        Me.txtTipo1.Name = "txtTipo1"
        Me.txtTipo1.Size = New System.Drawing.Size(70, 22)
        Me.txtTipo1.TabIndex = 56
        '
        'txtFolio1
        '
        Me.txtFolio1.Location = New System.Drawing.Point(170, 20)
        Me.txtFolio1.Name = "txtFolio1"
        Me.txtFolio1.Size = New System.Drawing.Size(70, 22)
        Me.txtFolio1.TabIndex = 57
        '
        'txtMovTraRec
        '
        Me.txtMovTraRec.Location = New System.Drawing.Point(246, 20)
        Me.txtMovTraRec.Name = "txtMovTraRec"
        Me.txtMovTraRec.Size = New System.Drawing.Size(120, 22)
        Me.txtMovTraRec.TabIndex = 58
        '
        'dpFecha1
        '
        Me.dpFecha1.Location = New System.Drawing.Point(8, 48)
        Me.dpFecha1.Name = "dpFecha1"
        Me.dpFecha1.Size = New System.Drawing.Size(200, 22)
        Me.dpFecha1.TabIndex = 59
        Me.dpFecha1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(8, 8)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(80, 22)
        Me.Label46.TabIndex = 60
        Me.Label46.Text = "Renglones"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotRenglones
        '
        Me.TxtTotRenglones.Location = New System.Drawing.Point(94, 8)
        Me.TxtTotRenglones.Name = "TxtTotRenglones"
        Me.TxtTotRenglones.Size = New System.Drawing.Size(60, 22)
        Me.TxtTotRenglones.TabIndex = 61
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(160, 8)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(80, 22)
        Me.Label34.TabIndex = 62
        Me.Label34.Text = "Articulos"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotArticulos
        '
        Me.TxtTotArticulos.Location = New System.Drawing.Point(246, 8)
        Me.TxtTotArticulos.Name = "TxtTotArticulos"
        Me.TxtTotArticulos.Size = New System.Drawing.Size(60, 22)
        Me.TxtTotArticulos.TabIndex = 63
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(312, 8)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(80, 22)
        Me.Label44.TabIndex = 64
        Me.Label44.Text = "Subtotal"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotSubTotal
        '
        Me.TxtTotSubTotal.Location = New System.Drawing.Point(398, 8)
        Me.TxtTotSubTotal.Name = "TxtTotSubTotal"
        Me.TxtTotSubTotal.Size = New System.Drawing.Size(100, 22)
        Me.TxtTotSubTotal.TabIndex = 65
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(504, 8)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(80, 22)
        Me.Label45.TabIndex = 66
        Me.Label45.Text = "IVA"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotImpIva
        '
        Me.TxtTotImpIva.Location = New System.Drawing.Point(590, 8)
        Me.TxtTotImpIva.Name = "TxtTotImpIva"
        Me.TxtTotImpIva.Size = New System.Drawing.Size(100, 22)
        Me.TxtTotImpIva.TabIndex = 67
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(696, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 22)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Total"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotImporte
        '
        Me.txtTotImporte.Location = New System.Drawing.Point(782, 8)
        Me.txtTotImporte.Name = "txtTotImporte"
        Me.txtTotImporte.Size = New System.Drawing.Size(110, 22)
        Me.txtTotImporte.TabIndex = 69
        '
        'ColRSucursalOri
        '
        Me.ColRSucursalOri.HeaderText = "Suc. Origen"
        Me.ColRSucursalOri.Name = "ColRSucursalOri"
        Me.ColRSucursalOri.ReadOnly = True
        '
        'ColRMovimiento
        '
        Me.ColRMovimiento.HeaderText = "Traspaso Enviado"
        Me.ColRMovimiento.Name = "ColRMovimiento"
        Me.ColRMovimiento.ReadOnly = True
        '
        'ColRTipoMovimiento
        '
        Me.ColRTipoMovimiento.HeaderText = "Tipo"
        Me.ColRTipoMovimiento.Name = "ColRTipoMovimiento"
        Me.ColRTipoMovimiento.ReadOnly = True
        '
        'ColRFolioAlmacen
        '
        Me.ColRFolioAlmacen.HeaderText = "Folio"
        Me.ColRFolioAlmacen.Name = "ColRFolioAlmacen"
        Me.ColRFolioAlmacen.ReadOnly = True
        '
        'ColRSucursalDes
        '
        Me.ColRSucursalDes.HeaderText = "Suc. Destino"
        Me.ColRSucursalDes.Name = "ColRSucursalDes"
        Me.ColRSucursalDes.ReadOnly = True
        '
        'colRMovimiento1
        '
        Me.colRMovimiento1.HeaderText = "Traspaso Recibido"
        Me.colRMovimiento1.Name = "colRMovimiento1"
        Me.colRMovimiento1.ReadOnly = True
        '
        'ColRTipoMovimiento1
        '
        Me.ColRTipoMovimiento1.HeaderText = "Tipo Rec."
        Me.ColRTipoMovimiento1.Name = "ColRTipoMovimiento1"
        Me.ColRTipoMovimiento1.ReadOnly = True
        '
        'ColRFolio1Almacen
        '
        Me.ColRFolio1Almacen.HeaderText = "Folio Rec."
        Me.ColRFolio1Almacen.Name = "ColRFolio1Almacen"
        Me.ColRFolio1Almacen.ReadOnly = True
        '
        'ColREstatus
        '
        Me.ColREstatus.HeaderText = "Estatus"
        Me.ColREstatus.Name = "ColRestatus"
        Me.ColREstatus.ReadOnly = True
        '
        'ColRPoliza
        '
        Me.ColRPoliza.HeaderText = "Poliza"
        Me.ColRPoliza.Name = "ColRPoliza"
        Me.ColRPoliza.ReadOnly = True
        '
        'ColRDoctoOrigen
        '
        Me.ColRDoctoOrigen.HeaderText = "Docto Origen"
        Me.ColRDoctoOrigen.Name = "ColRDoctoOrigen"
        Me.ColRDoctoOrigen.ReadOnly = True
        '
        'ColRFolioDoctoOrigen
        '
        Me.ColRFolioDoctoOrigen.HeaderText = "Folio Docto"
        Me.ColRFolioDoctoOrigen.Name = "ColRFolioDoctoOrigen"
        Me.ColRFolioDoctoOrigen.ReadOnly = True
        '
        'ColRFecha
        '
        Me.ColRFecha.HeaderText = "Fecha"
        Me.ColRFecha.Name = "ColRFecha"
        Me.ColRFecha.ReadOnly = True
        '
        'ColRConcepto
        '
        Me.ColRConcepto.HeaderText = "Concepto"
        Me.ColRConcepto.Name = "ColRConcepto"
        Me.ColRConcepto.ReadOnly = True
        '
        'ColRRenglones
        '
        Me.ColRRenglones.HeaderText = "Renglones"
        Me.ColRRenglones.Name = "ColRRenglones"
        Me.ColRRenglones.ReadOnly = True
        '
        'ColRCantidadArt
        '
        Me.ColRCantidadArt.HeaderText = "Articulos"
        Me.ColRCantidadArt.Name = "ColRCantidadArt"
        Me.ColRCantidadArt.ReadOnly = True
        '
        'ColRSubtotal
        '
        Me.ColRSubtotal.HeaderText = "Subtotal"
        Me.ColRSubtotal.Name = "ColRSubtotal"
        Me.ColRSubtotal.ReadOnly = True
        '
        'ColRImpIva
        '
        Me.ColRImpIva.HeaderText = "IVA"
        Me.ColRImpIva.Name = "ColRImpIva"
        Me.ColRImpIva.ReadOnly = True
        '
        'ColRImporte
        '
        Me.ColRImporte.HeaderText = "Importe"
        Me.ColRImporte.Name = "ColRImporte"
        Me.ColRImporte.ReadOnly = True
        '
        'ColRFum
        '
        Me.ColRFum.HeaderText = "Ult. Modificacion"
        Me.ColRFum.Name = "ColRFum"
        Me.ColRFum.ReadOnly = True
        '
        'ColRId_Usuario
        '
        Me.ColRId_Usuario.HeaderText = "Usuario"
        Me.ColRId_Usuario.Name = "ColRId_Usuario"
        Me.ColRId_Usuario.ReadOnly = True
        '
        'ColRES
        '
        Me.ColRES.HeaderText = "E/S"
        Me.ColRES.Name = "ColRES"
        Me.ColRES.ReadOnly = True
        '
        'ColRenglon
        '
        Me.ColRenglon.DataPropertyName = "Renglon"
        Me.ColRenglon.HeaderText = "Renglon"
        Me.ColRenglon.Name = "ColRenglon"
        Me.ColRenglon.ReadOnly = True
        '
        'Articulo
        '
        Me.Articulo.DataPropertyName = "Articulo"
        Me.Articulo.HeaderText = "Articulo"
        Me.Articulo.Name = "Articulo"
        Me.Articulo.ReadOnly = True
        '
        'Descripcion
        '
        Me.Descripcion.DataPropertyName = "Descripcion"
        Me.Descripcion.HeaderText = "Descripcion"
        Me.Descripcion.Name = "Descripcion"
        Me.Descripcion.ReadOnly = True
        '
        'UnidadVta
        '
        Me.UnidadVta.DataPropertyName = "unidadvta"
        Me.UnidadVta.HeaderText = "Unidad"
        Me.UnidadVta.Name = "UnidadVta"
        Me.UnidadVta.ReadOnly = True
        '
        'Enviada
        '
        Me.Enviada.DataPropertyName = "enviada"
        Me.Enviada.HeaderText = "Enviada"
        Me.Enviada.Name = "Enviada"
        Me.Enviada.ReadOnly = True
        '
        'Recibida
        '
        Me.Recibida.DataPropertyName = "recibida"
        Me.Recibida.HeaderText = "Recibida"
        Me.Recibida.Name = "Recibida"
        '
        'Pendiente
        '
        Me.Pendiente.DataPropertyName = "pendiente"
        Me.Pendiente.HeaderText = "Pendiente"
        Me.Pendiente.Name = "Pendiente"
        Me.Pendiente.ReadOnly = True
        '
        'CostoUnitario
        '
        Me.CostoUnitario.DataPropertyName = "costo"
        Me.CostoUnitario.HeaderText = "Costo"
        Me.CostoUnitario.Name = "CostoUnitario"
        Me.CostoUnitario.ReadOnly = True
        '
        'iva
        '
        Me.iva.DataPropertyName = "iva"
        Me.iva.HeaderText = "% IVA"
        Me.iva.Name = "Iva"
        Me.iva.ReadOnly = True
        '
        'ImpIVA
        '
        Me.ImpIVA.DataPropertyName = "impiva"
        Me.ImpIVA.HeaderText = "Imp. IVA"
        Me.ImpIVA.Name = "ImpIva"
        Me.ImpIVA.ReadOnly = True
        '
        'Importe
        '
        Me.Importe.DataPropertyName = "importe"
        Me.Importe.HeaderText = "Importe"
        Me.Importe.Name = "Importe"
        Me.Importe.ReadOnly = True
        '
        'PorcDscto
        '
        Me.PorcDscto.DataPropertyName = "porcdscto"
        Me.PorcDscto.HeaderText = "% Dscto"
        Me.PorcDscto.Name = "PorcDscto"
        Me.PorcDscto.ReadOnly = True
        '
        'Dscto
        '
        Me.Dscto.DataPropertyName = "dscto"
        Me.Dscto.HeaderText = "Dscto"
        Me.Dscto.Name = "Dscto"
        Me.Dscto.ReadOnly = True
        '
        'subtotal
        '
        Me.subtotal.DataPropertyName = "subtotal"
        Me.subtotal.HeaderText = "Subtotal"
        Me.subtotal.Name = "Subtotal"
        Me.subtotal.ReadOnly = True
        '
        'Movimientodet
        '
        Me.Movimientodet.DataPropertyName = "Movimiento"
        Me.Movimientodet.HeaderText = "Movimiento"
        Me.Movimientodet.Name = "Movimientodet"
        Me.Movimientodet.ReadOnly = True
        '
        'FrmTraspasosRecibidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 690)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.FrameAcciones)
        Me.Name = "FrmTraspasosRecibidos"
        Me.Text = "Traspasos Recibidos"
        Me.FrameAcciones.ResumeLayout(False)
        Me.FrameAcciones.PerformLayout()
        Me.SSTab.ResumeLayout(False)
        Me.TabConsulta.ResumeLayout(False)
        Me.TabConsulta.PerformLayout()
        Me.TabCaptura.ResumeLayout(False)
        Me.TabCaptura.PerformLayout()
        Me.FrameConsultas.ResumeLayout(False)
        Me.FrameConsultas.PerformLayout()
        CType(Me.GridRecibidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridRecibidos.ResumeLayout(False)
        Me.FrameVenta.ResumeLayout(False)
        Me.FrameVenta.PerformLayout()
        Me.gpoEnv.ResumeLayout(False)
        Me.gpoEnv.PerformLayout()
        Me.gpoRec.ResumeLayout(False)
        Me.gpoRec.PerformLayout()
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridArti.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
