Partial Class FrmTraspasosEnviados
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GridArti = New System.Windows.Forms.DataGridView()
        Me.FrameArticulos = New System.Windows.Forms.GroupBox()
        Me.gpoRec = New System.Windows.Forms.GroupBox()
        Me.gpoEnv = New System.Windows.Forms.GroupBox()
        Me.FrameVenta = New System.Windows.Forms.GroupBox()
        Me.GridEnviados = New System.Windows.Forms.DataGridView()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.TabCaptura = New System.Windows.Forms.TabPage()
        Me.TabConsulta = New System.Windows.Forms.TabPage()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.FrameAcciones = New System.Windows.Forms.GroupBox()
        Me.cmdNuevo = New System.Windows.Forms.Button()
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
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtMovimientoConsulta = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboSucursalOriConsultaE = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboSucursalDesConsultaE = New System.Windows.Forms.ComboBox()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboOrigen = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cboDestino = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtConcepto = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtComentarios = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.txtMovimiento = New System.Windows.Forms.TextBox()
        Me.DpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtTipo1 = New System.Windows.Forms.TextBox()
        Me.txtFolio1 = New System.Windows.Forms.TextBox()
        Me.txtMovimiento1 = New System.Windows.Forms.TextBox()
        Me.dpFecha1 = New System.Windows.Forms.DateTimePicker()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtCodigoArticulo = New System.Windows.Forms.TextBox()
        Me.BtnBuscarArticulo = New System.Windows.Forms.Button()
        Me.TxtNombreArticulo = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CmbCantidad = New System.Windows.Forms.ComboBox()
        Me.TxtUnidadVta = New System.Windows.Forms.TextBox()
        Me.cmdAgregaaArt = New System.Windows.Forms.Button()
        Me.cmdQuitarArt = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtCosto = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CboIVA = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtImporte = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtImpIva = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtSubTotal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCostoMin = New System.Windows.Forms.TextBox()
        Me.txtCostoMax = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtDivision = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtDepto = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtFamilia = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtInventariable = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtExistencia = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtPedida = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDisponible = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtTotRenglones = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtTotArticulos = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtTotSubTotal = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TxtTotImpIva = New System.Windows.Forms.TextBox()
        Me.txtTotImporte = New System.Windows.Forms.TextBox()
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
        Me.ColEES = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.Panel1.SuspendLayout()
        Me.GridArti.SuspendLayout()
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameArticulos.SuspendLayout()
        Me.gpoRec.SuspendLayout()
        Me.gpoEnv.SuspendLayout()
        Me.FrameVenta.SuspendLayout()
        Me.GridEnviados.SuspendLayout()
        CType(Me.GridEnviados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameConsultas.SuspendLayout()
        Me.TabCaptura.SuspendLayout()
        Me.TabConsulta.SuspendLayout()
        Me.SSTab.SuspendLayout()
        Me.FrameAcciones.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label46)
        Me.Panel1.Controls.Add(Me.TxtTotRenglones)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.TxtTotArticulos)
        Me.Panel1.Controls.Add(Me.Label44)
        Me.Panel1.Controls.Add(Me.TxtTotSubTotal)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.TxtTotImpIva)
        Me.Panel1.Controls.Add(Me.txtTotImporte)
        Me.Panel1.Location = New System.Drawing.Point(4, 550)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(970, 40)
        Me.Panel1.TabIndex = 0
        '
        'GridArti
        '
        Me.GridArti.AllowUserToAddRows = False
        Me.GridArti.AllowUserToDeleteRows = False
        Me.GridArti.AutoGenerateColumns = False
        Me.GridArti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridArti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColRenglon, Me.Articulo, Me.Descripcion, Me.UnidadVta, Me.Enviada, Me.Recibida, Me.Pendiente, Me.CostoUnitario, Me.iva, Me.ImpIVA, Me.Importe, Me.PorcDscto, Me.Dscto, Me.subtotal, Me.Movimientodet})
        Me.GridArti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridArti.Location = New System.Drawing.Point(4, 326)
        Me.GridArti.Name = "GridArti"
        Me.GridArti.Size = New System.Drawing.Size(970, 220)
        Me.GridArti.TabIndex = 1
        '
        'FrameArticulos
        '
        Me.FrameArticulos.Controls.Add(Me.Label16)
        Me.FrameArticulos.Controls.Add(Me.TxtCodigoArticulo)
        Me.FrameArticulos.Controls.Add(Me.BtnBuscarArticulo)
        Me.FrameArticulos.Controls.Add(Me.TxtNombreArticulo)
        Me.FrameArticulos.Controls.Add(Me.Label22)
        Me.FrameArticulos.Controls.Add(Me.CmbCantidad)
        Me.FrameArticulos.Controls.Add(Me.TxtUnidadVta)
        Me.FrameArticulos.Controls.Add(Me.cmdAgregaaArt)
        Me.FrameArticulos.Controls.Add(Me.cmdQuitarArt)
        Me.FrameArticulos.Controls.Add(Me.Label42)
        Me.FrameArticulos.Controls.Add(Me.TxtCosto)
        Me.FrameArticulos.Controls.Add(Me.Label10)
        Me.FrameArticulos.Controls.Add(Me.CboIVA)
        Me.FrameArticulos.Controls.Add(Me.Label11)
        Me.FrameArticulos.Controls.Add(Me.TxtImporte)
        Me.FrameArticulos.Controls.Add(Me.Label12)
        Me.FrameArticulos.Controls.Add(Me.TxtImpIva)
        Me.FrameArticulos.Controls.Add(Me.Label15)
        Me.FrameArticulos.Controls.Add(Me.TxtSubTotal)
        Me.FrameArticulos.Controls.Add(Me.Label1)
        Me.FrameArticulos.Controls.Add(Me.txtCostoMin)
        Me.FrameArticulos.Controls.Add(Me.txtCostoMax)
        Me.FrameArticulos.Controls.Add(Me.Label49)
        Me.FrameArticulos.Controls.Add(Me.txtDivision)
        Me.FrameArticulos.Controls.Add(Me.Label50)
        Me.FrameArticulos.Controls.Add(Me.txtDepto)
        Me.FrameArticulos.Controls.Add(Me.Label51)
        Me.FrameArticulos.Controls.Add(Me.txtFamilia)
        Me.FrameArticulos.Controls.Add(Me.Label17)
        Me.FrameArticulos.Controls.Add(Me.txtInventariable)
        Me.FrameArticulos.Controls.Add(Me.Label19)
        Me.FrameArticulos.Controls.Add(Me.TxtExistencia)
        Me.FrameArticulos.Controls.Add(Me.Label35)
        Me.FrameArticulos.Controls.Add(Me.txtPedida)
        Me.FrameArticulos.Controls.Add(Me.Label20)
        Me.FrameArticulos.Controls.Add(Me.txtDisponible)
        Me.FrameArticulos.Location = New System.Drawing.Point(4, 158)
        Me.FrameArticulos.Name = "FrameArticulos"
        Me.FrameArticulos.Size = New System.Drawing.Size(970, 164)
        Me.FrameArticulos.TabIndex = 2
        Me.FrameArticulos.Text = "Articulos"
        '
        'gpoRec
        '
        Me.gpoRec.Controls.Add(Me.Label18)
        Me.gpoRec.Controls.Add(Me.txtTipo1)
        Me.gpoRec.Controls.Add(Me.txtFolio1)
        Me.gpoRec.Controls.Add(Me.txtMovimiento1)
        Me.gpoRec.Controls.Add(Me.dpFecha1)
        Me.gpoRec.Location = New System.Drawing.Point(500, 76)
        Me.gpoRec.Name = "gpoRec"
        Me.gpoRec.Size = New System.Drawing.Size(465, 70)
        Me.gpoRec.TabIndex = 3
        Me.gpoRec.Text = "TRASPASO RECIBIDO"
        '
        'gpoEnv
        '
        Me.gpoEnv.Controls.Add(Me.Label27)
        Me.gpoEnv.Controls.Add(Me.txtTipo)
        Me.gpoEnv.Controls.Add(Me.Label37)
        Me.gpoEnv.Controls.Add(Me.txtFolio)
        Me.gpoEnv.Controls.Add(Me.txtMovimiento)
        Me.gpoEnv.Controls.Add(Me.DpFecha)
        Me.gpoEnv.Location = New System.Drawing.Point(4, 76)
        Me.gpoEnv.Name = "gpoEnv"
        Me.gpoEnv.Size = New System.Drawing.Size(490, 70)
        Me.gpoEnv.TabIndex = 4
        Me.gpoEnv.Text = "TRASPASO ENVIADO"
        '
        'FrameVenta
        '
        Me.FrameVenta.Controls.Add(Me.gpoRec)
        Me.FrameVenta.Controls.Add(Me.gpoEnv)
        Me.FrameVenta.Controls.Add(Me.Label3)
        Me.FrameVenta.Controls.Add(Me.cboOrigen)
        Me.FrameVenta.Controls.Add(Me.Label36)
        Me.FrameVenta.Controls.Add(Me.cboDestino)
        Me.FrameVenta.Controls.Add(Me.Label8)
        Me.FrameVenta.Controls.Add(Me.TxtConcepto)
        Me.FrameVenta.Controls.Add(Me.Label23)
        Me.FrameVenta.Controls.Add(Me.txtComentarios)
        Me.FrameVenta.Location = New System.Drawing.Point(4, 4)
        Me.FrameVenta.Name = "FrameVenta"
        Me.FrameVenta.Size = New System.Drawing.Size(970, 150)
        Me.FrameVenta.TabIndex = 5
        Me.FrameVenta.Text = "Traspaso"
        '
        'GridEnviados
        '
        Me.GridEnviados.AllowUserToAddRows = False
        Me.GridEnviados.AllowUserToDeleteRows = False
        Me.GridEnviados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridEnviados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColESucursalOri, Me.ColEMovimiento, Me.ColETipoMovimiento, Me.ColEFolioAlmacen, Me.ColESucursalDes, Me.colEMovimiento1, Me.ColETipoMovimiento1, Me.ColEFolio1Almacen, Me.ColEEstatus, Me.ColEPoliza, Me.ColEFecha, Me.ColEConcepto, Me.ColERenglones, Me.ColECantidadArt, Me.ColESubtotal, Me.ColEImpIva, Me.ColEImporte, Me.ColEFum, Me.ColEId_Usuario, Me.ColEES})
        Me.GridEnviados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridEnviados.Location = New System.Drawing.Point(4, 88)
        Me.GridEnviados.Name = "GridEnviados"
        Me.GridEnviados.Size = New System.Drawing.Size(970, 480)
        Me.GridEnviados.TabIndex = 6
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Controls.Add(Me.Label14)
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        Me.FrameConsultas.Controls.Add(Me.Label4)
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        Me.FrameConsultas.Controls.Add(Me.Label6)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label47)
        Me.FrameConsultas.Controls.Add(Me.txtMovimientoConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label5)
        Me.FrameConsultas.Controls.Add(Me.CboSucursalOriConsultaE)
        Me.FrameConsultas.Controls.Add(Me.Label9)
        Me.FrameConsultas.Controls.Add(Me.cboSucursalDesConsultaE)
        Me.FrameConsultas.Controls.Add(Me.Barra)
        Me.FrameConsultas.Location = New System.Drawing.Point(4, 4)
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Size = New System.Drawing.Size(970, 80)
        Me.FrameConsultas.TabIndex = 7
        Me.FrameConsultas.Text = "Filtros"
        '
        'TabCaptura
        '
        Me.TabCaptura.Controls.Add(Me.Panel1)
        Me.TabCaptura.Controls.Add(Me.GridArti)
        Me.TabCaptura.Controls.Add(Me.FrameArticulos)
        Me.TabCaptura.Controls.Add(Me.FrameVenta)
        Me.TabCaptura.Location = New System.Drawing.Point(4, 22)
        Me.TabCaptura.Name = "TabCaptura"
        Me.TabCaptura.Size = New System.Drawing.Size(982, 594)
        Me.TabCaptura.TabIndex = 8
        Me.TabCaptura.Text = "Captura"
        Me.TabCaptura.UseVisualStyleBackColor = True
        '
        'TabConsulta
        '
        Me.TabConsulta.Controls.Add(Me.GridEnviados)
        Me.TabConsulta.Controls.Add(Me.FrameConsultas)
        Me.TabConsulta.Location = New System.Drawing.Point(4, 22)
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Size = New System.Drawing.Size(982, 594)
        Me.TabConsulta.TabIndex = 9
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
        Me.SSTab.TabIndex = 10
        '
        'FrameAcciones
        '
        Me.FrameAcciones.Controls.Add(Me.cmdNuevo)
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
        Me.FrameAcciones.TabIndex = 11
        Me.FrameAcciones.Text = "Acciones"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(8, 20)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(74, 22)
        Me.cmdNuevo.TabIndex = 12
        Me.cmdNuevo.Text = "Nuevo"
        Me.cmdNuevo.UseVisualStyleBackColor = True
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(88, 20)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(74, 22)
        Me.cmdModificar.TabIndex = 13
        Me.cmdModificar.Text = "Modificar"
        Me.cmdModificar.UseVisualStyleBackColor = True
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Location = New System.Drawing.Point(168, 20)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Size = New System.Drawing.Size(74, 22)
        Me.cmdConsultar.TabIndex = 14
        Me.cmdConsultar.Text = "Consultar"
        Me.cmdConsultar.UseVisualStyleBackColor = True
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(248, 20)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(74, 22)
        Me.cmdEliminar.TabIndex = 15
        Me.cmdEliminar.Text = "Eliminar"
        Me.cmdEliminar.UseVisualStyleBackColor = True
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(328, 20)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(74, 22)
        Me.CmdAceptar.TabIndex = 16
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancela
        '
        Me.CmdCancela.Location = New System.Drawing.Point(408, 20)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(74, 22)
        Me.CmdCancela.TabIndex = 17
        Me.CmdCancela.Text = "Cancelar"
        Me.CmdCancela.UseVisualStyleBackColor = True
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(488, 20)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Size = New System.Drawing.Size(74, 22)
        Me.cmdRefrescar.TabIndex = 18
        Me.cmdRefrescar.Text = "Refrescar"
        Me.cmdRefrescar.UseVisualStyleBackColor = True
        '
        'BtnActualizar
        '
        Me.BtnActualizar.Location = New System.Drawing.Point(568, 20)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Size = New System.Drawing.Size(74, 22)
        Me.BtnActualizar.TabIndex = 19
        Me.BtnActualizar.Text = "Actualizar"
        Me.BtnActualizar.UseVisualStyleBackColor = True
        '
        'btnDesactualizar
        '
        Me.btnDesactualizar.Location = New System.Drawing.Point(648, 20)
        Me.btnDesactualizar.Name = "btnDesactualizar"
        Me.btnDesactualizar.Size = New System.Drawing.Size(74, 22)
        Me.btnDesactualizar.TabIndex = 20
        Me.btnDesactualizar.Text = "Desactualizar"
        Me.btnDesactualizar.UseVisualStyleBackColor = True
        '
        'CmdReporteResumido
        '
        Me.CmdReporteResumido.Location = New System.Drawing.Point(728, 20)
        Me.CmdReporteResumido.Name = "CmdReporteResumido"
        Me.CmdReporteResumido.Size = New System.Drawing.Size(74, 22)
        Me.CmdReporteResumido.TabIndex = 21
        Me.CmdReporteResumido.Text = "Imprimir"
        Me.CmdReporteResumido.UseVisualStyleBackColor = True
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(808, 20)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(74, 22)
        Me.BtnExportarAExcel.TabIndex = 22
        Me.BtnExportarAExcel.Text = "Excel"
        Me.BtnExportarAExcel.UseVisualStyleBackColor = True
        '
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(888, 20)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(74, 22)
        Me.CmdSalir.TabIndex = 23
        Me.CmdSalir.Text = "Salir"
        Me.CmdSalir.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 22)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Fecha Inicial"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DpFechaIni
        '
        Me.DpFechaIni.Location = New System.Drawing.Point(94, 20)
        Me.DpFechaIni.Name = "DpFechaIni"
        Me.DpFechaIni.Size = New System.Drawing.Size(150, 22)
        Me.DpFechaIni.TabIndex = 25
        Me.DpFechaIni.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(250, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 22)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Fecha Final"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DpFechaFin
        '
        Me.DpFechaFin.Location = New System.Drawing.Point(336, 20)
        Me.DpFechaFin.Name = "DpFechaFin"
        Me.DpFechaFin.Size = New System.Drawing.Size(150, 22)
        Me.DpFechaFin.TabIndex = 27
        Me.DpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(492, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 22)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Estatus"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.FormattingEnabled = True
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "ACTUALIZAD", "CANCELADO", "PENDIENTE", "ACEPTADO", "ENVIADO", "RECHAZADO"})
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(578, 20)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(120, 22)
        Me.CboEstatusConsulta.TabIndex = 29
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(704, 20)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(80, 22)
        Me.Label47.TabIndex = 30
        Me.Label47.Text = "Movimiento"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMovimientoConsulta
        '
        Me.txtMovimientoConsulta.Location = New System.Drawing.Point(790, 20)
        Me.txtMovimientoConsulta.Name = "txtMovimientoConsulta"
        Me.txtMovimientoConsulta.Size = New System.Drawing.Size(100, 22)
        Me.txtMovimientoConsulta.TabIndex = 31
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 22)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Suc. Origen"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboSucursalOriConsultaE
        '
        Me.CboSucursalOriConsultaE.Location = New System.Drawing.Point(94, 48)
        Me.CboSucursalOriConsultaE.Name = "CboSucursalOriConsultaE"
        Me.CboSucursalOriConsultaE.Size = New System.Drawing.Size(120, 22)
        Me.CboSucursalOriConsultaE.TabIndex = 33
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(220, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 22)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Suc. Destino"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboSucursalDesConsultaE
        '
        Me.cboSucursalDesConsultaE.Location = New System.Drawing.Point(306, 48)
        Me.cboSucursalDesConsultaE.Name = "cboSucursalDesConsultaE"
        Me.cboSucursalDesConsultaE.Size = New System.Drawing.Size(120, 22)
        Me.cboSucursalDesConsultaE.TabIndex = 35
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(432, 48)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(200, 22)
        Me.Barra.TabIndex = 36
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 22)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Suc. Origen"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboOrigen
        '
        Me.cboOrigen.Location = New System.Drawing.Point(94, 20)
        Me.cboOrigen.Name = "cboOrigen"
        Me.cboOrigen.Size = New System.Drawing.Size(120, 22)
        Me.cboOrigen.TabIndex = 38
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(220, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(80, 22)
        Me.Label36.TabIndex = 39
        Me.Label36.Text = "Suc. Destino"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDestino
        '
        Me.cboDestino.Location = New System.Drawing.Point(306, 20)
        Me.cboDestino.Name = "cboDestino"
        Me.cboDestino.Size = New System.Drawing.Size(120, 22)
        Me.cboDestino.TabIndex = 40
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(432, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 22)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Concepto"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtConcepto
        '
        Me.TxtConcepto.Location = New System.Drawing.Point(518, 20)
        Me.TxtConcepto.Name = "TxtConcepto"
        Me.TxtConcepto.Size = New System.Drawing.Size(300, 22)
        Me.TxtConcepto.TabIndex = 42
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 48)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 22)
        Me.Label23.TabIndex = 43
        Me.Label23.Text = "Comentarios"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtComentarios
        '
        Me.txtComentarios.Location = New System.Drawing.Point(94, 48)
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.Size = New System.Drawing.Size(560, 22)
        Me.txtComentarios.TabIndex = 44
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 22)
        Me.Label27.TabIndex = 45
        Me.Label27.Text = "Tipo"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTipo
        '
        Me.txtTipo.Location = New System.Drawing.Point(94, 20)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(70, 22)
        Me.txtTipo.TabIndex = 46
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(170, 20)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(80, 22)
        Me.Label37.TabIndex = 47
        Me.Label37.Text = "Folio"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(256, 20)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(70, 22)
        Me.txtFolio.TabIndex = 48
        '
        'txtMovimiento
        '
        Me.txtMovimiento.Location = New System.Drawing.Point(332, 20)
        Me.txtMovimiento.Name = "txtMovimiento"
        Me.txtMovimiento.Size = New System.Drawing.Size(120, 22)
        Me.txtMovimiento.TabIndex = 49
        '
        'DpFecha
        '
        Me.DpFecha.Location = New System.Drawing.Point(8, 48)
        Me.DpFecha.Name = "DpFecha"
        Me.DpFecha.Size = New System.Drawing.Size(200, 22)
        Me.DpFecha.TabIndex = 50
        Me.DpFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 22)
        Me.Label18.TabIndex = 51
        Me.Label18.Text = "Tipo / Folio"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTipo1
        '
        Me.txtTipo1.Location = New System.Drawing.Point(94, 20)
        Me.txtTipo1.Name = "txtTipo1"
        Me.txtTipo1.Size = New System.Drawing.Size(70, 22)
        Me.txtTipo1.TabIndex = 52
        '
        'txtFolio1
        '
        Me.txtFolio1.Location = New System.Drawing.Point(170, 20)
        Me.txtFolio1.Name = "txtFolio1"
        Me.txtFolio1.Size = New System.Drawing.Size(70, 22)
        Me.txtFolio1.TabIndex = 53
        '
        'txtMovimiento1
        '
        Me.txtMovimiento1.Location = New System.Drawing.Point(246, 20)
        Me.txtMovimiento1.Name = "txtMovimiento1"
        Me.txtMovimiento1.Size = New System.Drawing.Size(120, 22)
        Me.txtMovimiento1.TabIndex = 54
        '
        'dpFecha1
        '
        Me.dpFecha1.Location = New System.Drawing.Point(8, 48)
        Me.dpFecha1.Name = "dpFecha1"
        Me.dpFecha1.Size = New System.Drawing.Size(200, 22)
        Me.dpFecha1.TabIndex = 55
        Me.dpFecha1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 22)
        Me.Label16.TabIndex = 56
        Me.Label16.Text = "Articulo"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtCodigoArticulo
        '
        Me.TxtCodigoArticulo.Location = New System.Drawing.Point(94, 20)
        Me.TxtCodigoArticulo.Name = "TxtCodigoArticulo"
        Me.TxtCodigoArticulo.Size = New System.Drawing.Size(100, 22)
        Me.TxtCodigoArticulo.TabIndex = 57
        '
        'BtnBuscarArticulo
        '
        Me.BtnBuscarArticulo.Location = New System.Drawing.Point(200, 20)
        Me.BtnBuscarArticulo.Name = "BtnBuscarArticulo"
        Me.BtnBuscarArticulo.Size = New System.Drawing.Size(30, 22)
        Me.BtnBuscarArticulo.TabIndex = 58
        Me.BtnBuscarArticulo.Text = "..."
        Me.BtnBuscarArticulo.UseVisualStyleBackColor = True
        '
        'TxtNombreArticulo
        '
        Me.TxtNombreArticulo.Location = New System.Drawing.Point(236, 20)
        Me.TxtNombreArticulo.Name = "TxtNombreArticulo"
        Me.TxtNombreArticulo.Size = New System.Drawing.Size(260, 22)
        Me.TxtNombreArticulo.TabIndex = 59
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(502, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 22)
        Me.Label22.TabIndex = 60
        Me.Label22.Text = "Cantidad"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbCantidad
        '
        Me.CmbCantidad.Location = New System.Drawing.Point(588, 20)
        Me.CmbCantidad.Name = "CmbCantidad"
        Me.CmbCantidad.Size = New System.Drawing.Size(70, 22)
        Me.CmbCantidad.TabIndex = 61
        '
        'TxtUnidadVta
        '
        Me.TxtUnidadVta.Location = New System.Drawing.Point(664, 20)
        Me.TxtUnidadVta.Name = "TxtUnidadVta"
        Me.TxtUnidadVta.Size = New System.Drawing.Size(100, 22)
        Me.TxtUnidadVta.TabIndex = 62
        '
        'cmdAgregaaArt
        '
        Me.cmdAgregaaArt.Location = New System.Drawing.Point(770, 20)
        Me.cmdAgregaaArt.Name = "cmdAgregaaArt"
        Me.cmdAgregaaArt.Size = New System.Drawing.Size(74, 22)
        Me.cmdAgregaaArt.TabIndex = 63
        Me.cmdAgregaaArt.Text = "Agregar"
        Me.cmdAgregaaArt.UseVisualStyleBackColor = True
        '
        'cmdQuitarArt
        '
        Me.cmdQuitarArt.Location = New System.Drawing.Point(850, 20)
        Me.cmdQuitarArt.Name = "cmdQuitarArt"
        Me.cmdQuitarArt.Size = New System.Drawing.Size(74, 22)
        Me.cmdQuitarArt.TabIndex = 64
        Me.cmdQuitarArt.Text = "Quitar"
        Me.cmdQuitarArt.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(8, 48)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(80, 22)
        Me.Label42.TabIndex = 65
        Me.Label42.Text = "Costo"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtCosto
        '
        Me.TxtCosto.Location = New System.Drawing.Point(94, 48)
        Me.TxtCosto.Name = "TxtCosto"
        Me.TxtCosto.Size = New System.Drawing.Size(80, 22)
        Me.TxtCosto.TabIndex = 66
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(180, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 22)
        Me.Label10.TabIndex = 67
        Me.Label10.Text = "% IVA"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CboIVA
        '
        Me.CboIVA.Location = New System.Drawing.Point(266, 48)
        Me.CboIVA.Name = "CboIVA"
        Me.CboIVA.Size = New System.Drawing.Size(60, 22)
        Me.CboIVA.TabIndex = 68
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(332, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 22)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "Importe"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtImporte
        '
        Me.TxtImporte.Location = New System.Drawing.Point(418, 48)
        Me.TxtImporte.Name = "TxtImporte"
        Me.TxtImporte.Size = New System.Drawing.Size(80, 22)
        Me.TxtImporte.TabIndex = 70
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(504, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 22)
        Me.Label12.TabIndex = 71
        Me.Label12.Text = "IVA"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtImpIva
        '
        Me.TxtImpIva.Location = New System.Drawing.Point(590, 48)
        Me.TxtImpIva.Name = "TxtImpIva"
        Me.TxtImpIva.Size = New System.Drawing.Size(80, 22)
        Me.TxtImpIva.TabIndex = 72
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(676, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 22)
        Me.Label15.TabIndex = 73
        Me.Label15.Text = "Subtotal"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtSubTotal
        '
        Me.TxtSubTotal.Location = New System.Drawing.Point(762, 48)
        Me.TxtSubTotal.Name = "TxtSubTotal"
        Me.TxtSubTotal.Size = New System.Drawing.Size(80, 22)
        Me.TxtSubTotal.TabIndex = 74
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(848, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 22)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "Costo Min/Max"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCostoMin
        '
        Me.txtCostoMin.Location = New System.Drawing.Point(8, 76)
        Me.txtCostoMin.Name = "txtCostoMin"
        Me.txtCostoMin.Size = New System.Drawing.Size(60, 22)
        Me.txtCostoMin.TabIndex = 76
        '
        'txtCostoMax
        '
        Me.txtCostoMax.Location = New System.Drawing.Point(74, 76)
        Me.txtCostoMax.Name = "txtCostoMax"
        Me.txtCostoMax.Size = New System.Drawing.Size(60, 22)
        Me.txtCostoMax.TabIndex = 77
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(8, 104)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(80, 22)
        Me.Label49.TabIndex = 78
        Me.Label49.Text = "Division"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDivision
        '
        Me.txtDivision.Location = New System.Drawing.Point(94, 104)
        Me.txtDivision.Name = "txtDivision"
        Me.txtDivision.Size = New System.Drawing.Size(60, 22)
        Me.txtDivision.TabIndex = 79
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(160, 104)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(80, 22)
        Me.Label50.TabIndex = 80
        Me.Label50.Text = "Depto"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDepto
        '
        Me.txtDepto.Location = New System.Drawing.Point(246, 104)
        Me.txtDepto.Name = "txtDepto"
        Me.txtDepto.Size = New System.Drawing.Size(60, 22)
        Me.txtDepto.TabIndex = 81
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(312, 104)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(80, 22)
        Me.Label51.TabIndex = 82
        Me.Label51.Text = "Familia"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFamilia
        '
        Me.txtFamilia.Location = New System.Drawing.Point(398, 104)
        Me.txtFamilia.Name = "txtFamilia"
        Me.txtFamilia.Size = New System.Drawing.Size(60, 22)
        Me.txtFamilia.TabIndex = 83
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(464, 104)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 22)
        Me.Label17.TabIndex = 84
        Me.Label17.Text = "Inventariable"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInventariable
        '
        Me.txtInventariable.Location = New System.Drawing.Point(550, 104)
        Me.txtInventariable.Name = "txtInventariable"
        Me.txtInventariable.Size = New System.Drawing.Size(30, 22)
        Me.txtInventariable.TabIndex = 85
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(586, 104)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 22)
        Me.Label19.TabIndex = 86
        Me.Label19.Text = "Existencia"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtExistencia
        '
        Me.TxtExistencia.Location = New System.Drawing.Point(672, 104)
        Me.TxtExistencia.Name = "TxtExistencia"
        Me.TxtExistencia.Size = New System.Drawing.Size(60, 22)
        Me.TxtExistencia.TabIndex = 87
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(738, 104)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(80, 22)
        Me.Label35.TabIndex = 88
        Me.Label35.Text = "Pedida"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPedida
        '
        Me.txtPedida.Location = New System.Drawing.Point(824, 104)
        Me.txtPedida.Name = "txtPedida"
        Me.txtPedida.Size = New System.Drawing.Size(60, 22)
        Me.txtPedida.TabIndex = 89
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 132)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 22)
        Me.Label20.TabIndex = 90
        Me.Label20.Text = "Disponible"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDisponible
        '
        Me.txtDisponible.Location = New System.Drawing.Point(94, 132)
        Me.txtDisponible.Name = "txtDisponible"
        Me.txtDisponible.Size = New System.Drawing.Size(60, 22)
        Me.txtDisponible.TabIndex = 91
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(8, 8)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(80, 22)
        Me.Label46.TabIndex = 92
        Me.Label46.Text = "Renglones"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotRenglones
        '
        Me.TxtTotRenglones.Location = New System.Drawing.Point(94, 8)
        Me.TxtTotRenglones.Name = "TxtTotRenglones"
        Me.TxtTotRenglones.Size = New System.Drawing.Size(60, 22)
        Me.TxtTotRenglones.TabIndex = 93
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(160, 8)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(80, 22)
        Me.Label34.TabIndex = 94
        Me.Label34.Text = "Articulos"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotArticulos
        '
        Me.TxtTotArticulos.Location = New System.Drawing.Point(246, 8)
        Me.TxtTotArticulos.Name = "TxtTotArticulos"
        Me.TxtTotArticulos.Size = New System.Drawing.Size(60, 22)
        Me.TxtTotArticulos.TabIndex = 95
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(312, 8)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(80, 22)
        Me.Label44.TabIndex = 96
        Me.Label44.Text = "Subtotal"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotSubTotal
        '
        Me.TxtTotSubTotal.Location = New System.Drawing.Point(398, 8)
        Me.TxtTotSubTotal.Name = "TxtTotSubTotal"
        Me.TxtTotSubTotal.Size = New System.Drawing.Size(100, 22)
        Me.TxtTotSubTotal.TabIndex = 97
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(504, 8)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(80, 22)
        Me.Label45.TabIndex = 98
        Me.Label45.Text = "IVA"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotImpIva
        '
        Me.TxtTotImpIva.Location = New System.Drawing.Point(590, 8)
        Me.TxtTotImpIva.Name = "TxtTotImpIva"
        Me.TxtTotImpIva.Size = New System.Drawing.Size(100, 22)
        Me.TxtTotImpIva.TabIndex = 99
        '
        'txtTotImporte
        '
        Me.txtTotImporte.Location = New System.Drawing.Point(696, 8)
        Me.txtTotImporte.Name = "txtTotImporte"
        Me.txtTotImporte.Size = New System.Drawing.Size(110, 22)
        Me.txtTotImporte.TabIndex = 100
        '
        'ColESucursalOri
        '
        Me.ColESucursalOri.HeaderText = "Suc. Origen"
        Me.ColESucursalOri.Name = "ColESucursalOri"
        Me.ColESucursalOri.ReadOnly = True
        '
        'ColEMovimiento
        '
        Me.ColEMovimiento.HeaderText = "Movimiento"
        Me.ColEMovimiento.Name = "ColEMovimiento"
        Me.ColEMovimiento.ReadOnly = True
        '
        'ColETipoMovimiento
        '
        Me.ColETipoMovimiento.HeaderText = "Tipo"
        Me.ColETipoMovimiento.Name = "ColETipoMovimiento"
        Me.ColETipoMovimiento.ReadOnly = True
        '
        'ColEFolioAlmacen
        '
        Me.ColEFolioAlmacen.HeaderText = "Folio"
        Me.ColEFolioAlmacen.Name = "ColEFolioAlmacen"
        Me.ColEFolioAlmacen.ReadOnly = True
        '
        'ColESucursalDes
        '
        Me.ColESucursalDes.HeaderText = "Suc. Destino"
        Me.ColESucursalDes.Name = "ColESucursalDes"
        Me.ColESucursalDes.ReadOnly = True
        '
        'colEMovimiento1
        '
        Me.colEMovimiento1.HeaderText = "Movimiento Rel."
        Me.colEMovimiento1.Name = "colEMovimiento1"
        Me.colEMovimiento1.ReadOnly = True
        '
        'ColETipoMovimiento1
        '
        Me.ColETipoMovimiento1.HeaderText = "Tipo Rel."
        Me.ColETipoMovimiento1.Name = "ColETipoMovimiento1"
        Me.ColETipoMovimiento1.ReadOnly = True
        '
        'ColEFolio1Almacen
        '
        Me.ColEFolio1Almacen.HeaderText = "Folio Rel."
        Me.ColEFolio1Almacen.Name = "ColEFolio1Almacen"
        Me.ColEFolio1Almacen.ReadOnly = True
        '
        'ColEEstatus
        '
        Me.ColEEstatus.HeaderText = "Estatus"
        Me.ColEEstatus.Name = "ColEestatus"
        Me.ColEEstatus.ReadOnly = True
        '
        'ColEPoliza
        '
        Me.ColEPoliza.HeaderText = "Poliza"
        Me.ColEPoliza.Name = "ColEPoliza"
        Me.ColEPoliza.ReadOnly = True
        '
        'ColEFecha
        '
        Me.ColEFecha.HeaderText = "Fecha"
        Me.ColEFecha.Name = "ColEFecha"
        Me.ColEFecha.ReadOnly = True
        '
        'ColEConcepto
        '
        Me.ColEConcepto.HeaderText = "Concepto"
        Me.ColEConcepto.Name = "ColEConcepto"
        Me.ColEConcepto.ReadOnly = True
        '
        'ColERenglones
        '
        Me.ColERenglones.HeaderText = "Renglones"
        Me.ColERenglones.Name = "ColERenglones"
        Me.ColERenglones.ReadOnly = True
        '
        'ColECantidadArt
        '
        Me.ColECantidadArt.HeaderText = "Articulos"
        Me.ColECantidadArt.Name = "ColECantidadArt"
        Me.ColECantidadArt.ReadOnly = True
        '
        'ColESubtotal
        '
        Me.ColESubtotal.HeaderText = "Subtotal"
        Me.ColESubtotal.Name = "ColESubtotal"
        Me.ColESubtotal.ReadOnly = True
        '
        'ColEImpIva
        '
        Me.ColEImpIva.HeaderText = "IVA"
        Me.ColEImpIva.Name = "ColEImpIva"
        Me.ColEImpIva.ReadOnly = True
        '
        'ColEImporte
        '
        Me.ColEImporte.HeaderText = "Importe"
        Me.ColEImporte.Name = "ColEImporte"
        Me.ColEImporte.ReadOnly = True
        '
        'ColEFum
        '
        Me.ColEFum.HeaderText = "Ult. Modificacion"
        Me.ColEFum.Name = "ColEFum"
        Me.ColEFum.ReadOnly = True
        '
        'ColEId_Usuario
        '
        Me.ColEId_Usuario.HeaderText = "Usuario"
        Me.ColEId_Usuario.Name = "ColEId_Usuario"
        Me.ColEId_Usuario.ReadOnly = True
        '
        'ColEES
        '
        Me.ColEES.HeaderText = "E/S"
        Me.ColEES.Name = "ColEES"
        Me.ColEES.ReadOnly = True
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
        'FrmTraspasosEnviados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 690)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.FrameAcciones)
        Me.Name = "FrmTraspasosEnviados"
        Me.Text = "Traspasos Enviados"
        Me.FrameAcciones.ResumeLayout(False)
        Me.FrameAcciones.PerformLayout()
        Me.SSTab.ResumeLayout(False)
        Me.TabConsulta.ResumeLayout(False)
        Me.TabConsulta.PerformLayout()
        Me.TabCaptura.ResumeLayout(False)
        Me.TabCaptura.PerformLayout()
        Me.FrameConsultas.ResumeLayout(False)
        Me.FrameConsultas.PerformLayout()
        CType(Me.GridEnviados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridEnviados.ResumeLayout(False)
        Me.FrameVenta.ResumeLayout(False)
        Me.FrameVenta.PerformLayout()
        Me.gpoEnv.ResumeLayout(False)
        Me.gpoEnv.PerformLayout()
        Me.gpoRec.ResumeLayout(False)
        Me.gpoRec.PerformLayout()
        Me.FrameArticulos.ResumeLayout(False)
        Me.FrameArticulos.PerformLayout()
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridArti.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
