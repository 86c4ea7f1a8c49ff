Partial Class frmArticulosSinInv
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
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.SsTab = New System.Windows.Forms.TabControl()
        Me.Catalogo = New System.Windows.Forms.TabPage()
        Me.Generales = New System.Windows.Forms.TabPage()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCodigoSDK = New System.Windows.Forms.TextBox()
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
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtIdMaqConsulta = New System.Windows.Forms.TextBox()
        Me.btnBuscaMaqConsulta = New System.Windows.Forms.Button()
        Me.txtTipoMaqConsulta = New System.Windows.Forms.TextBox()
        Me.txtMarcaMaqConsulta = New System.Windows.Forms.TextBox()
        Me.txtModeloMaqConsulta = New System.Windows.Forms.TextBox()
        Me.txtSerieMaqConsulta = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmdRefrescar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.ColArticulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCodigoInterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCodigoBarras = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDependencia = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDivision = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFamilia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMarca = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colestatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtArticulo = New System.Windows.Forms.TextBox()
        Me.chkCodigoAut = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtNombreArticulo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCodigoBarra = New System.Windows.Forms.TextBox()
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
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CmbUnidadUso = New System.Windows.Forms.ComboBox()
        Me.lblcUnidadMedida = New System.Windows.Forms.Label()
        Me.txtCapacidad = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtComentarios = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnbuscar = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtId_Maquinaria_R = New System.Windows.Forms.TextBox()
        Me.BtnBuscaMaquinaria = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtTipoMaquinaria_R = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtMarca_R = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtModelo_R = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtSerie_R = New System.Windows.Forms.TextBox()
        Me.Dialogo = New System.Windows.Forms.OpenFileDialog()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.FrameOpciones.SuspendLayout()
        Me.SsTab.SuspendLayout()
        Me.Catalogo.SuspendLayout()
        Me.Generales.SuspendLayout()
        Me.FrameConsultas.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(694, 12)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(82, 40)
        Me.CmdSalir.TabIndex = 8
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
        Me.Generales.Controls.Add(Me.GroupBox2)
        Me.Generales.Controls.Add(Me.Label9)
        Me.Generales.Controls.Add(Me.pictureBox1)
        Me.Generales.Controls.Add(Me.btnbuscar)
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
        Me.FrameConsultas.Controls.Add(Me.Label12)
        Me.FrameConsultas.Controls.Add(Me.txtIdMaqConsulta)
        Me.FrameConsultas.Controls.Add(Me.btnBuscaMaqConsulta)
        Me.FrameConsultas.Controls.Add(Me.txtTipoMaqConsulta)
        Me.FrameConsultas.Controls.Add(Me.txtMarcaMaqConsulta)
        Me.FrameConsultas.Controls.Add(Me.txtModeloMaqConsulta)
        Me.FrameConsultas.Controls.Add(Me.txtSerieMaqConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label10)
        Me.FrameConsultas.Controls.Add(Me.CmdRefrescar)
        Me.FrameConsultas.Controls.Add(Me.Label1)
        Me.FrameConsultas.Controls.Add(Me.Barra)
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
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(490, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Division :"
        '
        'CboDivisionConsulta
        '
        Me.CboDivisionConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDivisionConsulta.Location = New System.Drawing.Point(580, 16)
        Me.CboDivisionConsulta.Name = "CboDivisionConsulta"
        Me.CboDivisionConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboDivisionConsulta.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(720, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Departamento :"
        '
        'CboDeptoConsulta
        '
        Me.CboDeptoConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDeptoConsulta.Location = New System.Drawing.Point(805, 16)
        Me.CboDeptoConsulta.Name = "CboDeptoConsulta"
        Me.CboDeptoConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboDeptoConsulta.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Familia :"
        '
        'CboFamiliaConsulta
        '
        Me.CboFamiliaConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFamiliaConsulta.Location = New System.Drawing.Point(100, 42)
        Me.CboFamiliaConsulta.Name = "CboFamiliaConsulta"
        Me.CboFamiliaConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboFamiliaConsulta.TabIndex = 9
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(250, 45)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 13)
        Me.Label26.TabIndex = 10
        Me.Label26.Text = "Marca :"
        '
        'CboMarcasConsulta
        '
        Me.CboMarcasConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMarcasConsulta.Location = New System.Drawing.Point(340, 42)
        Me.CboMarcasConsulta.Name = "CboMarcasConsulta"
        Me.CboMarcasConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboMarcasConsulta.TabIndex = 11
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(490, 45)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 13)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "Estatus :"
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "ACTIVO", "INACTIVO", "ELIMINADO"})
        Me.CboEstatusConsulta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(580, 42)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(140, 21)
        Me.CboEstatusConsulta.TabIndex = 13
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(720, 45)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 13)
        Me.Label20.TabIndex = 14
        Me.Label20.Text = "Ordenar por :"
        '
        'CboOrden
        '
        Me.CboOrden.Items.AddRange(New Object() {"Codigo", "Articulo", "Nombre", "Division", "Depto", "Familia", "Marca"})
        Me.CboOrden.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOrden.Location = New System.Drawing.Point(805, 42)
        Me.CboOrden.Name = "CboOrden"
        Me.CboOrden.Size = New System.Drawing.Size(140, 21)
        Me.CboOrden.TabIndex = 15
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Maquinaria :"
        '
        'txtIdMaqConsulta
        '
        Me.txtIdMaqConsulta.Location = New System.Drawing.Point(100, 68)
        Me.txtIdMaqConsulta.Name = "txtIdMaqConsulta"
        Me.txtIdMaqConsulta.ReadOnly = True
        Me.txtIdMaqConsulta.Size = New System.Drawing.Size(60, 20)
        Me.txtIdMaqConsulta.TabIndex = 17
        '
        'btnBuscaMaqConsulta
        '
        Me.btnBuscaMaqConsulta.Location = New System.Drawing.Point(164, 67)
        Me.btnBuscaMaqConsulta.Name = "btnBuscaMaqConsulta"
        Me.btnBuscaMaqConsulta.Size = New System.Drawing.Size(26, 22)
        Me.btnBuscaMaqConsulta.TabIndex = 18
        Me.btnBuscaMaqConsulta.Text = "..."
        Me.btnBuscaMaqConsulta.UseVisualStyleBackColor = True
        '
        'txtTipoMaqConsulta
        '
        Me.txtTipoMaqConsulta.Location = New System.Drawing.Point(200, 68)
        Me.txtTipoMaqConsulta.Name = "txtTipoMaqConsulta"
        Me.txtTipoMaqConsulta.ReadOnly = True
        Me.txtTipoMaqConsulta.Size = New System.Drawing.Size(120, 20)
        Me.txtTipoMaqConsulta.TabIndex = 19
        '
        'txtMarcaMaqConsulta
        '
        Me.txtMarcaMaqConsulta.Location = New System.Drawing.Point(324, 68)
        Me.txtMarcaMaqConsulta.Name = "txtMarcaMaqConsulta"
        Me.txtMarcaMaqConsulta.ReadOnly = True
        Me.txtMarcaMaqConsulta.Size = New System.Drawing.Size(120, 20)
        Me.txtMarcaMaqConsulta.TabIndex = 20
        '
        'txtModeloMaqConsulta
        '
        Me.txtModeloMaqConsulta.Location = New System.Drawing.Point(448, 68)
        Me.txtModeloMaqConsulta.Name = "txtModeloMaqConsulta"
        Me.txtModeloMaqConsulta.ReadOnly = True
        Me.txtModeloMaqConsulta.Size = New System.Drawing.Size(120, 20)
        Me.txtModeloMaqConsulta.TabIndex = 21
        '
        'txtSerieMaqConsulta
        '
        Me.txtSerieMaqConsulta.Location = New System.Drawing.Point(572, 68)
        Me.txtSerieMaqConsulta.Name = "txtSerieMaqConsulta"
        Me.txtSerieMaqConsulta.ReadOnly = True
        Me.txtSerieMaqConsulta.Size = New System.Drawing.Size(120, 20)
        Me.txtSerieMaqConsulta.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(700, 71)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(200, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "(Tipo / Marca / Modelo / Serie)"
        '
        'CmdRefrescar
        '
        Me.CmdRefrescar.Location = New System.Drawing.Point(100, 92)
        Me.CmdRefrescar.Name = "CmdRefrescar"
        Me.CmdRefrescar.Size = New System.Drawing.Size(85, 25)
        Me.CmdRefrescar.TabIndex = 24
        Me.CmdRefrescar.Text = "&Refrescar"
        Me.CmdRefrescar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(250, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Avance :"
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(340, 95)
        Me.Barra.Name = "Barra"
        Me.Barra.Size = New System.Drawing.Size(380, 18)
        Me.Barra.TabIndex = 26
        '
        'Grid
        '
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColArticulo, Me.ColCodigoInterno, Me.ColCodigoBarras, Me.ColDependencia, Me.ColNombre, Me.UOperacion, Me.ColDivision, Me.ColDepto, Me.ColFamilia, Me.ColMarca, Me.Colestatus, Me.ColFum, Me.ColId_Usuario})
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
        Me.ColArticulo.Width = 80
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
        'ColDependencia
        '
        Me.ColDependencia.HeaderText = "Dependencia"
        Me.ColDependencia.Name = "ColDependencia"
        Me.ColDependencia.Width = 75
        '
        'ColNombre
        '
        Me.ColNombre.HeaderText = "Nombre"
        Me.ColNombre.Name = "ColNombre"
        Me.ColNombre.Width = 250
        '
        'UOperacion
        '
        Me.UOperacion.HeaderText = "U. Operacion"
        Me.UOperacion.Name = "UOperacion"
        Me.UOperacion.Width = 80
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TxtArticulo)
        Me.GroupBox2.Controls.Add(Me.chkCodigoAut)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.TxtCodigo)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TxtNombreArticulo)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtCodigoBarra)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.CmbDivision)
        Me.GroupBox2.Controls.Add(Me.BtnNuevaDivision)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.CmbDepartamento)
        Me.GroupBox2.Controls.Add(Me.BtnNuevoDepartamento)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.CmbFamilia)
        Me.GroupBox2.Controls.Add(Me.BtnNuevaMarca)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.CmbMarca)
        Me.GroupBox2.Controls.Add(Me.btnNvaMarca)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.CmbEstatus)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.CmbUnidadUso)
        Me.GroupBox2.Controls.Add(Me.lblcUnidadMedida)
        Me.GroupBox2.Controls.Add(Me.txtCapacidad)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txtComentarios)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(640, 262)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos del Articulo"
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
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(8, 101)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(90, 13)
        Me.Label30.TabIndex = 9
        Me.Label30.Text = "Division :"
        '
        'CmbDivision
        '
        Me.CmbDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDivision.Enabled = False
        Me.CmbDivision.Location = New System.Drawing.Point(100, 98)
        Me.CmbDivision.Name = "CmbDivision"
        Me.CmbDivision.Size = New System.Drawing.Size(200, 21)
        Me.CmbDivision.TabIndex = 10
        '
        'BtnNuevaDivision
        '
        Me.BtnNuevaDivision.Enabled = False
        Me.BtnNuevaDivision.Location = New System.Drawing.Point(304, 98)
        Me.BtnNuevaDivision.Name = "BtnNuevaDivision"
        Me.BtnNuevaDivision.Size = New System.Drawing.Size(26, 21)
        Me.BtnNuevaDivision.TabIndex = 11
        Me.BtnNuevaDivision.Text = "+"
        Me.BtnNuevaDivision.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(340, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Departamento :"
        '
        'CmbDepartamento
        '
        Me.CmbDepartamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDepartamento.Enabled = False
        Me.CmbDepartamento.Location = New System.Drawing.Point(430, 98)
        Me.CmbDepartamento.Name = "CmbDepartamento"
        Me.CmbDepartamento.Size = New System.Drawing.Size(165, 21)
        Me.CmbDepartamento.TabIndex = 13
        '
        'BtnNuevoDepartamento
        '
        Me.BtnNuevoDepartamento.Enabled = False
        Me.BtnNuevoDepartamento.Location = New System.Drawing.Point(599, 98)
        Me.BtnNuevoDepartamento.Name = "BtnNuevoDepartamento"
        Me.BtnNuevoDepartamento.Size = New System.Drawing.Size(26, 21)
        Me.BtnNuevoDepartamento.TabIndex = 14
        Me.BtnNuevoDepartamento.Text = "+"
        Me.BtnNuevoDepartamento.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 127)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 13)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Familia :"
        '
        'CmbFamilia
        '
        Me.CmbFamilia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFamilia.Enabled = False
        Me.CmbFamilia.Location = New System.Drawing.Point(100, 124)
        Me.CmbFamilia.Name = "CmbFamilia"
        Me.CmbFamilia.Size = New System.Drawing.Size(200, 21)
        Me.CmbFamilia.TabIndex = 16
        '
        'BtnNuevaMarca
        '
        Me.BtnNuevaMarca.Enabled = False
        Me.BtnNuevaMarca.Location = New System.Drawing.Point(304, 124)
        Me.BtnNuevaMarca.Name = "BtnNuevaMarca"
        Me.BtnNuevaMarca.Size = New System.Drawing.Size(26, 21)
        Me.BtnNuevaMarca.TabIndex = 17
        Me.BtnNuevaMarca.Text = "+"
        Me.BtnNuevaMarca.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(340, 127)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(90, 13)
        Me.Label24.TabIndex = 18
        Me.Label24.Text = "Marca :"
        '
        'CmbMarca
        '
        Me.CmbMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMarca.Enabled = False
        Me.CmbMarca.Location = New System.Drawing.Point(430, 124)
        Me.CmbMarca.Name = "CmbMarca"
        Me.CmbMarca.Size = New System.Drawing.Size(165, 21)
        Me.CmbMarca.TabIndex = 19
        '
        'btnNvaMarca
        '
        Me.btnNvaMarca.Location = New System.Drawing.Point(599, 124)
        Me.btnNvaMarca.Name = "btnNvaMarca"
        Me.btnNvaMarca.Size = New System.Drawing.Size(26, 21)
        Me.btnNvaMarca.TabIndex = 20
        Me.btnNvaMarca.Text = "+"
        Me.btnNvaMarca.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(8, 153)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(90, 13)
        Me.Label33.TabIndex = 21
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
        Me.CmbEstatus.TabIndex = 22
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(240, 153)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 13)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "Unidad de Uso :"
        '
        'CmbUnidadUso
        '
        Me.CmbUnidadUso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUnidadUso.Enabled = False
        Me.CmbUnidadUso.Location = New System.Drawing.Point(330, 150)
        Me.CmbUnidadUso.Name = "CmbUnidadUso"
        Me.CmbUnidadUso.Size = New System.Drawing.Size(140, 21)
        Me.CmbUnidadUso.TabIndex = 24
        '
        'lblcUnidadMedida
        '
        Me.lblcUnidadMedida.AutoSize = True
        Me.lblcUnidadMedida.Location = New System.Drawing.Point(480, 153)
        Me.lblcUnidadMedida.Name = "lblcUnidadMedida"
        Me.lblcUnidadMedida.Size = New System.Drawing.Size(90, 13)
        Me.lblcUnidadMedida.TabIndex = 25
        Me.lblcUnidadMedida.Text = "Capacidad :"
        '
        'txtCapacidad
        '
        Me.txtCapacidad.Enabled = False
        Me.txtCapacidad.Location = New System.Drawing.Point(555, 150)
        Me.txtCapacidad.Name = "txtCapacidad"
        Me.txtCapacidad.Size = New System.Drawing.Size(70, 20)
        Me.txtCapacidad.TabIndex = 26
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 179)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Comentarios :"
        '
        'txtComentarios
        '
        Me.txtComentarios.Enabled = False
        Me.txtComentarios.Location = New System.Drawing.Point(100, 176)
        Me.txtComentarios.Multiline = True
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.Size = New System.Drawing.Size(525, 60)
        Me.txtComentarios.TabIndex = 28
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(660, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Imagen del Articulo"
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
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.TxtId_Maquinaria_R)
        Me.GroupBox4.Controls.Add(Me.BtnBuscaMaquinaria)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.TxtTipoMaquinaria_R)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.TxtMarca_R)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.TxtModelo_R)
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.Controls.Add(Me.TxtSerie_R)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 274)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(640, 100)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Maquinaria"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Id :"
        '
        'TxtId_Maquinaria_R
        '
        Me.TxtId_Maquinaria_R.Location = New System.Drawing.Point(100, 20)
        Me.TxtId_Maquinaria_R.Name = "TxtId_Maquinaria_R"
        Me.TxtId_Maquinaria_R.ReadOnly = True
        Me.TxtId_Maquinaria_R.Size = New System.Drawing.Size(80, 20)
        Me.TxtId_Maquinaria_R.TabIndex = 1
        '
        'BtnBuscaMaquinaria
        '
        Me.BtnBuscaMaquinaria.Enabled = False
        Me.BtnBuscaMaquinaria.Location = New System.Drawing.Point(184, 19)
        Me.BtnBuscaMaquinaria.Name = "BtnBuscaMaquinaria"
        Me.BtnBuscaMaquinaria.Size = New System.Drawing.Size(26, 22)
        Me.BtnBuscaMaquinaria.TabIndex = 2
        Me.BtnBuscaMaquinaria.Text = "..."
        Me.BtnBuscaMaquinaria.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(340, 23)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(90, 13)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "Tipo :"
        '
        'TxtTipoMaquinaria_R
        '
        Me.TxtTipoMaquinaria_R.Location = New System.Drawing.Point(430, 20)
        Me.TxtTipoMaquinaria_R.Name = "TxtTipoMaquinaria_R"
        Me.TxtTipoMaquinaria_R.ReadOnly = True
        Me.TxtTipoMaquinaria_R.Size = New System.Drawing.Size(195, 20)
        Me.TxtTipoMaquinaria_R.TabIndex = 4
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 49)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(90, 13)
        Me.Label28.TabIndex = 5
        Me.Label28.Text = "Marca :"
        '
        'TxtMarca_R
        '
        Me.TxtMarca_R.Location = New System.Drawing.Point(100, 46)
        Me.TxtMarca_R.Name = "TxtMarca_R"
        Me.TxtMarca_R.ReadOnly = True
        Me.TxtMarca_R.Size = New System.Drawing.Size(200, 20)
        Me.TxtMarca_R.TabIndex = 6
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(340, 49)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(90, 13)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "Modelo :"
        '
        'TxtModelo_R
        '
        Me.TxtModelo_R.Location = New System.Drawing.Point(430, 46)
        Me.TxtModelo_R.Name = "TxtModelo_R"
        Me.TxtModelo_R.ReadOnly = True
        Me.TxtModelo_R.Size = New System.Drawing.Size(195, 20)
        Me.TxtModelo_R.TabIndex = 8
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(8, 75)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(90, 13)
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "Serie :"
        '
        'TxtSerie_R
        '
        Me.TxtSerie_R.Location = New System.Drawing.Point(100, 72)
        Me.TxtSerie_R.Name = "TxtSerie_R"
        Me.TxtSerie_R.ReadOnly = True
        Me.TxtSerie_R.Size = New System.Drawing.Size(200, 20)
        Me.TxtSerie_R.TabIndex = 10
        '
        'frmArticulosSinInv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(980, 600)
        Me.Controls.Add(Me.SsTab)
        Me.Controls.Add(Me.FrameOpciones)
        Me.Name = "frmArticulosSinInv"
        Me.Text = "Catalogo de Articulos sin Inventario"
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
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
