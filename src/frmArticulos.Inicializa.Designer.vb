Partial Class frmArticulos
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FrameOpciones = New System.Windows.Forms.GroupBox()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdConsultar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.CmdReporte = New System.Windows.Forms.Button()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.BtnAplicaciones = New System.Windows.Forms.Button()
        Me.btnDimensiones = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.SsTab = New System.Windows.Forms.TabControl()
        Me.Catalogo = New System.Windows.Forms.TabPage()
        Me.Generales = New System.Windows.Forms.TabPage()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCodigoSDK = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtCodigoInternoConsulta = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TxtCodigoBarConsulta = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtCodigoProveedorConsulta = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CboDivisionConsulta = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CboDeptoConsulta = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboFamiliaConsulta = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CboMarcasConsulta = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CboOrden = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cboFiltroUnidadCompra = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cboFiltroUnidadVenta = New System.Windows.Forms.ComboBox()
        Me.ChkInventariable = New System.Windows.Forms.CheckBox()
        Me.ChkSinInv = New System.Windows.Forms.CheckBox()
        Me.CmdRefrescar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.ColArticulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCodigoInterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCodigoBarras = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCodProveedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColcClaveProdServ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColAplicaciones = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UVta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colc_ClaveUnidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDivision = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFamilia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMarca = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColIva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colestatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColUvta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCvta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Peso_UVta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColUemb = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCEmb = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtArticulo = New System.Windows.Forms.TextBox()
        Me.chkCodigoAut = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtNombreArticulo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCodigoBarra = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCodigoProveedor = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.CmbDivision = New System.Windows.Forms.ComboBox()
        Me.BtnNuevaDivision = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbDepartamento = New System.Windows.Forms.ComboBox()
        Me.BtnNuevoDepartamento = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CmbFamilia = New System.Windows.Forms.ComboBox()
        Me.BtnNuevaMarca = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CmbMarca = New System.Windows.Forms.ComboBox()
        Me.btnNvaMarca = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.CmbEstatus = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CmbIva = New System.Windows.Forms.NumericUpDown()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbIvaFron = New System.Windows.Forms.NumericUpDown()
        Me.chkEsInventariable = New System.Windows.Forms.CheckBox()
        Me.chkEsKIT = New System.Windows.Forms.CheckBox()
        Me.chkEsObjetoImpuesto = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtComentarios = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtGenerico1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtGenerico2 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnbuscar = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbUnidadVta = New System.Windows.Forms.ComboBox()
        Me.lblcUnidadMedida = New System.Windows.Forms.Label()
        Me.txtCapacidadVta = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtPesoUVta = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CmbUnidadCompra = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtCapacidadCompra = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbUnidadBase = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCapacidadBase = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblCantidadCompra = New System.Windows.Forms.Label()
        Me.txtUnidadCompra1 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtCapacidadVenta1 = New System.Windows.Forms.TextBox()
        Me.txtUnidadVenta2 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtUnidadVenta1 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtCapacidadOperacion1 = New System.Windows.Forms.TextBox()
        Me.txtUnidadOperacion1 = New System.Windows.Forms.TextBox()
        Me.Dialogo = New System.Windows.Forms.OpenFileDialog()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.FrameOpciones.SuspendLayout()
        Me.SsTab.SuspendLayout()
        Me.Catalogo.SuspendLayout()
        Me.Generales.SuspendLayout()
        Me.FrameConsultas.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.CmbIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIvaFron, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrameOpciones
        '
        Me.FrameOpciones.Controls.Add(Me.cmdNuevo)
        Me.FrameOpciones.Controls.Add(Me.cmdModificar)
        Me.FrameOpciones.Controls.Add(Me.cmdConsultar)
        Me.FrameOpciones.Controls.Add(Me.cmdEliminar)
        Me.FrameOpciones.Controls.Add(Me.CmdAceptar)
        Me.FrameOpciones.Controls.Add(Me.CmdCancela)
        Me.FrameOpciones.Controls.Add(Me.CmdReporte)
        Me.FrameOpciones.Controls.Add(Me.BtnExportarAExcel)
        Me.FrameOpciones.Controls.Add(Me.BtnAplicaciones)
        Me.FrameOpciones.Controls.Add(Me.btnDimensiones)
        Me.FrameOpciones.Controls.Add(Me.CmdSalir)
        Me.FrameOpciones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameOpciones.Location = New System.Drawing.Point(4, 0)
        Me.FrameOpciones.Name = "FrameOpciones"
        Me.FrameOpciones.Size = New System.Drawing.Size(972, 58)
        Me.FrameOpciones.TabIndex = 0
        Me.FrameOpciones.TabStop = False
        Me.FrameOpciones.Text = ""
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(6, 12)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(82, 40)
        Me.cmdNuevo.TabIndex = 0
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdNuevo.UseVisualStyleBackColor = True
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(92, 12)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(82, 40)
        Me.cmdModificar.TabIndex = 1
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdModificar.UseVisualStyleBackColor = True
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Location = New System.Drawing.Point(178, 12)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Size = New System.Drawing.Size(82, 40)
        Me.cmdConsultar.TabIndex = 2
        Me.cmdConsultar.Text = "&Consultar"
        Me.cmdConsultar.UseVisualStyleBackColor = True
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(264, 12)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(82, 40)
        Me.cmdEliminar.TabIndex = 3
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdEliminar.UseVisualStyleBackColor = True
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Enabled = False
        Me.CmdAceptar.Location = New System.Drawing.Point(350, 12)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(82, 40)
        Me.CmdAceptar.TabIndex = 4
        Me.CmdAceptar.Text = "&Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancela
        '
        Me.CmdCancela.Enabled = False
        Me.CmdCancela.Location = New System.Drawing.Point(436, 12)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(82, 40)
        Me.CmdCancela.TabIndex = 5
        Me.CmdCancela.Text = "Cance&lar"
        Me.CmdCancela.UseVisualStyleBackColor = True
        '
        'CmdReporte
        '
        Me.CmdReporte.Location = New System.Drawing.Point(522, 12)
        Me.CmdReporte.Name = "CmdReporte"
        Me.CmdReporte.Size = New System.Drawing.Size(82, 40)
        Me.CmdReporte.TabIndex = 6
        Me.CmdReporte.Text = "&Reporte"
        Me.CmdReporte.UseVisualStyleBackColor = True
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(608, 12)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(82, 40)
        Me.BtnExportarAExcel.TabIndex = 7
        Me.BtnExportarAExcel.Text = "E&xcel"
        Me.BtnExportarAExcel.UseVisualStyleBackColor = True
        '
        'BtnAplicaciones
        '
        Me.BtnAplicaciones.Location = New System.Drawing.Point(694, 12)
        Me.BtnAplicaciones.Name = "BtnAplicaciones"
        Me.BtnAplicaciones.Size = New System.Drawing.Size(82, 40)
        Me.BtnAplicaciones.TabIndex = 8
        Me.BtnAplicaciones.Text = "Aplicaciones"
        Me.BtnAplicaciones.UseVisualStyleBackColor = True
        '
        'btnDimensiones
        '
        Me.btnDimensiones.Location = New System.Drawing.Point(780, 12)
        Me.btnDimensiones.Name = "btnDimensiones"
        Me.btnDimensiones.Size = New System.Drawing.Size(82, 40)
        Me.btnDimensiones.TabIndex = 9
        Me.btnDimensiones.Text = "&Dimensiones"
        Me.btnDimensiones.UseVisualStyleBackColor = True
        '
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(866, 12)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(82, 40)
        Me.CmdSalir.TabIndex = 10
        Me.CmdSalir.Text = "&Salir"
        Me.CmdSalir.UseVisualStyleBackColor = True
        '
        'SsTab
        '
        Me.SsTab.Controls.Add(Me.Catalogo)
        Me.SsTab.Controls.Add(Me.Generales)
        Me.SsTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SsTab.Location = New System.Drawing.Point(4, 60)
        Me.SsTab.Name = "SsTab"
        Me.SsTab.SelectedIndex = 0
        Me.SsTab.Size = New System.Drawing.Size(972, 536)
        Me.SsTab.TabIndex = 1
        '
        'Catalogo
        '
        Me.Catalogo.Controls.Add(Me.FrameConsultas)
        Me.Catalogo.Controls.Add(Me.Grid)
        Me.Catalogo.Location = New System.Drawing.Point(4, 22)
        Me.Catalogo.Name = "Catalogo"
        Me.Catalogo.Padding = New System.Windows.Forms.Padding(3)
        Me.Catalogo.Size = New System.Drawing.Size(964, 510)
        Me.Catalogo.TabIndex = 0
        Me.Catalogo.Text = "Catalogo"
        Me.Catalogo.UseVisualStyleBackColor = True
        '
        'Generales
        '
        Me.Generales.Controls.Add(Me.GroupBox1)
        Me.Generales.Controls.Add(Me.Label18)
        Me.Generales.Controls.Add(Me.pictureBox1)
        Me.Generales.Controls.Add(Me.btnbuscar)
        Me.Generales.Controls.Add(Me.GroupBox2)
        Me.Generales.Controls.Add(Me.GroupBox3)
        Me.Generales.Controls.Add(Me.GroupBox4)
        Me.Generales.Location = New System.Drawing.Point(4, 22)
        Me.Generales.Name = "Generales"
        Me.Generales.Padding = New System.Windows.Forms.Padding(3)
        Me.Generales.Size = New System.Drawing.Size(964, 510)
        Me.Generales.TabIndex = 1
        Me.Generales.Text = "Generales"
        Me.Generales.UseVisualStyleBackColor = True
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Controls.Add(Me.Label53)
        Me.FrameConsultas.Controls.Add(Me.txtFiltro)
        Me.FrameConsultas.Controls.Add(Me.Label22)
        Me.FrameConsultas.Controls.Add(Me.txtCodigoSDK)
        Me.FrameConsultas.Controls.Add(Me.Label15)
        Me.FrameConsultas.Controls.Add(Me.TxtCodigoInternoConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label54)
        Me.FrameConsultas.Controls.Add(Me.TxtCodigoBarConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label19)
        Me.FrameConsultas.Controls.Add(Me.txtCodigoProveedorConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label14)
        Me.FrameConsultas.Controls.Add(Me.CboDivisionConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label4)
        Me.FrameConsultas.Controls.Add(Me.CboDeptoConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label3)
        Me.FrameConsultas.Controls.Add(Me.CboFamiliaConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label26)
        Me.FrameConsultas.Controls.Add(Me.CboMarcasConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label25)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label20)
        Me.FrameConsultas.Controls.Add(Me.CboOrden)
        Me.FrameConsultas.Controls.Add(Me.Label39)
        Me.FrameConsultas.Controls.Add(Me.cboFiltroUnidadCompra)
        Me.FrameConsultas.Controls.Add(Me.Label40)
        Me.FrameConsultas.Controls.Add(Me.cboFiltroUnidadVenta)
        Me.FrameConsultas.Controls.Add(Me.ChkInventariable)
        Me.FrameConsultas.Controls.Add(Me.ChkSinInv)
        Me.FrameConsultas.Controls.Add(Me.CmdRefrescar)
        Me.FrameConsultas.Controls.Add(Me.Label1)
        Me.FrameConsultas.Controls.Add(Me.Barra)
        Me.FrameConsultas.Controls.Add(Me.TextBox1)
        Me.FrameConsultas.Location = New System.Drawing.Point(3, 3)
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Size = New System.Drawing.Size(956, 124)
        Me.FrameConsultas.TabIndex = 0
        Me.FrameConsultas.TabStop = False
        Me.FrameConsultas.Text = "Consultas"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(6, 19)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(80, 13)
        Me.Label53.TabIndex = 0
        Me.Label53.Text = "Nombre :"
        '
        'txtFiltro
        '
        Me.txtFiltro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFiltro.Location = New System.Drawing.Point(100, 16)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(140, 20)
        Me.txtFiltro.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(250, 19)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 13)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Articulo :"
        '
        'txtCodigoSDK
        '
        Me.txtCodigoSDK.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodigoSDK.Location = New System.Drawing.Point(340, 16)
        Me.txtCodigoSDK.Name = "txtCodigoSDK"
        Me.txtCodigoSDK.Size = New System.Drawing.Size(140, 20)
        Me.txtCodigoSDK.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(490, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Cod. Interno :"
        '
        'TxtCodigoInternoConsulta
        '
        Me.TxtCodigoInternoConsulta.Location = New System.Drawing.Point(580, 16)
        Me.TxtCodigoInternoConsulta.Name = "TxtCodigoInternoConsulta"
        Me.TxtCodigoInternoConsulta.Size = New System.Drawing.Size(140, 20)
        Me.TxtCodigoInternoConsulta.TabIndex = 5
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(720, 19)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(80, 13)
        Me.Label54.TabIndex = 6
        Me.Label54.Text = "Cod. Barras :"
        '
        'TxtCodigoBarConsulta
        '
        Me.TxtCodigoBarConsulta.Location = New System.Drawing.Point(805, 16)
        Me.TxtCodigoBarConsulta.Name = "TxtCodigoBarConsulta"
        Me.TxtCodigoBarConsulta.Size = New System.Drawing.Size(140, 20)
        Me.TxtCodigoBarConsulta.TabIndex = 7
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 45)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 13)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "Cod. Proveedor :"
        '
        'txtCodigoProveedorConsulta
        '
        Me.txtCodigoProveedorConsulta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodigoProveedorConsulta.Location = New System.Drawing.Point(100, 42)
        Me.txtCodigoProveedorConsulta.Name = "txtCodigoProveedorConsulta"
        Me.txtCodigoProveedorConsulta.Size = New System.Drawing.Size(140, 20)
        Me.txtCodigoProveedorConsulta.TabIndex = 9
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(250, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Division :"
        '
        'CboDivisionConsulta
        '
        Me.CboDivisionConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDivisionConsulta.Location = New System.Drawing.Point(340, 42)
        Me.CboDivisionConsulta.Name = "CboDivisionConsulta"
        Me.CboDivisionConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboDivisionConsulta.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(490, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Departamento :"
        '
        'CboDeptoConsulta
        '
        Me.CboDeptoConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDeptoConsulta.Location = New System.Drawing.Point(580, 42)
        Me.CboDeptoConsulta.Name = "CboDeptoConsulta"
        Me.CboDeptoConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboDeptoConsulta.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(720, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Familia :"
        '
        'CboFamiliaConsulta
        '
        Me.CboFamiliaConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFamiliaConsulta.Location = New System.Drawing.Point(805, 42)
        Me.CboFamiliaConsulta.Name = "CboFamiliaConsulta"
        Me.CboFamiliaConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboFamiliaConsulta.TabIndex = 15
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 71)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 13)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "Marca :"
        '
        'CboMarcasConsulta
        '
        Me.CboMarcasConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMarcasConsulta.Location = New System.Drawing.Point(100, 68)
        Me.CboMarcasConsulta.Name = "CboMarcasConsulta"
        Me.CboMarcasConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboMarcasConsulta.TabIndex = 17
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(250, 71)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 13)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = "Estatus :"
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "ACTIVO", "INACTIVO"})
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(340, 68)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboEstatusConsulta.TabIndex = 19
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(490, 71)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 13)
        Me.Label20.TabIndex = 20
        Me.Label20.Text = "Ordenar por :"
        '
        'CboOrden
        '
        Me.CboOrden.Items.AddRange(New Object() {"Codigo", "Articulo", "Nombre", "Division", "Depto", "Familia", "Marca"})
        Me.CboOrden.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOrden.Location = New System.Drawing.Point(580, 68)
        Me.CboOrden.Name = "CboOrden"
        Me.CboOrden.Size = New System.Drawing.Size(140, 21)
        Me.CboOrden.TabIndex = 21
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(720, 71)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(80, 13)
        Me.Label39.TabIndex = 22
        Me.Label39.Text = "U. Compra :"
        '
        'cboFiltroUnidadCompra
        '
        Me.cboFiltroUnidadCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiltroUnidadCompra.Location = New System.Drawing.Point(805, 68)
        Me.cboFiltroUnidadCompra.Name = "cboFiltroUnidadCompra"
        Me.cboFiltroUnidadCompra.Size = New System.Drawing.Size(140, 21)
        Me.cboFiltroUnidadCompra.TabIndex = 23
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(6, 97)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(80, 13)
        Me.Label40.TabIndex = 24
        Me.Label40.Text = "U. Venta :"
        '
        'cboFiltroUnidadVenta
        '
        Me.cboFiltroUnidadVenta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiltroUnidadVenta.Location = New System.Drawing.Point(100, 94)
        Me.cboFiltroUnidadVenta.Name = "cboFiltroUnidadVenta"
        Me.cboFiltroUnidadVenta.Size = New System.Drawing.Size(140, 21)
        Me.cboFiltroUnidadVenta.TabIndex = 25
        '
        'ChkInventariable
        '
        Me.ChkInventariable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkInventariable.Checked = True
        Me.ChkInventariable.Location = New System.Drawing.Point(250, 96)
        Me.ChkInventariable.Name = "ChkInventariable"
        Me.ChkInventariable.Size = New System.Drawing.Size(90, 17)
        Me.ChkInventariable.TabIndex = 26
        Me.ChkInventariable.Text = "Inventariable"
        Me.ChkInventariable.UseVisualStyleBackColor = True
        '
        'ChkSinInv
        '
        Me.ChkSinInv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSinInv.Checked = True
        Me.ChkSinInv.Location = New System.Drawing.Point(345, 96)
        Me.ChkSinInv.Name = "ChkSinInv"
        Me.ChkSinInv.Size = New System.Drawing.Size(110, 17)
        Me.ChkSinInv.TabIndex = 27
        Me.ChkSinInv.Text = "No Inventariable"
        Me.ChkSinInv.UseVisualStyleBackColor = True
        '
        'CmdRefrescar
        '
        Me.CmdRefrescar.Location = New System.Drawing.Point(490, 92)
        Me.CmdRefrescar.Name = "CmdRefrescar"
        Me.CmdRefrescar.Size = New System.Drawing.Size(85, 25)
        Me.CmdRefrescar.TabIndex = 28
        Me.CmdRefrescar.Text = "&Refrescar"
        Me.CmdRefrescar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(590, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Avance :"
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(660, 95)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(200, 18)
        Me.Barra.TabIndex = 30
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(870, 94)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(90, 20)
        Me.TextBox1.TabIndex = 31
        Me.TextBox1.Visible = False
        '
        'Grid
        '
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColArticulo, Me.ColCodigoInterno, Me.ColCodigoBarras, Me.ColCodProveedor, Me.ColcClaveProdServ, Me.ColAplicaciones, Me.ColNombre, Me.UVta, Me.Colc_ClaveUnidad, Me.ColDivision, Me.ColDepto, Me.ColFamilia, Me.ColMarca, Me.ColIva, Me.Colestatus, Me.ColFum, Me.ColId_Usuario, Me.ColUvta, Me.ColCvta, Me.Peso_UVta, Me.ColUemb, Me.ColCEmb})
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Location = New System.Drawing.Point(3, 130)
        Me.Grid.MultiSelect = False
        Me.Grid.Name = "Grid"
        Me.Grid.ReadOnly = True
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(956, 374)
        Me.Grid.TabIndex = 1
        '
        'ColArticulo
        '
        Me.ColArticulo.HeaderText = "Articulo"
        Me.ColArticulo.Name = "ColArticulo"
        Me.ColArticulo.Width = 70
        '
        'ColCodigoInterno
        '
        Me.ColCodigoInterno.HeaderText = "Codigo"
        Me.ColCodigoInterno.Name = "ColCodigoInterno"
        Me.ColCodigoInterno.Width = 60
        '
        'ColCodigoBarras
        '
        Me.ColCodigoBarras.HeaderText = "Cod. Barras"
        Me.ColCodigoBarras.Name = "ColCodigoBarras"
        Me.ColCodigoBarras.Width = 100
        '
        'ColCodProveedor
        '
        Me.ColCodProveedor.HeaderText = "Cod. Proveedor"
        Me.ColCodProveedor.Name = "ColCodProveedor"
        Me.ColCodProveedor.Width = 90
        '
        'ColcClaveProdServ
        '
        Me.ColcClaveProdServ.HeaderText = "Clave Prod/Serv"
        Me.ColcClaveProdServ.Name = "ColcClaveProdServ"
        Me.ColcClaveProdServ.Width = 80
        '
        'ColAplicaciones
        '
        Me.ColAplicaciones.HeaderText = "Aplicaciones"
        Me.ColAplicaciones.Name = "ColAplicaciones"
        Me.ColAplicaciones.Width = 75
        '
        'ColNombre
        '
        Me.ColNombre.HeaderText = "Nombre"
        Me.ColNombre.Name = "ColNombre"
        Me.ColNombre.Width = 250
        '
        'UVta
        '
        Me.UVta.HeaderText = "U. Venta"
        Me.UVta.Name = "UVta"
        Me.UVta.Width = 70
        '
        'Colc_ClaveUnidad
        '
        Me.Colc_ClaveUnidad.HeaderText = "Clave Unidad"
        Me.Colc_ClaveUnidad.Name = "Colc_ClaveUnidad"
        Me.Colc_ClaveUnidad.Width = 60
        '
        'ColDivision
        '
        Me.ColDivision.HeaderText = "Division"
        Me.ColDivision.Name = "ColDivision"
        Me.ColDivision.Width = 100
        '
        'ColDepto
        '
        Me.ColDepto.HeaderText = "Depto"
        Me.ColDepto.Name = "ColDepto"
        Me.ColDepto.Width = 100
        '
        'ColFamilia
        '
        Me.ColFamilia.HeaderText = "Familia"
        Me.ColFamilia.Name = "ColFamilia"
        Me.ColFamilia.Width = 120
        '
        'ColMarca
        '
        Me.ColMarca.HeaderText = "Marca"
        Me.ColMarca.Name = "ColMarca"
        Me.ColMarca.Width = 90
        '
        'ColIva
        '
        Me.ColIva.HeaderText = "IVA"
        Me.ColIva.Name = "ColIva"
        Me.ColIva.Width = 50
        '
        'Colestatus
        '
        Me.Colestatus.HeaderText = "Estatus"
        Me.Colestatus.Name = "ColEstatus"
        Me.Colestatus.Width = 70
        '
        'ColFum
        '
        Me.ColFum.HeaderText = "Fum"
        Me.ColFum.Name = "ColFum"
        Me.ColFum.Width = 120
        '
        'ColId_Usuario
        '
        Me.ColId_Usuario.HeaderText = "Usuario"
        Me.ColId_Usuario.Name = "ColId_Usuario"
        Me.ColId_Usuario.Width = 70
        '
        'ColUvta
        '
        Me.ColUvta.HeaderText = "Unidad Venta"
        Me.ColUvta.Name = "ColUvta"
        Me.ColUvta.Width = 80
        '
        'ColCvta
        '
        Me.ColCvta.HeaderText = "Cap. Venta"
        Me.ColCvta.Name = "ColCvta"
        Me.ColCvta.Width = 70
        '
        'Peso_UVta
        '
        Me.Peso_UVta.HeaderText = "Peso U. Venta"
        Me.Peso_UVta.Name = "Peso_UVta"
        Me.Peso_UVta.Width = 70
        '
        'ColUemb
        '
        Me.ColUemb.HeaderText = "U. Operacion"
        Me.ColUemb.Name = "ColUemb"
        Me.ColUemb.Width = 80
        '
        'ColCEmb
        '
        Me.ColCEmb.HeaderText = "Cap. Operacion"
        Me.ColCEmb.Name = "ColCEmb"
        Me.ColCEmb.Width = 70
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TxtArticulo)
        Me.GroupBox1.Controls.Add(Me.chkCodigoAut)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.TxtCodigo)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TxtNombreArticulo)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtCodigoBarra)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtCodigoProveedor)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.CmbDivision)
        Me.GroupBox1.Controls.Add(Me.BtnNuevaDivision)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CmbDepartamento)
        Me.GroupBox1.Controls.Add(Me.BtnNuevoDepartamento)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.CmbFamilia)
        Me.GroupBox1.Controls.Add(Me.BtnNuevaMarca)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.CmbMarca)
        Me.GroupBox1.Controls.Add(Me.btnNvaMarca)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.CmbEstatus)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.CmbIva)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.cmbIvaFron)
        Me.GroupBox1.Controls.Add(Me.chkEsInventariable)
        Me.GroupBox1.Controls.Add(Me.chkEsKIT)
        Me.GroupBox1.Controls.Add(Me.chkEsObjetoImpuesto)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtComentarios)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.txtGenerico1)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtGenerico2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(640, 284)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos del Articulo"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Articulo :"
        '
        'TxtArticulo
        '
        Me.TxtArticulo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtArticulo.Enabled = False
        Me.TxtArticulo.Location = New System.Drawing.Point(100, 20)
        Me.TxtArticulo.Name = "TxtArticulo"
        Me.TxtArticulo.Size = New System.Drawing.Size(100, 20)
        Me.TxtArticulo.TabIndex = 1
        '
        'chkCodigoAut
        '
        Me.chkCodigoAut.Enabled = False
        Me.chkCodigoAut.Location = New System.Drawing.Point(210, 22)
        Me.chkCodigoAut.Name = "chkCodigoAut"
        Me.chkCodigoAut.Size = New System.Drawing.Size(110, 17)
        Me.chkCodigoAut.TabIndex = 2
        Me.chkCodigoAut.Text = "Codigo Manual"
        Me.chkCodigoAut.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(340, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Consecutivo :"
        '
        'TxtCodigo
        '
        Me.TxtCodigo.Enabled = False
        Me.TxtCodigo.Location = New System.Drawing.Point(430, 20)
        Me.TxtCodigo.Name = "TxtCodigo"
        Me.TxtCodigo.Size = New System.Drawing.Size(100, 20)
        Me.TxtCodigo.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Nombre :"
        '
        'TxtNombreArticulo
        '
        Me.TxtNombreArticulo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtNombreArticulo.Enabled = False
        Me.TxtNombreArticulo.Location = New System.Drawing.Point(100, 46)
        Me.TxtNombreArticulo.Name = "TxtNombreArticulo"
        Me.TxtNombreArticulo.Size = New System.Drawing.Size(525, 20)
        Me.TxtNombreArticulo.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Cod. Barras :"
        '
        'txtCodigoBarra
        '
        Me.txtCodigoBarra.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodigoBarra.Enabled = False
        Me.txtCodigoBarra.Location = New System.Drawing.Point(100, 72)
        Me.txtCodigoBarra.Name = "txtCodigoBarra"
        Me.txtCodigoBarra.Size = New System.Drawing.Size(200, 20)
        Me.txtCodigoBarra.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(340, 75)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Cod. Proveedor :"
        '
        'txtCodigoProveedor
        '
        Me.txtCodigoProveedor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodigoProveedor.Enabled = False
        Me.txtCodigoProveedor.Location = New System.Drawing.Point(430, 72)
        Me.txtCodigoProveedor.Name = "txtCodigoProveedor"
        Me.txtCodigoProveedor.Size = New System.Drawing.Size(195, 20)
        Me.txtCodigoProveedor.TabIndex = 10
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(8, 101)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(90, 13)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "Division :"
        '
        'CmbDivision
        '
        Me.CmbDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDivision.Enabled = False
        Me.CmbDivision.Location = New System.Drawing.Point(100, 98)
        Me.CmbDivision.Name = "CmbDivision"
        Me.CmbDivision.Size = New System.Drawing.Size(200, 21)
        Me.CmbDivision.TabIndex = 12
        '
        'BtnNuevaDivision
        '
        Me.BtnNuevaDivision.Enabled = False
        Me.BtnNuevaDivision.Location = New System.Drawing.Point(304, 98)
        Me.BtnNuevaDivision.Name = "BtnNuevaDivision"
        Me.BtnNuevaDivision.Size = New System.Drawing.Size(26, 21)
        Me.BtnNuevaDivision.TabIndex = 13
        Me.BtnNuevaDivision.Text = "+"
        Me.BtnNuevaDivision.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(340, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Departamento :"
        '
        'CmbDepartamento
        '
        Me.CmbDepartamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDepartamento.Enabled = False
        Me.CmbDepartamento.Location = New System.Drawing.Point(430, 98)
        Me.CmbDepartamento.Name = "CmbDepartamento"
        Me.CmbDepartamento.Size = New System.Drawing.Size(165, 21)
        Me.CmbDepartamento.TabIndex = 15
        '
        'BtnNuevoDepartamento
        '
        Me.BtnNuevoDepartamento.Enabled = False
        Me.BtnNuevoDepartamento.Location = New System.Drawing.Point(599, 98)
        Me.BtnNuevoDepartamento.Name = "BtnNuevoDepartamento"
        Me.BtnNuevoDepartamento.Size = New System.Drawing.Size(26, 21)
        Me.BtnNuevoDepartamento.TabIndex = 16
        Me.BtnNuevoDepartamento.Text = "+"
        Me.BtnNuevoDepartamento.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 127)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 13)
        Me.Label23.TabIndex = 17
        Me.Label23.Text = "Familia :"
        '
        'CmbFamilia
        '
        Me.CmbFamilia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFamilia.Enabled = False
        Me.CmbFamilia.Location = New System.Drawing.Point(100, 124)
        Me.CmbFamilia.Name = "CmbFamilia"
        Me.CmbFamilia.Size = New System.Drawing.Size(200, 21)
        Me.CmbFamilia.TabIndex = 18
        '
        'BtnNuevaMarca
        '
        Me.BtnNuevaMarca.Enabled = False
        Me.BtnNuevaMarca.Location = New System.Drawing.Point(304, 124)
        Me.BtnNuevaMarca.Name = "BtnNuevaMarca"
        Me.BtnNuevaMarca.Size = New System.Drawing.Size(26, 21)
        Me.BtnNuevaMarca.TabIndex = 19
        Me.BtnNuevaMarca.Text = "+"
        Me.BtnNuevaMarca.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(340, 127)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(90, 13)
        Me.Label24.TabIndex = 20
        Me.Label24.Text = "Marca :"
        '
        'CmbMarca
        '
        Me.CmbMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMarca.Enabled = False
        Me.CmbMarca.Location = New System.Drawing.Point(430, 124)
        Me.CmbMarca.Name = "CmbMarca"
        Me.CmbMarca.Size = New System.Drawing.Size(165, 21)
        Me.CmbMarca.TabIndex = 21
        '
        'btnNvaMarca
        '
        Me.btnNvaMarca.Location = New System.Drawing.Point(599, 124)
        Me.btnNvaMarca.Name = "btnNvaMarca"
        Me.btnNvaMarca.Size = New System.Drawing.Size(26, 21)
        Me.btnNvaMarca.TabIndex = 22
        Me.btnNvaMarca.Text = "+"
        Me.btnNvaMarca.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(8, 153)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(90, 13)
        Me.Label33.TabIndex = 23
        Me.Label33.Text = "Estatus :"
        '
        'CmbEstatus
        '
        Me.CmbEstatus.Items.AddRange(New Object() {"ACTIVO", "INACTIVO"})
        Me.CmbEstatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEstatus.Enabled = False
        Me.CmbEstatus.Location = New System.Drawing.Point(100, 150)
        Me.CmbEstatus.Name = "CmbEstatus"
        Me.CmbEstatus.Size = New System.Drawing.Size(120, 21)
        Me.CmbEstatus.TabIndex = 24
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(240, 153)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(90, 13)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "IVA % :"
        '
        'CmbIva
        '
        Me.CmbIva.Enabled = False
        Me.CmbIva.Location = New System.Drawing.Point(300, 150)
        Me.CmbIva.Name = "CmbIva"
        Me.CmbIva.Size = New System.Drawing.Size(60, 20)
        Me.CmbIva.TabIndex = 26
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(390, 153)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(90, 13)
        Me.Label27.TabIndex = 27
        Me.Label27.Text = "IVA Frontera % :"
        '
        'cmbIvaFron
        '
        Me.cmbIvaFron.Location = New System.Drawing.Point(490, 150)
        Me.cmbIvaFron.Name = "cmbIvaFron"
        Me.cmbIvaFron.Size = New System.Drawing.Size(60, 20)
        Me.cmbIvaFron.TabIndex = 28
        '
        'chkEsInventariable
        '
        Me.chkEsInventariable.Enabled = False
        Me.chkEsInventariable.Location = New System.Drawing.Point(100, 178)
        Me.chkEsInventariable.Name = "chkEsInventariable"
        Me.chkEsInventariable.Size = New System.Drawing.Size(100, 17)
        Me.chkEsInventariable.TabIndex = 29
        Me.chkEsInventariable.Text = "Inventariable"
        Me.chkEsInventariable.UseVisualStyleBackColor = True
        '
        'chkEsKIT
        '
        Me.chkEsKIT.Enabled = False
        Me.chkEsKIT.Location = New System.Drawing.Point(220, 178)
        Me.chkEsKIT.Name = "chkEsKIT"
        Me.chkEsKIT.Size = New System.Drawing.Size(80, 17)
        Me.chkEsKIT.TabIndex = 30
        Me.chkEsKIT.Text = "Es KIT"
        Me.chkEsKIT.UseVisualStyleBackColor = True
        '
        'chkEsObjetoImpuesto
        '
        Me.chkEsObjetoImpuesto.Location = New System.Drawing.Point(320, 178)
        Me.chkEsObjetoImpuesto.Name = "chkEsObjetoImpuesto"
        Me.chkEsObjetoImpuesto.Size = New System.Drawing.Size(140, 17)
        Me.chkEsObjetoImpuesto.TabIndex = 31
        Me.chkEsObjetoImpuesto.Text = "Objeto de Impuesto"
        Me.chkEsObjetoImpuesto.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 205)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 13)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "Comentarios :"
        '
        'txtComentarios
        '
        Me.txtComentarios.Enabled = False
        Me.txtComentarios.Location = New System.Drawing.Point(100, 202)
        Me.txtComentarios.Multiline = True
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.Size = New System.Drawing.Size(525, 42)
        Me.txtComentarios.TabIndex = 33
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 253)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(90, 13)
        Me.Label28.TabIndex = 34
        Me.Label28.Text = "Generico 1 :"
        '
        'txtGenerico1
        '
        Me.txtGenerico1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGenerico1.Enabled = False
        Me.txtGenerico1.Location = New System.Drawing.Point(100, 250)
        Me.txtGenerico1.Name = "txtGenerico1"
        Me.txtGenerico1.Size = New System.Drawing.Size(200, 20)
        Me.txtGenerico1.TabIndex = 35
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(340, 253)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 13)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Generico 2 :"
        '
        'txtGenerico2
        '
        Me.txtGenerico2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGenerico2.Enabled = False
        Me.txtGenerico2.Location = New System.Drawing.Point(430, 250)
        Me.txtGenerico2.Name = "txtGenerico2"
        Me.txtGenerico2.Size = New System.Drawing.Size(195, 20)
        Me.txtGenerico2.TabIndex = 37
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(660, 10)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 13)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Imagen del Articulo"
        '
        'pictureBox1
        '
        Me.pictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pictureBox1.Location = New System.Drawing.Point(660, 28)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(200, 180)
        Me.pictureBox1.TabIndex = 2
        Me.pictureBox1.TabStop = False
        '
        'btnbuscar
        '
        Me.btnbuscar.Enabled = False
        Me.btnbuscar.Location = New System.Drawing.Point(660, 212)
        Me.btnbuscar.Name = "btnbuscar"
        Me.btnbuscar.Size = New System.Drawing.Size(85, 25)
        Me.btnbuscar.TabIndex = 3
        Me.btnbuscar.Text = "Ima&gen..."
        Me.btnbuscar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.CmbUnidadVta)
        Me.GroupBox2.Controls.Add(Me.lblcUnidadMedida)
        Me.GroupBox2.Controls.Add(Me.txtCapacidadVta)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.txtPesoUVta)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.CmbUnidadCompra)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.txtCapacidadCompra)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.CmbUnidadBase)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtCapacidadBase)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 296)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(640, 112)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Unidades"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(110, 16)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(60, 13)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Unidad"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(300, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(60, 13)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "Capacidad"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(420, 16)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(60, 13)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "Peso"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Venta :"
        '
        'CmbUnidadVta
        '
        Me.CmbUnidadVta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUnidadVta.Enabled = False
        Me.CmbUnidadVta.Location = New System.Drawing.Point(110, 32)
        Me.CmbUnidadVta.Name = "CmbUnidadVta"
        Me.CmbUnidadVta.Size = New System.Drawing.Size(150, 21)
        Me.CmbUnidadVta.TabIndex = 4
        '
        'lblcUnidadMedida
        '
        Me.lblcUnidadMedida.AutoSize = True
        Me.lblcUnidadMedida.Location = New System.Drawing.Point(270, 35)
        Me.lblcUnidadMedida.Name = "lblcUnidadMedida"
        Me.lblcUnidadMedida.Size = New System.Drawing.Size(90, 13)
        Me.lblcUnidadMedida.TabIndex = 5
        Me.lblcUnidadMedida.Text = "x"
        '
        'txtCapacidadVta
        '
        Me.txtCapacidadVta.Enabled = False
        Me.txtCapacidadVta.Location = New System.Drawing.Point(300, 32)
        Me.txtCapacidadVta.Name = "txtCapacidadVta"
        Me.txtCapacidadVta.Size = New System.Drawing.Size(80, 20)
        Me.txtCapacidadVta.TabIndex = 6
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(390, 35)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(25, 13)
        Me.Label31.TabIndex = 7
        Me.Label31.Text = "kg"
        '
        'txtPesoUVta
        '
        Me.txtPesoUVta.Enabled = False
        Me.txtPesoUVta.Location = New System.Drawing.Point(420, 32)
        Me.txtPesoUVta.Name = "txtPesoUVta"
        Me.txtPesoUVta.Size = New System.Drawing.Size(80, 20)
        Me.txtPesoUVta.TabIndex = 8
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(8, 61)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(90, 13)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "Compra :"
        '
        'CmbUnidadCompra
        '
        Me.CmbUnidadCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUnidadCompra.Enabled = False
        Me.CmbUnidadCompra.Location = New System.Drawing.Point(110, 58)
        Me.CmbUnidadCompra.Name = "CmbUnidadCompra"
        Me.CmbUnidadCompra.Size = New System.Drawing.Size(150, 21)
        Me.CmbUnidadCompra.TabIndex = 10
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(270, 61)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 13)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "x"
        '
        'txtCapacidadCompra
        '
        Me.txtCapacidadCompra.Location = New System.Drawing.Point(300, 58)
        Me.txtCapacidadCompra.Name = "txtCapacidadCompra"
        Me.txtCapacidadCompra.Size = New System.Drawing.Size(80, 20)
        Me.txtCapacidadCompra.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Base :"
        '
        'CmbUnidadBase
        '
        Me.CmbUnidadBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUnidadBase.Enabled = False
        Me.CmbUnidadBase.Location = New System.Drawing.Point(110, 84)
        Me.CmbUnidadBase.Name = "CmbUnidadBase"
        Me.CmbUnidadBase.Size = New System.Drawing.Size(150, 21)
        Me.CmbUnidadBase.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(270, 87)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "x"
        '
        'txtCapacidadBase
        '
        Me.txtCapacidadBase.Enabled = False
        Me.txtCapacidadBase.Location = New System.Drawing.Point(300, 84)
        Me.txtCapacidadBase.Name = "txtCapacidadBase"
        Me.txtCapacidadBase.Size = New System.Drawing.Size(80, 20)
        Me.txtCapacidadBase.TabIndex = 16
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblCantidadCompra)
        Me.GroupBox3.Controls.Add(Me.txtUnidadCompra1)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.txtCapacidadVenta1)
        Me.GroupBox3.Controls.Add(Me.txtUnidadVenta2)
        Me.GroupBox3.Location = New System.Drawing.Point(660, 296)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(300, 52)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Equivalencia de Compra"
        '
        'lblCantidadCompra
        '
        Me.lblCantidadCompra.AutoSize = True
        Me.lblCantidadCompra.Location = New System.Drawing.Point(8, 23)
        Me.lblCantidadCompra.Name = "lblCantidadCompra"
        Me.lblCantidadCompra.Size = New System.Drawing.Size(14, 13)
        Me.lblCantidadCompra.TabIndex = 0
        Me.lblCantidadCompra.Text = "1"
        '
        'txtUnidadCompra1
        '
        Me.txtUnidadCompra1.Location = New System.Drawing.Point(24, 20)
        Me.txtUnidadCompra1.Name = "txtUnidadCompra1"
        Me.txtUnidadCompra1.ReadOnly = True
        Me.txtUnidadCompra1.Size = New System.Drawing.Size(90, 20)
        Me.txtUnidadCompra1.TabIndex = 1
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(118, 23)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(14, 13)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "="
        '
        'txtCapacidadVenta1
        '
        Me.txtCapacidadVenta1.Location = New System.Drawing.Point(134, 20)
        Me.txtCapacidadVenta1.Name = "txtCapacidadVenta1"
        Me.txtCapacidadVenta1.ReadOnly = True
        Me.txtCapacidadVenta1.Size = New System.Drawing.Size(60, 20)
        Me.txtCapacidadVenta1.TabIndex = 3
        '
        'txtUnidadVenta2
        '
        Me.txtUnidadVenta2.Location = New System.Drawing.Point(198, 20)
        Me.txtUnidadVenta2.Name = "txtUnidadVenta2"
        Me.txtUnidadVenta2.ReadOnly = True
        Me.txtUnidadVenta2.Size = New System.Drawing.Size(100, 20)
        Me.txtUnidadVenta2.TabIndex = 4
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.txtUnidadVenta1)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.txtCapacidadOperacion1)
        Me.GroupBox4.Controls.Add(Me.txtUnidadOperacion1)
        Me.GroupBox4.Location = New System.Drawing.Point(660, 352)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(300, 52)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Equivalencia de Venta"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(8, 23)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(14, 13)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "1"
        '
        'txtUnidadVenta1
        '
        Me.txtUnidadVenta1.Location = New System.Drawing.Point(24, 20)
        Me.txtUnidadVenta1.Name = "txtUnidadVenta1"
        Me.txtUnidadVenta1.ReadOnly = True
        Me.txtUnidadVenta1.Size = New System.Drawing.Size(90, 20)
        Me.txtUnidadVenta1.TabIndex = 1
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(118, 23)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(14, 13)
        Me.Label35.TabIndex = 2
        Me.Label35.Text = "="
        '
        'txtCapacidadOperacion1
        '
        Me.txtCapacidadOperacion1.Location = New System.Drawing.Point(134, 20)
        Me.txtCapacidadOperacion1.Name = "txtCapacidadOperacion1"
        Me.txtCapacidadOperacion1.ReadOnly = True
        Me.txtCapacidadOperacion1.Size = New System.Drawing.Size(60, 20)
        Me.txtCapacidadOperacion1.TabIndex = 3
        '
        'txtUnidadOperacion1
        '
        Me.txtUnidadOperacion1.Location = New System.Drawing.Point(198, 20)
        Me.txtUnidadOperacion1.Name = "txtUnidadOperacion1"
        Me.txtUnidadOperacion1.ReadOnly = True
        Me.txtUnidadOperacion1.Size = New System.Drawing.Size(100, 20)
        Me.txtUnidadOperacion1.TabIndex = 4
        '
        'frmArticulos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(980, 600)
        Me.Controls.Add(Me.SsTab)
        Me.Controls.Add(Me.FrameOpciones)
        Me.Name = "frmArticulos"
        Me.Text = "Catalogo de Articulos"
        Me.FrameOpciones.ResumeLayout(False)
        Me.FrameOpciones.PerformLayout()
        Me.SsTab.ResumeLayout(False)
        Me.Catalogo.ResumeLayout(False)
        Me.Catalogo.PerformLayout()
        Me.Generales.ResumeLayout(False)
        Me.Generales.PerformLayout()
        Me.FrameConsultas.ResumeLayout(False)
        Me.FrameConsultas.PerformLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.CmbIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIvaFron, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
