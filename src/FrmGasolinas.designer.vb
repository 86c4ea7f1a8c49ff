Partial Class FrmGasolinas
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGasolinas))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnl_btn_acciones = New System.Windows.Forms.Panel()
        Me.btn_AsignarCarga = New System.Windows.Forms.Button()
        Me.btnCambiaKilometraje = New System.Windows.Forms.Button()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdConsultar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.tab_general = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgv_terrenos = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cmb_FiltroCarga = New System.Windows.Forms.ComboBox()
        Me.btn_Exportar = New System.Windows.Forms.Button()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.dtpFin = New System.Windows.Forms.DateTimePicker()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.dtpInicio = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_NomVehiculoIni = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lbl_nombre = New System.Windows.Forms.Label()
        Me.txt_T1_nombre = New System.Windows.Forms.TextBox()
        Me.lbl_line1 = New System.Windows.Forms.Label()
        Me.cmb_Estatus = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_SucursalIni = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_provedoresIni = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.pnl_T2_Base = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.DGV_Detalle = New System.Windows.Forms.DataGridView()
        Me.Eliminar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.renglon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.articulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.concepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Subtotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.impuestos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.retenciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ret = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRutaFile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColVerFile = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.FolioTicket = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.tab_Conciliar = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dtp_fecha_o = New System.Windows.Forms.DateTimePicker()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbl2_Reales = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.lbl2_Total = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lbl2_Retenciones = New System.Windows.Forms.TextBox()
        Me.lbl2_Rengolnes = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lbl2_subtotal = New System.Windows.Forms.TextBox()
        Me.lbl2_Impuestos = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.btn_sel_o = New System.Windows.Forms.Button()
        Me.txt_oxxoT = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txt_total_o = New System.Windows.Forms.TextBox()
        Me.txt_folio_o = New System.Windows.Forms.TextBox()
        Me.txt_litros_o = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbl1_Reales = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.lbl1_total = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.lbl1_Retenciones = New System.Windows.Forms.TextBox()
        Me.lbl1_Renglones = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.lbl1_subtotal = New System.Windows.Forms.TextBox()
        Me.lbl1_impuestos = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.btn_sel_s = New System.Windows.Forms.Button()
        Me.txt_sivaleT = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.PnlLatIzquierdo = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btn_sel_odometro = New System.Windows.Forms.Button()
        Me.btn_ver_odometro = New System.Windows.Forms.Button()
        Me.txt_odo = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.pnl_middleLeft = New System.Windows.Forms.Panel()
        Me.cmb_sucursalnew = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Chk_prestamo = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Litros = New System.Windows.Forms.TextBox()
        Me.btn_Prestamo = New System.Windows.Forms.Button()
        Me.txt_Concepto = New System.Windows.Forms.TextBox()
        Me.Nom_EmpleadoPrestamo = New System.Windows.Forms.TextBox()
        Me.txt_nuevoOdometro = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_provedor = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dtp_fechaSol = New System.Windows.Forms.DateTimePicker()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pnl_superior = New System.Windows.Forms.Panel()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_placas = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Vehiculo = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Odometro = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Responsable = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnl_btn_acciones.SuspendLayout()
        Me.tab_general.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.dgv_terrenos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.pnl_T2_Base.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.DGV_Detalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.tab_Conciliar.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PnlLatIzquierdo.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnl_middleLeft.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnl_superior.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnl_btn_acciones, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tab_general, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1310, 748)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'pnl_btn_acciones
        '
        Me.pnl_btn_acciones.AutoScroll = True
        Me.pnl_btn_acciones.AutoScrollMinSize = New System.Drawing.Size(885, 0)
        Me.pnl_btn_acciones.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnl_btn_acciones.Controls.Add(Me.btn_AsignarCarga)
        Me.pnl_btn_acciones.Controls.Add(Me.btnCambiaKilometraje)
        Me.pnl_btn_acciones.Controls.Add(Me.CmdSalir)
        Me.pnl_btn_acciones.Controls.Add(Me.CmdCancela)
        Me.pnl_btn_acciones.Controls.Add(Me.CmdAceptar)
        Me.pnl_btn_acciones.Controls.Add(Me.cmdEliminar)
        Me.pnl_btn_acciones.Controls.Add(Me.cmdConsultar)
        Me.pnl_btn_acciones.Controls.Add(Me.cmdModificar)
        Me.pnl_btn_acciones.Controls.Add(Me.cmdNuevo)
        Me.pnl_btn_acciones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_btn_acciones.Location = New System.Drawing.Point(3, 681)
        Me.pnl_btn_acciones.Name = "pnl_btn_acciones"
        Me.pnl_btn_acciones.Size = New System.Drawing.Size(1304, 64)
        Me.pnl_btn_acciones.TabIndex = 4
        '
        'btn_AsignarCarga
        '
        Me.btn_AsignarCarga.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btn_AsignarCarga.BackColor = System.Drawing.Color.White
        Me.btn_AsignarCarga.Enabled = False
        Me.btn_AsignarCarga.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btn_AsignarCarga.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn_AsignarCarga.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_AsignarCarga.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_AsignarCarga.ForeColor = System.Drawing.Color.Black
        Me.btn_AsignarCarga.Image = CType(resources.GetObject("btn_AsignarCarga.Image"), System.Drawing.Image)
        Me.btn_AsignarCarga.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AsignarCarga.Location = New System.Drawing.Point(693, 12)
        Me.btn_AsignarCarga.Name = "btn_AsignarCarga"
        Me.btn_AsignarCarga.Size = New System.Drawing.Size(146, 45)
        Me.btn_AsignarCarga.TabIndex = 563
        Me.btn_AsignarCarga.Text = "Asignar Carga"
        Me.btn_AsignarCarga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btn_AsignarCarga.UseVisualStyleBackColor = False
        '
        'btnCambiaKilometraje
        '
        Me.btnCambiaKilometraje.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btnCambiaKilometraje.BackColor = System.Drawing.Color.White
        Me.btnCambiaKilometraje.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCambiaKilometraje.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCambiaKilometraje.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCambiaKilometraje.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCambiaKilometraje.ForeColor = System.Drawing.Color.Black
        Me.btnCambiaKilometraje.Image = CType(resources.GetObject("btnCambiaKilometraje.Image"), System.Drawing.Image)
        Me.btnCambiaKilometraje.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCambiaKilometraje.Location = New System.Drawing.Point(502, 12)
        Me.btnCambiaKilometraje.Name = "btnCambiaKilometraje"
        Me.btnCambiaKilometraje.Size = New System.Drawing.Size(146, 45)
        Me.btnCambiaKilometraje.TabIndex = 562
        Me.btnCambiaKilometraje.Text = "Cambiar Kilometraje"
        Me.btnCambiaKilometraje.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCambiaKilometraje.UseVisualStyleBackColor = False
        '
        'CmdSalir
        '
        Me.CmdSalir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSalir.BackColor = System.Drawing.Color.White
        Me.CmdSalir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSalir.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdSalir.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSalir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSalir.ForeColor = System.Drawing.Color.Black
        Me.CmdSalir.Image = CType(resources.GetObject("CmdSalir.Image"), System.Drawing.Image)
        Me.CmdSalir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdSalir.Location = New System.Drawing.Point(1209, 12)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(85, 45)
        Me.CmdSalir.TabIndex = 559
        Me.CmdSalir.Text = "Salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'CmdCancela
        '
        Me.CmdCancela.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancela.BackColor = System.Drawing.Color.White
        Me.CmdCancela.Enabled = False
        Me.CmdCancela.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdCancela.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdCancela.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancela.ForeColor = System.Drawing.Color.Black
        Me.CmdCancela.Image = CType(resources.GetObject("CmdCancela.Image"), System.Drawing.Image)
        Me.CmdCancela.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdCancela.Location = New System.Drawing.Point(1061, 12)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(85, 45)
        Me.CmdCancela.TabIndex = 561
        Me.CmdCancela.Text = "Cancelar"
        Me.CmdCancela.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdCancela.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdCancela.UseVisualStyleBackColor = False
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAceptar.BackColor = System.Drawing.Color.White
        Me.CmdAceptar.Enabled = False
        Me.CmdAceptar.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdAceptar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAceptar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAceptar.ForeColor = System.Drawing.Color.Black
        Me.CmdAceptar.Image = CType(resources.GetObject("CmdAceptar.Image"), System.Drawing.Image)
        Me.CmdAceptar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdAceptar.Location = New System.Drawing.Point(970, 12)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(85, 45)
        Me.CmdAceptar.TabIndex = 560
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdAceptar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdAceptar.UseVisualStyleBackColor = False
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.White
        Me.cmdEliminar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdEliminar.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdEliminar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEliminar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEliminar.ForeColor = System.Drawing.Color.Black
        Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
        Me.cmdEliminar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdEliminar.Location = New System.Drawing.Point(283, 12)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(85, 45)
        Me.cmdEliminar.TabIndex = 558
        Me.cmdEliminar.Text = "&Cancelar"
        Me.cmdEliminar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdEliminar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdConsultar.BackColor = System.Drawing.Color.White
        Me.cmdConsultar.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdConsultar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdConsultar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConsultar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConsultar.ForeColor = System.Drawing.Color.Black
        Me.cmdConsultar.Image = CType(resources.GetObject("cmdConsultar.Image"), System.Drawing.Image)
        Me.cmdConsultar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdConsultar.Location = New System.Drawing.Point(192, 12)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Size = New System.Drawing.Size(85, 45)
        Me.cmdConsultar.TabIndex = 557
        Me.cmdConsultar.Text = "&Consultar"
        Me.cmdConsultar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConsultar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdConsultar.UseVisualStyleBackColor = False
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.White
        Me.cmdModificar.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdModificar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdModificar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModificar.ForeColor = System.Drawing.Color.Black
        Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
        Me.cmdModificar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdModificar.Location = New System.Drawing.Point(101, 12)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(85, 45)
        Me.cmdModificar.TabIndex = 556
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdModificar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdModificar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.White
        Me.cmdNuevo.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdNuevo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNuevo.ForeColor = System.Drawing.Color.Black
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdNuevo.Location = New System.Drawing.Point(10, 12)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(85, 45)
        Me.cmdNuevo.TabIndex = 555
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdNuevo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdNuevo.UseVisualStyleBackColor = False
        '
        'tab_general
        '
        Me.tab_general.Controls.Add(Me.TabPage1)
        Me.tab_general.Controls.Add(Me.TabPage2)
        Me.tab_general.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_general.Location = New System.Drawing.Point(3, 3)
        Me.tab_general.Name = "tab_general"
        Me.tab_general.SelectedIndex = 0
        Me.tab_general.Size = New System.Drawing.Size(1304, 672)
        Me.tab_general.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage1.Size = New System.Drawing.Size(1296, 646)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Solicitudes"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.dgv_terrenos, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1290, 640)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'dgv_terrenos
        '
        Me.dgv_terrenos.AllowUserToAddRows = False
        Me.dgv_terrenos.AllowUserToDeleteRows = False
        Me.dgv_terrenos.AllowUserToResizeRows = False
        Me.dgv_terrenos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgv_terrenos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_terrenos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_terrenos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_terrenos.GridColor = System.Drawing.Color.White
        Me.dgv_terrenos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_terrenos.Name = "dgv_terrenos"
        Me.dgv_terrenos.ReadOnly = True
        Me.dgv_terrenos.RowHeadersVisible = False
        Me.dgv_terrenos.RowHeadersWidth = 51
        Me.dgv_terrenos.Size = New System.Drawing.Size(1284, 489)
        Me.dgv_terrenos.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMinSize = New System.Drawing.Size(1187, 0)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label55)
        Me.Panel1.Controls.Add(Me.cmb_FiltroCarga)
        Me.Panel1.Controls.Add(Me.btn_Exportar)
        Me.Panel1.Controls.Add(Me.Label54)
        Me.Panel1.Controls.Add(Me.dtpFin)
        Me.Panel1.Controls.Add(Me.Label53)
        Me.Panel1.Controls.Add(Me.dtpInicio)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txt_NomVehiculoIni)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.lbl_nombre)
        Me.Panel1.Controls.Add(Me.txt_T1_nombre)
        Me.Panel1.Controls.Add(Me.lbl_line1)
        Me.Panel1.Controls.Add(Me.cmb_Estatus)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cmb_SucursalIni)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmb_provedoresIni)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 498)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1284, 119)
        Me.Panel1.TabIndex = 3
        '
        'Label55
        '
        Me.Label55.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(260, 24)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(126, 17)
        Me.Label55.TabIndex = 78
        Me.Label55.Text = "Estatus de Carga:"
        '
        'cmb_FiltroCarga
        '
        Me.cmb_FiltroCarga.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_FiltroCarga.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_FiltroCarga.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FiltroCarga.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_FiltroCarga.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_FiltroCarga.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmb_FiltroCarga.FormattingEnabled = True
        Me.cmb_FiltroCarga.Items.AddRange(New Object() {"TODOS ", "CARGADO", "SIN CARGA"})
        Me.cmb_FiltroCarga.Location = New System.Drawing.Point(380, 19)
        Me.cmb_FiltroCarga.Name = "cmb_FiltroCarga"
        Me.cmb_FiltroCarga.Size = New System.Drawing.Size(154, 25)
        Me.cmb_FiltroCarga.TabIndex = 77
        '
        'btn_Exportar
        '
        Me.btn_Exportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Exportar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.btn_Exportar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_Exportar.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Exportar.ForeColor = System.Drawing.Color.White
        Me.btn_Exportar.Location = New System.Drawing.Point(1176, 48)
        Me.btn_Exportar.Name = "btn_Exportar"
        Me.btn_Exportar.Size = New System.Drawing.Size(105, 58)
        Me.btn_Exportar.TabIndex = 76
        Me.btn_Exportar.Text = "Exportar Excel"
        Me.btn_Exportar.UseVisualStyleBackColor = False
        '
        'Label54
        '
        Me.Label54.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(855, 25)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(77, 17)
        Me.Label54.TabIndex = 74
        Me.Label54.Text = "Fecha Fin:"
        '
        'dtpFin
        '
        Me.dtpFin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtpFin.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpFin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFin.Location = New System.Drawing.Point(938, 22)
        Me.dtpFin.Name = "dtpFin"
        Me.dtpFin.Size = New System.Drawing.Size(109, 21)
        Me.dtpFin.TabIndex = 75
        '
        'Label53
        '
        Me.Label53.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(644, 25)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(90, 17)
        Me.Label53.TabIndex = 72
        Me.Label53.Text = "Fecha Inicio:"
        '
        'dtpInicio
        '
        Me.dtpInicio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtpInicio.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpInicio.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInicio.Location = New System.Drawing.Point(740, 22)
        Me.dtpInicio.Name = "dtpInicio"
        Me.dtpInicio.Size = New System.Drawing.Size(109, 21)
        Me.dtpInicio.TabIndex = 73
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(942, 81)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(105, 25)
        Me.Button1.TabIndex = 30
        Me.Button1.Text = "Buscar"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(475, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 17)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Vehículo:"
        '
        'txt_NomVehiculoIni
        '
        Me.txt_NomVehiculoIni.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txt_NomVehiculoIni.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_NomVehiculoIni.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NomVehiculoIni.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_NomVehiculoIni.Location = New System.Drawing.Point(556, 82)
        Me.txt_NomVehiculoIni.Name = "txt_NomVehiculoIni"
        Me.txt_NomVehiculoIni.Size = New System.Drawing.Size(373, 18)
        Me.txt_NomVehiculoIni.TabIndex = 27
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(551, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(385, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(942, 48)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(105, 25)
        Me.Button3.TabIndex = 26
        Me.Button3.Text = "Buscar"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'lbl_nombre
        '
        Me.lbl_nombre.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_nombre.AutoSize = True
        Me.lbl_nombre.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_nombre.Location = New System.Drawing.Point(475, 50)
        Me.lbl_nombre.Name = "lbl_nombre"
        Me.lbl_nombre.Size = New System.Drawing.Size(78, 17)
        Me.lbl_nombre.TabIndex = 24
        Me.lbl_nombre.Text = "Empleado:"
        '
        'txt_T1_nombre
        '
        Me.txt_T1_nombre.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txt_T1_nombre.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_T1_nombre.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_T1_nombre.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_T1_nombre.Location = New System.Drawing.Point(556, 49)
        Me.txt_T1_nombre.Name = "txt_T1_nombre"
        Me.txt_T1_nombre.Size = New System.Drawing.Size(373, 18)
        Me.txt_T1_nombre.TabIndex = 23
        '
        'lbl_line1
        '
        Me.lbl_line1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_line1.AutoSize = True
        Me.lbl_line1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.lbl_line1.Location = New System.Drawing.Point(551, 60)
        Me.lbl_line1.Name = "lbl_line1"
        Me.lbl_line1.Size = New System.Drawing.Size(385, 13)
        Me.lbl_line1.TabIndex = 25
        Me.lbl_line1.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmb_Estatus
        '
        Me.cmb_Estatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_Estatus.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_Estatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Estatus.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_Estatus.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Estatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmb_Estatus.FormattingEnabled = True
        Me.cmb_Estatus.Items.AddRange(New Object() {"TODOS", "CAPTURA", "CONFIRMADO", "ACTUALIZAD"})
        Me.cmb_Estatus.Location = New System.Drawing.Point(89, 15)
        Me.cmb_Estatus.Name = "cmb_Estatus"
        Me.cmb_Estatus.Size = New System.Drawing.Size(154, 25)
        Me.cmb_Estatus.TabIndex = 21
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 17)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Estatus:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(84, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(157, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "_________________________"
        '
        'cmb_SucursalIni
        '
        Me.cmb_SucursalIni.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_SucursalIni.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_SucursalIni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SucursalIni.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_SucursalIni.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_SucursalIni.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmb_SucursalIni.FormattingEnabled = True
        Me.cmb_SucursalIni.Location = New System.Drawing.Point(89, 75)
        Me.cmb_SucursalIni.Name = "cmb_SucursalIni"
        Me.cmb_SucursalIni.Size = New System.Drawing.Size(375, 25)
        Me.cmb_SucursalIni.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 17)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Sucursal:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(84, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(385, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmb_provedoresIni
        '
        Me.cmb_provedoresIni.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_provedoresIni.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_provedoresIni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_provedoresIni.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_provedoresIni.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_provedoresIni.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmb_provedoresIni.FormattingEnabled = True
        Me.cmb_provedoresIni.Items.AddRange(New Object() {"SiVale", "Oxxo Gas"})
        Me.cmb_provedoresIni.Location = New System.Drawing.Point(89, 44)
        Me.cmb_provedoresIni.Name = "cmb_provedoresIni"
        Me.cmb_provedoresIni.Size = New System.Drawing.Size(375, 25)
        Me.cmb_provedoresIni.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 17)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Provedor:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(84, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(385, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.pnl_T2_Base)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage2.Size = New System.Drawing.Size(1296, 646)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'pnl_T2_Base
        '
        Me.pnl_T2_Base.Controls.Add(Me.Panel5)
        Me.pnl_T2_Base.Controls.Add(Me.TableLayoutPanel3)
        Me.pnl_T2_Base.Controls.Add(Me.GroupBox2)
        Me.pnl_T2_Base.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_T2_Base.Enabled = False
        Me.pnl_T2_Base.Location = New System.Drawing.Point(3, 3)
        Me.pnl_T2_Base.Name = "pnl_T2_Base"
        Me.pnl_T2_Base.Size = New System.Drawing.Size(1290, 640)
        Me.pnl_T2_Base.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel5.Controls.Add(Me.DGV_Detalle)
        Me.Panel5.Location = New System.Drawing.Point(6, 549)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1278, 88)
        Me.Panel5.TabIndex = 95
        '
        'DGV_Detalle
        '
        Me.DGV_Detalle.AllowUserToAddRows = False
        Me.DGV_Detalle.AllowUserToDeleteRows = False
        Me.DGV_Detalle.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGV_Detalle.BackgroundColor = System.Drawing.Color.White
        Me.DGV_Detalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Detalle.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Eliminar, Me.renglon, Me.articulo, Me.Fecha, Me.concepto, Me.cantidad, Me.Subtotal, Me.impuestos, Me.retenciones, Me.Total, Me.iva, Me.ret, Me.ColRutaFile, Me.ColVerFile, Me.FolioTicket})
        Me.DGV_Detalle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_Detalle.GridColor = System.Drawing.Color.White
        Me.DGV_Detalle.Location = New System.Drawing.Point(0, 0)
        Me.DGV_Detalle.Name = "DGV_Detalle"
        Me.DGV_Detalle.ReadOnly = True
        Me.DGV_Detalle.RowHeadersVisible = False
        Me.DGV_Detalle.RowHeadersWidth = 51
        Me.DGV_Detalle.Size = New System.Drawing.Size(1278, 88)
        Me.DGV_Detalle.TabIndex = 3
        '
        'Eliminar
        '
        Me.Eliminar.HeaderText = "Eliminar"
        Me.Eliminar.MinimumWidth = 6
        Me.Eliminar.Name = "Eliminar"
        Me.Eliminar.ReadOnly = True
        '
        'renglon
        '
        Me.renglon.HeaderText = "renglon"
        Me.renglon.MinimumWidth = 6
        Me.renglon.Name = "renglon"
        Me.renglon.ReadOnly = True
        '
        'articulo
        '
        Me.articulo.HeaderText = "articulo"
        Me.articulo.MinimumWidth = 6
        Me.articulo.Name = "articulo"
        Me.articulo.ReadOnly = True
        '
        'Fecha
        '
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.MinimumWidth = 6
        Me.Fecha.Name = "Fecha"
        Me.Fecha.ReadOnly = True
        '
        'concepto
        '
        Me.concepto.HeaderText = "concepto"
        Me.concepto.MinimumWidth = 6
        Me.concepto.Name = "concepto"
        Me.concepto.ReadOnly = True
        '
        'cantidad
        '
        Me.cantidad.HeaderText = "cantidad"
        Me.cantidad.MinimumWidth = 6
        Me.cantidad.Name = "cantidad"
        Me.cantidad.ReadOnly = True
        '
        'Subtotal
        '
        Me.Subtotal.HeaderText = "Subtotal"
        Me.Subtotal.MinimumWidth = 6
        Me.Subtotal.Name = "Subtotal"
        Me.Subtotal.ReadOnly = True
        '
        'impuestos
        '
        Me.impuestos.HeaderText = "impuestos"
        Me.impuestos.MinimumWidth = 6
        Me.impuestos.Name = "impuestos"
        Me.impuestos.ReadOnly = True
        '
        'retenciones
        '
        Me.retenciones.HeaderText = "retenciones"
        Me.retenciones.MinimumWidth = 6
        Me.retenciones.Name = "retenciones"
        Me.retenciones.ReadOnly = True
        '
        'Total
        '
        Me.Total.HeaderText = "Total"
        Me.Total.MinimumWidth = 6
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        '
        'iva
        '
        Me.iva.HeaderText = "iva"
        Me.iva.MinimumWidth = 6
        Me.iva.Name = "iva"
        Me.iva.ReadOnly = True
        '
        'ret
        '
        Me.ret.HeaderText = "ret"
        Me.ret.MinimumWidth = 6
        Me.ret.Name = "ret"
        Me.ret.ReadOnly = True
        '
        'ColRutaFile
        '
        Me.ColRutaFile.HeaderText = "Ruta"
        Me.ColRutaFile.MinimumWidth = 6
        Me.ColRutaFile.Name = "ColRutaFile"
        Me.ColRutaFile.ReadOnly = True
        Me.ColRutaFile.Visible = False
        '
        'ColVerFile
        '
        Me.ColVerFile.HeaderText = "Ver"
        Me.ColVerFile.MinimumWidth = 6
        Me.ColVerFile.Name = "ColVerFile"
        Me.ColVerFile.ReadOnly = True
        '
        'FolioTicket
        '
        Me.FolioTicket.HeaderText = "FolioTicket"
        Me.FolioTicket.MinimumWidth = 6
        Me.FolioTicket.Name = "FolioTicket"
        Me.FolioTicket.ReadOnly = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 530.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.tab_Conciliar, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.PnlLatIzquierdo, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(6, 124)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1278, 419)
        Me.TableLayoutPanel3.TabIndex = 94
        '
        'tab_Conciliar
        '
        Me.tab_Conciliar.Controls.Add(Me.TabPage3)
        Me.tab_Conciliar.Controls.Add(Me.TabPage4)
        Me.tab_Conciliar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Conciliar.Location = New System.Drawing.Point(533, 3)
        Me.tab_Conciliar.Name = "tab_Conciliar"
        Me.tab_Conciliar.SelectedIndex = 0
        Me.tab_Conciliar.Size = New System.Drawing.Size(742, 413)
        Me.tab_Conciliar.TabIndex = 1
        Me.tab_Conciliar.Visible = False
        '
        'TabPage3
        '
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage3.Controls.Add(Me.dtp_fecha_o)
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.TabPage3.Controls.Add(Me.Button7)
        Me.TabPage3.Controls.Add(Me.btn_sel_o)
        Me.TabPage3.Controls.Add(Me.txt_oxxoT)
        Me.TabPage3.Controls.Add(Me.Label57)
        Me.TabPage3.Controls.Add(Me.txt_total_o)
        Me.TabPage3.Controls.Add(Me.txt_folio_o)
        Me.TabPage3.Controls.Add(Me.txt_litros_o)
        Me.TabPage3.Controls.Add(Me.Label33)
        Me.TabPage3.Controls.Add(Me.Label31)
        Me.TabPage3.Controls.Add(Me.Label35)
        Me.TabPage3.Controls.Add(Me.Label36)
        Me.TabPage3.Controls.Add(Me.Label34)
        Me.TabPage3.Controls.Add(Me.Label32)
        Me.TabPage3.Controls.Add(Me.Label30)
        Me.TabPage3.Controls.Add(Me.Label28)
        Me.TabPage3.Controls.Add(Me.Label29)
        Me.TabPage3.Controls.Add(Me.TextBox9)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage3.Size = New System.Drawing.Size(734, 387)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Gasngo"
        '
        'dtp_fecha_o
        '
        Me.dtp_fecha_o.CalendarForeColor = System.Drawing.Color.Black
        Me.dtp_fecha_o.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.dtp_fecha_o.Location = New System.Drawing.Point(89, 209)
        Me.dtp_fecha_o.Name = "dtp_fecha_o"
        Me.dtp_fecha_o.Size = New System.Drawing.Size(369, 25)
        Me.dtp_fecha_o.TabIndex = 100
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.lbl2_Reales)
        Me.Panel3.Controls.Add(Me.Label51)
        Me.Panel3.Controls.Add(Me.lbl2_Total)
        Me.Panel3.Controls.Add(Me.Label37)
        Me.Panel3.Controls.Add(Me.lbl2_Retenciones)
        Me.Panel3.Controls.Add(Me.lbl2_Rengolnes)
        Me.Panel3.Controls.Add(Me.Label38)
        Me.Panel3.Controls.Add(Me.Label41)
        Me.Panel3.Controls.Add(Me.Label42)
        Me.Panel3.Controls.Add(Me.lbl2_subtotal)
        Me.Panel3.Controls.Add(Me.lbl2_Impuestos)
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Location = New System.Drawing.Point(6, 5)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(720, 41)
        Me.Panel3.TabIndex = 565
        '
        'lbl2_Reales
        '
        Me.lbl2_Reales.BackColor = System.Drawing.Color.White
        Me.lbl2_Reales.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl2_Reales.Enabled = False
        Me.lbl2_Reales.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2_Reales.Location = New System.Drawing.Point(466, 16)
        Me.lbl2_Reales.Name = "lbl2_Reales"
        Me.lbl2_Reales.Size = New System.Drawing.Size(90, 21)
        Me.lbl2_Reales.TabIndex = 373
        Me.lbl2_Reales.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(477, 2)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(68, 13)
        Me.Label51.TabIndex = 374
        Me.Label51.Text = "Litros Reales"
        '
        'lbl2_Total
        '
        Me.lbl2_Total.BackColor = System.Drawing.Color.White
        Me.lbl2_Total.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl2_Total.Enabled = False
        Me.lbl2_Total.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2_Total.Location = New System.Drawing.Point(370, 16)
        Me.lbl2_Total.Name = "lbl2_Total"
        Me.lbl2_Total.Size = New System.Drawing.Size(90, 21)
        Me.lbl2_Total.TabIndex = 54
        Me.lbl2_Total.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(20, 2)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(57, 13)
        Me.Label37.TabIndex = 365
        Me.Label37.Text = "Renglones"
        '
        'lbl2_Retenciones
        '
        Me.lbl2_Retenciones.BackColor = System.Drawing.Color.White
        Me.lbl2_Retenciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl2_Retenciones.Enabled = False
        Me.lbl2_Retenciones.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2_Retenciones.Location = New System.Drawing.Point(274, 17)
        Me.lbl2_Retenciones.Name = "lbl2_Retenciones"
        Me.lbl2_Retenciones.Size = New System.Drawing.Size(90, 21)
        Me.lbl2_Retenciones.TabIndex = 372
        Me.lbl2_Retenciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl2_Rengolnes
        '
        Me.lbl2_Rengolnes.BackColor = System.Drawing.Color.White
        Me.lbl2_Rengolnes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl2_Rengolnes.Enabled = False
        Me.lbl2_Rengolnes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2_Rengolnes.Location = New System.Drawing.Point(23, 17)
        Me.lbl2_Rengolnes.Name = "lbl2_Rengolnes"
        Me.lbl2_Rengolnes.Size = New System.Drawing.Size(55, 21)
        Me.lbl2_Rengolnes.TabIndex = 50
        Me.lbl2_Rengolnes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(399, 2)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(31, 13)
        Me.Label38.TabIndex = 371
        Me.Label38.Text = "Total"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(285, 2)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(66, 13)
        Me.Label41.TabIndex = 370
        Me.Label41.Text = "Retenciones"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(194, 2)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(57, 13)
        Me.Label42.TabIndex = 367
        Me.Label42.Text = "Impuestos"
        '
        'lbl2_subtotal
        '
        Me.lbl2_subtotal.BackColor = System.Drawing.Color.White
        Me.lbl2_subtotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl2_subtotal.Enabled = False
        Me.lbl2_subtotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl2_subtotal.Location = New System.Drawing.Point(84, 17)
        Me.lbl2_subtotal.Name = "lbl2_subtotal"
        Me.lbl2_subtotal.Size = New System.Drawing.Size(90, 21)
        Me.lbl2_subtotal.TabIndex = 52
        Me.lbl2_subtotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl2_Impuestos
        '
        Me.lbl2_Impuestos.BackColor = System.Drawing.Color.White
        Me.lbl2_Impuestos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl2_Impuestos.Enabled = False
        Me.lbl2_Impuestos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2_Impuestos.Location = New System.Drawing.Point(180, 17)
        Me.lbl2_Impuestos.Name = "lbl2_Impuestos"
        Me.lbl2_Impuestos.Size = New System.Drawing.Size(90, 21)
        Me.lbl2_Impuestos.TabIndex = 369
        Me.lbl2_Impuestos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(99, 2)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(47, 13)
        Me.Label43.TabIndex = 366
        Me.Label43.Text = "Subtotal"
        '
        'Button7
        '
        Me.Button7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Button7.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.Button7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.White
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button7.Location = New System.Drawing.Point(6, 296)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(718, 45)
        Me.Button7.TabIndex = 562
        Me.Button7.Text = "Agregar Gasto"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button7.UseVisualStyleBackColor = False
        '
        'btn_sel_o
        '
        Me.btn_sel_o.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.btn_sel_o.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_sel_o.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.btn_sel_o.ForeColor = System.Drawing.Color.White
        Me.btn_sel_o.Location = New System.Drawing.Point(451, 253)
        Me.btn_sel_o.Name = "btn_sel_o"
        Me.btn_sel_o.Size = New System.Drawing.Size(103, 23)
        Me.btn_sel_o.TabIndex = 104
        Me.btn_sel_o.Text = "Seleccionar"
        Me.btn_sel_o.UseVisualStyleBackColor = False
        '
        'txt_oxxoT
        '
        Me.txt_oxxoT.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_oxxoT.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_oxxoT.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_oxxoT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_oxxoT.Location = New System.Drawing.Point(77, 256)
        Me.txt_oxxoT.Name = "txt_oxxoT"
        Me.txt_oxxoT.Size = New System.Drawing.Size(378, 18)
        Me.txt_oxxoT.TabIndex = 101
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label57.Location = New System.Drawing.Point(80, 225)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(385, 13)
        Me.Label57.TabIndex = 569
        Me.Label57.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txt_total_o
        '
        Me.txt_total_o.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_total_o.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_total_o.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_total_o.Location = New System.Drawing.Point(85, 166)
        Me.txt_total_o.Name = "txt_total_o"
        Me.txt_total_o.Size = New System.Drawing.Size(360, 18)
        Me.txt_total_o.TabIndex = 107
        '
        'txt_folio_o
        '
        Me.txt_folio_o.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_folio_o.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_folio_o.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_folio_o.Location = New System.Drawing.Point(85, 129)
        Me.txt_folio_o.Name = "txt_folio_o"
        Me.txt_folio_o.Size = New System.Drawing.Size(360, 18)
        Me.txt_folio_o.TabIndex = 105
        '
        'txt_litros_o
        '
        Me.txt_litros_o.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_litros_o.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_litros_o.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_litros_o.Location = New System.Drawing.Point(85, 96)
        Me.txt_litros_o.Name = "txt_litros_o"
        Me.txt_litros_o.Size = New System.Drawing.Size(360, 18)
        Me.txt_litros_o.TabIndex = 90
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(79, 177)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(379, 13)
        Me.Label33.TabIndex = 108
        Me.Label33.Text = "______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(79, 140)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(379, 13)
        Me.Label31.TabIndex = 106
        Me.Label31.Text = "______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(6, 257)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 17)
        Me.Label35.TabIndex = 102
        Me.Label35.Text = "Ticket: *"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(74, 262)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(385, 13)
        Me.Label36.TabIndex = 103
        Me.Label36.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(6, 215)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 17)
        Me.Label34.TabIndex = 99
        Me.Label34.Text = "Solicitud: *"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(6, 177)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(52, 17)
        Me.Label32.TabIndex = 97
        Me.Label32.Text = "Total: *"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(6, 137)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(53, 17)
        Me.Label30.TabIndex = 94
        Me.Label30.Text = "Folio: *"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(6, 97)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(58, 17)
        Me.Label28.TabIndex = 91
        Me.Label28.Text = "Litros: *"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(79, 107)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(379, 13)
        Me.Label29.TabIndex = 92
        Me.Label29.Text = "______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TextBox9
        '
        Me.TextBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.TextBox9.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.TextBox9.ForeColor = System.Drawing.Color.White
        Me.TextBox9.Location = New System.Drawing.Point(6, 54)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(720, 25)
        Me.TextBox9.TabIndex = 0
        Me.TextBox9.Text = "COMPROBACIÓN"
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage4
        '
        Me.TabPage4.AutoScroll = True
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage4.Controls.Add(Me.Panel2)
        Me.TabPage4.Controls.Add(Me.Button6)
        Me.TabPage4.Controls.Add(Me.btn_sel_s)
        Me.TabPage4.Controls.Add(Me.txt_sivaleT)
        Me.TabPage4.Controls.Add(Me.Label39)
        Me.TabPage4.Controls.Add(Me.Label40)
        Me.TabPage4.Controls.Add(Me.TextBox10)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage4.Size = New System.Drawing.Size(736, 388)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "SiVale"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.lbl1_Reales)
        Me.Panel2.Controls.Add(Me.Label52)
        Me.Panel2.Controls.Add(Me.lbl1_total)
        Me.Panel2.Controls.Add(Me.Label44)
        Me.Panel2.Controls.Add(Me.lbl1_Retenciones)
        Me.Panel2.Controls.Add(Me.lbl1_Renglones)
        Me.Panel2.Controls.Add(Me.Label45)
        Me.Panel2.Controls.Add(Me.Label48)
        Me.Panel2.Controls.Add(Me.Label49)
        Me.Panel2.Controls.Add(Me.lbl1_subtotal)
        Me.Panel2.Controls.Add(Me.lbl1_impuestos)
        Me.Panel2.Controls.Add(Me.Label50)
        Me.Panel2.Location = New System.Drawing.Point(6, 5)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(722, 41)
        Me.Panel2.TabIndex = 564
        '
        'lbl1_Reales
        '
        Me.lbl1_Reales.BackColor = System.Drawing.Color.White
        Me.lbl1_Reales.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl1_Reales.Enabled = False
        Me.lbl1_Reales.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1_Reales.Location = New System.Drawing.Point(466, 16)
        Me.lbl1_Reales.Name = "lbl1_Reales"
        Me.lbl1_Reales.Size = New System.Drawing.Size(90, 21)
        Me.lbl1_Reales.TabIndex = 375
        Me.lbl1_Reales.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(477, 2)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(68, 13)
        Me.Label52.TabIndex = 376
        Me.Label52.Text = "Litros Reales"
        '
        'lbl1_total
        '
        Me.lbl1_total.BackColor = System.Drawing.Color.White
        Me.lbl1_total.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl1_total.Enabled = False
        Me.lbl1_total.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1_total.Location = New System.Drawing.Point(370, 16)
        Me.lbl1_total.Name = "lbl1_total"
        Me.lbl1_total.Size = New System.Drawing.Size(90, 21)
        Me.lbl1_total.TabIndex = 54
        Me.lbl1_total.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(20, 2)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(57, 13)
        Me.Label44.TabIndex = 365
        Me.Label44.Text = "Renglones"
        '
        'lbl1_Retenciones
        '
        Me.lbl1_Retenciones.BackColor = System.Drawing.Color.White
        Me.lbl1_Retenciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl1_Retenciones.Enabled = False
        Me.lbl1_Retenciones.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1_Retenciones.Location = New System.Drawing.Point(274, 17)
        Me.lbl1_Retenciones.Name = "lbl1_Retenciones"
        Me.lbl1_Retenciones.Size = New System.Drawing.Size(90, 21)
        Me.lbl1_Retenciones.TabIndex = 372
        Me.lbl1_Retenciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl1_Renglones
        '
        Me.lbl1_Renglones.BackColor = System.Drawing.Color.White
        Me.lbl1_Renglones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl1_Renglones.Enabled = False
        Me.lbl1_Renglones.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1_Renglones.Location = New System.Drawing.Point(23, 17)
        Me.lbl1_Renglones.Name = "lbl1_Renglones"
        Me.lbl1_Renglones.Size = New System.Drawing.Size(55, 21)
        Me.lbl1_Renglones.TabIndex = 50
        Me.lbl1_Renglones.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(399, 2)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(31, 13)
        Me.Label45.TabIndex = 371
        Me.Label45.Text = "Total"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(285, 2)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(66, 13)
        Me.Label48.TabIndex = 370
        Me.Label48.Text = "Retenciones"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(194, 2)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(57, 13)
        Me.Label49.TabIndex = 367
        Me.Label49.Text = "Impuestos"
        '
        'lbl1_subtotal
        '
        Me.lbl1_subtotal.BackColor = System.Drawing.Color.White
        Me.lbl1_subtotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl1_subtotal.Enabled = False
        Me.lbl1_subtotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl1_subtotal.Location = New System.Drawing.Point(84, 17)
        Me.lbl1_subtotal.Name = "lbl1_subtotal"
        Me.lbl1_subtotal.Size = New System.Drawing.Size(90, 21)
        Me.lbl1_subtotal.TabIndex = 52
        Me.lbl1_subtotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl1_impuestos
        '
        Me.lbl1_impuestos.BackColor = System.Drawing.Color.White
        Me.lbl1_impuestos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl1_impuestos.Enabled = False
        Me.lbl1_impuestos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1_impuestos.Location = New System.Drawing.Point(180, 17)
        Me.lbl1_impuestos.Name = "lbl1_impuestos"
        Me.lbl1_impuestos.Size = New System.Drawing.Size(90, 21)
        Me.lbl1_impuestos.TabIndex = 369
        Me.lbl1_impuestos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(99, 2)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(47, 13)
        Me.Label50.TabIndex = 366
        Me.Label50.Text = "Subtotal"
        '
        'Button6
        '
        Me.Button6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.Button6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button6.Location = New System.Drawing.Point(6, 133)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(722, 45)
        Me.Button6.TabIndex = 561
        Me.Button6.Text = "Agregar Gasto"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button6.UseVisualStyleBackColor = False
        '
        'btn_sel_s
        '
        Me.btn_sel_s.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.btn_sel_s.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_sel_s.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.btn_sel_s.ForeColor = System.Drawing.Color.White
        Me.btn_sel_s.Location = New System.Drawing.Point(451, 91)
        Me.btn_sel_s.Name = "btn_sel_s"
        Me.btn_sel_s.Size = New System.Drawing.Size(105, 23)
        Me.btn_sel_s.TabIndex = 119
        Me.btn_sel_s.Text = "Seleccionar"
        Me.btn_sel_s.UseVisualStyleBackColor = False
        '
        'txt_sivaleT
        '
        Me.txt_sivaleT.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_sivaleT.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_sivaleT.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_sivaleT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_sivaleT.Location = New System.Drawing.Point(77, 94)
        Me.txt_sivaleT.Name = "txt_sivaleT"
        Me.txt_sivaleT.Size = New System.Drawing.Size(378, 18)
        Me.txt_sivaleT.TabIndex = 116
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(6, 95)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(50, 17)
        Me.Label39.TabIndex = 117
        Me.Label39.Text = "XML: *"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(74, 100)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(385, 13)
        Me.Label40.TabIndex = 118
        Me.Label40.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TextBox10
        '
        Me.TextBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.TextBox10.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.TextBox10.ForeColor = System.Drawing.Color.White
        Me.TextBox10.Location = New System.Drawing.Point(6, 54)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(722, 25)
        Me.TextBox10.TabIndex = 1
        Me.TextBox10.Text = "COMPROBACIÓN"
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PnlLatIzquierdo
        '
        Me.PnlLatIzquierdo.Controls.Add(Me.Panel4)
        Me.PnlLatIzquierdo.Controls.Add(Me.pnl_middleLeft)
        Me.PnlLatIzquierdo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlLatIzquierdo.Location = New System.Drawing.Point(3, 3)
        Me.PnlLatIzquierdo.Name = "PnlLatIzquierdo"
        Me.PnlLatIzquierdo.Size = New System.Drawing.Size(524, 413)
        Me.PnlLatIzquierdo.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.btn_sel_odometro)
        Me.Panel4.Controls.Add(Me.btn_ver_odometro)
        Me.Panel4.Controls.Add(Me.txt_odo)
        Me.Panel4.Controls.Add(Me.Label56)
        Me.Panel4.Location = New System.Drawing.Point(0, 359)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(521, 54)
        Me.Panel4.TabIndex = 572
        '
        'btn_sel_odometro
        '
        Me.btn_sel_odometro.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_sel_odometro.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.btn_sel_odometro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_sel_odometro.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.btn_sel_odometro.ForeColor = System.Drawing.Color.White
        Me.btn_sel_odometro.Location = New System.Drawing.Point(156, 26)
        Me.btn_sel_odometro.Name = "btn_sel_odometro"
        Me.btn_sel_odometro.Size = New System.Drawing.Size(128, 23)
        Me.btn_sel_odometro.TabIndex = 570
        Me.btn_sel_odometro.Text = "Seleccionar"
        Me.btn_sel_odometro.UseVisualStyleBackColor = False
        '
        'btn_ver_odometro
        '
        Me.btn_ver_odometro.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_ver_odometro.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.btn_ver_odometro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_ver_odometro.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.btn_ver_odometro.ForeColor = System.Drawing.Color.White
        Me.btn_ver_odometro.Location = New System.Drawing.Point(290, 26)
        Me.btn_ver_odometro.Name = "btn_ver_odometro"
        Me.btn_ver_odometro.Size = New System.Drawing.Size(128, 23)
        Me.btn_ver_odometro.TabIndex = 571
        Me.btn_ver_odometro.Text = "Ver"
        Me.btn_ver_odometro.UseVisualStyleBackColor = False
        '
        'txt_odo
        '
        Me.txt_odo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_odo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_odo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_odo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_odo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_odo.Location = New System.Drawing.Point(144, 5)
        Me.txt_odo.Name = "txt_odo"
        Me.txt_odo.Size = New System.Drawing.Size(287, 18)
        Me.txt_odo.TabIndex = 567
        '
        'Label56
        '
        Me.Label56.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(65, 5)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(88, 17)
        Me.Label56.TabIndex = 568
        Me.Label56.Text = "Odometro: *"
        '
        'pnl_middleLeft
        '
        Me.pnl_middleLeft.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_middleLeft.AutoScroll = True
        Me.pnl_middleLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_middleLeft.Controls.Add(Me.cmb_sucursalnew)
        Me.pnl_middleLeft.Controls.Add(Me.Label46)
        Me.pnl_middleLeft.Controls.Add(Me.Label47)
        Me.pnl_middleLeft.Controls.Add(Me.Chk_prestamo)
        Me.pnl_middleLeft.Controls.Add(Me.Label9)
        Me.pnl_middleLeft.Controls.Add(Me.txt_Litros)
        Me.pnl_middleLeft.Controls.Add(Me.btn_Prestamo)
        Me.pnl_middleLeft.Controls.Add(Me.txt_Concepto)
        Me.pnl_middleLeft.Controls.Add(Me.Nom_EmpleadoPrestamo)
        Me.pnl_middleLeft.Controls.Add(Me.txt_nuevoOdometro)
        Me.pnl_middleLeft.Controls.Add(Me.Label10)
        Me.pnl_middleLeft.Controls.Add(Me.cmb_provedor)
        Me.pnl_middleLeft.Controls.Add(Me.Label11)
        Me.pnl_middleLeft.Controls.Add(Me.dtp_fechaSol)
        Me.pnl_middleLeft.Controls.Add(Me.Label24)
        Me.pnl_middleLeft.Controls.Add(Me.Label15)
        Me.pnl_middleLeft.Controls.Add(Me.Label25)
        Me.pnl_middleLeft.Controls.Add(Me.Label14)
        Me.pnl_middleLeft.Controls.Add(Me.Label16)
        Me.pnl_middleLeft.Controls.Add(Me.Label27)
        Me.pnl_middleLeft.Controls.Add(Me.Label26)
        Me.pnl_middleLeft.Controls.Add(Me.Label17)
        Me.pnl_middleLeft.Location = New System.Drawing.Point(0, 3)
        Me.pnl_middleLeft.Name = "pnl_middleLeft"
        Me.pnl_middleLeft.Size = New System.Drawing.Size(521, 350)
        Me.pnl_middleLeft.TabIndex = 0
        '
        'cmb_sucursalnew
        '
        Me.cmb_sucursalnew.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_sucursalnew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_sucursalnew.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_sucursalnew.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_sucursalnew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmb_sucursalnew.FormattingEnabled = True
        Me.cmb_sucursalnew.Location = New System.Drawing.Point(100, 66)
        Me.cmb_sucursalnew.Name = "cmb_sucursalnew"
        Me.cmb_sucursalnew.Size = New System.Drawing.Size(375, 25)
        Me.cmb_sucursalnew.TabIndex = 92
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(5, 74)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(70, 17)
        Me.Label46.TabIndex = 91
        Me.Label46.Text = "Sucursal:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label47.Location = New System.Drawing.Point(99, 81)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(385, 13)
        Me.Label47.TabIndex = 93
        Me.Label47.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Chk_prestamo
        '
        Me.Chk_prestamo.AutoSize = True
        Me.Chk_prestamo.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.Chk_prestamo.Location = New System.Drawing.Point(8, 8)
        Me.Chk_prestamo.Name = "Chk_prestamo"
        Me.Chk_prestamo.Size = New System.Drawing.Size(91, 21)
        Me.Chk_prestamo.TabIndex = 90
        Me.Chk_prestamo.Text = "Prestamo"
        Me.Chk_prestamo.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 38)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 17)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Empleado:"
        '
        'txt_Litros
        '
        Me.txt_Litros.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Litros.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Litros.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_Litros.Location = New System.Drawing.Point(101, 316)
        Me.txt_Litros.Name = "txt_Litros"
        Me.txt_Litros.Size = New System.Drawing.Size(373, 18)
        Me.txt_Litros.TabIndex = 87
        '
        'btn_Prestamo
        '
        Me.btn_Prestamo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.btn_Prestamo.Enabled = False
        Me.btn_Prestamo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_Prestamo.ForeColor = System.Drawing.Color.White
        Me.btn_Prestamo.Location = New System.Drawing.Point(378, 32)
        Me.btn_Prestamo.Name = "btn_Prestamo"
        Me.btn_Prestamo.Size = New System.Drawing.Size(96, 25)
        Me.btn_Prestamo.TabIndex = 35
        Me.btn_Prestamo.Text = "Buscar"
        Me.btn_Prestamo.UseVisualStyleBackColor = False
        '
        'txt_Concepto
        '
        Me.txt_Concepto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Concepto.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Concepto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_Concepto.Location = New System.Drawing.Point(99, 222)
        Me.txt_Concepto.MaxLength = 0
        Me.txt_Concepto.Multiline = True
        Me.txt_Concepto.Name = "txt_Concepto"
        Me.txt_Concepto.Size = New System.Drawing.Size(373, 69)
        Me.txt_Concepto.TabIndex = 84
        '
        'Nom_EmpleadoPrestamo
        '
        Me.Nom_EmpleadoPrestamo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Nom_EmpleadoPrestamo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Nom_EmpleadoPrestamo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Nom_EmpleadoPrestamo.Location = New System.Drawing.Point(99, 35)
        Me.Nom_EmpleadoPrestamo.Name = "Nom_EmpleadoPrestamo"
        Me.Nom_EmpleadoPrestamo.ReadOnly = True
        Me.Nom_EmpleadoPrestamo.Size = New System.Drawing.Size(273, 18)
        Me.Nom_EmpleadoPrestamo.TabIndex = 32
        '
        'txt_nuevoOdometro
        '
        Me.txt_nuevoOdometro.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_nuevoOdometro.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_nuevoOdometro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_nuevoOdometro.Location = New System.Drawing.Point(101, 145)
        Me.txt_nuevoOdometro.Name = "txt_nuevoOdometro"
        Me.txt_nuevoOdometro.Size = New System.Drawing.Size(373, 18)
        Me.txt_nuevoOdometro.TabIndex = 78
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(94, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(283, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "______________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmb_provedor
        '
        Me.cmb_provedor.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_provedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_provedor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_provedor.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_provedor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmb_provedor.FormattingEnabled = True
        Me.cmb_provedor.Location = New System.Drawing.Point(100, 175)
        Me.cmb_provedor.Name = "cmb_provedor"
        Me.cmb_provedor.Size = New System.Drawing.Size(375, 25)
        Me.cmb_provedor.TabIndex = 82
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(5, 113)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 17)
        Me.Label11.TabIndex = 66
        Me.Label11.Text = "Solicitud: *"
        '
        'dtp_fechaSol
        '
        Me.dtp_fechaSol.CalendarForeColor = System.Drawing.Color.Black
        Me.dtp_fechaSol.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.dtp_fechaSol.Location = New System.Drawing.Point(97, 107)
        Me.dtp_fechaSol.Name = "dtp_fechaSol"
        Me.dtp_fechaSol.Size = New System.Drawing.Size(375, 25)
        Me.dtp_fechaSol.TabIndex = 67
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(5, 317)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(58, 17)
        Me.Label24.TabIndex = 88
        Me.Label24.Text = "Litros: *"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(95, 156)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(385, 13)
        Me.Label15.TabIndex = 80
        Me.Label15.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(95, 327)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(385, 13)
        Me.Label25.TabIndex = 89
        Me.Label25.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(5, 146)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 17)
        Me.Label14.TabIndex = 79
        Me.Label14.Text = "Odómetro: *"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(5, 223)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(85, 17)
        Me.Label16.TabIndex = 85
        Me.Label16.Text = "Concepto: *"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(95, 190)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(385, 13)
        Me.Label27.TabIndex = 83
        Me.Label27.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(5, 183)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(71, 17)
        Me.Label26.TabIndex = 81
        Me.Label26.Text = "Provedor:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(94, 286)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(385, 13)
        Me.Label17.TabIndex = 86
        Me.Label17.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.pnl_superior)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1284, 115)
        Me.GroupBox2.TabIndex = 93
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos del Vehículo"
        '
        'pnl_superior
        '
        Me.pnl_superior.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_superior.AutoScroll = True
        Me.pnl_superior.Controls.Add(Me.Button8)
        Me.pnl_superior.Controls.Add(Me.Label22)
        Me.pnl_superior.Controls.Add(Me.txt_placas)
        Me.pnl_superior.Controls.Add(Me.Label12)
        Me.pnl_superior.Controls.Add(Me.txt_Vehiculo)
        Me.pnl_superior.Controls.Add(Me.Label20)
        Me.pnl_superior.Controls.Add(Me.txt_Odometro)
        Me.pnl_superior.Controls.Add(Me.Label18)
        Me.pnl_superior.Controls.Add(Me.txt_Responsable)
        Me.pnl_superior.Controls.Add(Me.Label23)
        Me.pnl_superior.Controls.Add(Me.Label13)
        Me.pnl_superior.Controls.Add(Me.Label21)
        Me.pnl_superior.Controls.Add(Me.Label19)
        Me.pnl_superior.Location = New System.Drawing.Point(3, 21)
        Me.pnl_superior.Name = "pnl_superior"
        Me.pnl_superior.Size = New System.Drawing.Size(1272, 88)
        Me.pnl_superior.TabIndex = 39
        '
        'Button8
        '
        Me.Button8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Button8.Location = New System.Drawing.Point(1131, 0)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(137, 88)
        Me.Button8.TabIndex = 52
        Me.Button8.Text = "SELECCIONAR"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(511, 45)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(57, 17)
        Me.Label22.TabIndex = 49
        Me.Label22.Text = "Placas:"
        '
        'txt_placas
        '
        Me.txt_placas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_placas.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_placas.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_placas.Location = New System.Drawing.Point(585, 41)
        Me.txt_placas.Name = "txt_placas"
        Me.txt_placas.ReadOnly = True
        Me.txt_placas.Size = New System.Drawing.Size(373, 18)
        Me.txt_placas.TabIndex = 48
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(511, 11)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 17)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "Vehìculo:"
        '
        'txt_Vehiculo
        '
        Me.txt_Vehiculo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Vehiculo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vehiculo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_Vehiculo.Location = New System.Drawing.Point(585, 7)
        Me.txt_Vehiculo.Name = "txt_Vehiculo"
        Me.txt_Vehiculo.ReadOnly = True
        Me.txt_Vehiculo.Size = New System.Drawing.Size(373, 18)
        Me.txt_Vehiculo.TabIndex = 45
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(4, 45)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(106, 17)
        Me.Label20.TabIndex = 43
        Me.Label20.Text = "Odómetro Ant.:"
        '
        'txt_Odometro
        '
        Me.txt_Odometro.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Odometro.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Odometro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_Odometro.Location = New System.Drawing.Point(110, 40)
        Me.txt_Odometro.Name = "txt_Odometro"
        Me.txt_Odometro.ReadOnly = True
        Me.txt_Odometro.Size = New System.Drawing.Size(373, 18)
        Me.txt_Odometro.TabIndex = 42
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(4, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(98, 17)
        Me.Label18.TabIndex = 40
        Me.Label18.Text = "Resposnable:"
        '
        'txt_Responsable
        '
        Me.txt_Responsable.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Responsable.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Responsable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_Responsable.Location = New System.Drawing.Point(110, 7)
        Me.txt_Responsable.Name = "txt_Responsable"
        Me.txt_Responsable.ReadOnly = True
        Me.txt_Responsable.Size = New System.Drawing.Size(373, 18)
        Me.txt_Responsable.TabIndex = 39
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(582, 49)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(376, 17)
        Me.Label23.TabIndex = 50
        Me.Label23.Text = "______________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(582, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(376, 17)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "______________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(108, 49)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(376, 17)
        Me.Label21.TabIndex = 44
        Me.Label21.Text = "______________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(108, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(376, 17)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "______________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'FrmGasolinas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1310, 748)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmGasolinas"
        Me.Text = "FrmGasolinas"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnl_btn_acciones.ResumeLayout(False)
        Me.tab_general.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.dgv_terrenos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.pnl_T2_Base.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.DGV_Detalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.tab_Conciliar.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PnlLatIzquierdo.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnl_middleLeft.ResumeLayout(False)
        Me.pnl_middleLeft.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.pnl_superior.ResumeLayout(False)
        Me.pnl_superior.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
