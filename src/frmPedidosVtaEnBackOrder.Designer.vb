<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPedidosVtaEnBackOrder
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPedidosVtaEnBackOrder))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.TabConsulta = New System.Windows.Forms.TabPage()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.chkEmpresas = New System.Windows.Forms.CheckBox()
        Me.lbEmpresa = New System.Windows.Forms.ListBox()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChkRegiones = New System.Windows.Forms.CheckBox()
        Me.ChkSucursales = New System.Windows.Forms.CheckBox()
        Me.ChkZonas = New System.Windows.Forms.CheckBox()
        Me.lbCanales = New System.Windows.Forms.ListBox()
        Me.lbSegmentos = New System.Windows.Forms.ListBox()
        Me.lbRegion = New System.Windows.Forms.ListBox()
        Me.lbZonas = New System.Windows.Forms.ListBox()
        Me.ChkSegmentos = New System.Windows.Forms.CheckBox()
        Me.ChkCanales = New System.Windows.Forms.CheckBox()
        Me.imgQR = New System.Windows.Forms.PictureBox()
        Me.CboMoneda = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.BtnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtNombreCliente = New System.Windows.Forms.TextBox()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.DpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.BtnExporta_a_Excel = New System.Windows.Forms.Button()
        Me.cmdRefrescar = New System.Windows.Forms.Button()
        Me.lbSucursales = New System.Windows.Forms.ListBox()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.ColEmpresa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovtoPadre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_dtFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPromesaDias = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CoArticulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColUM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColLitros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Vendedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNomVendedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Cliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNomCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDivision = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFamilia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCOmentarios = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.SSTab.SuspendLayout()
        Me.TabConsulta.SuspendLayout()
        Me.FrameConsultas.SuspendLayout()
        CType(Me.imgQR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SSTab
        '
        Me.SSTab.Controls.Add(Me.TabConsulta)
        Me.SSTab.Dock = System.Windows.Forms.DockStyle.Top
        Me.SSTab.Location = New System.Drawing.Point(0, 0)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.Size = New System.Drawing.Size(1036, 374)
        Me.SSTab.TabIndex = 14
        '
        'TabConsulta
        '
        Me.TabConsulta.Controls.Add(Me.FrameConsultas)
        Me.TabConsulta.Controls.Add(Me.Grid)
        Me.TabConsulta.Location = New System.Drawing.Point(4, 22)
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Padding = New System.Windows.Forms.Padding(3)
        Me.TabConsulta.Size = New System.Drawing.Size(1028, 348)
        Me.TabConsulta.TabIndex = 0
        Me.TabConsulta.Text = "Consulta de Informacion"
        Me.TabConsulta.UseVisualStyleBackColor = True
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Controls.Add(Me.lbEmpresa)
        Me.FrameConsultas.Controls.Add(Me.chkEmpresas)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label6)
        Me.FrameConsultas.Controls.Add(Me.ChkRegiones)
        Me.FrameConsultas.Controls.Add(Me.ChkSucursales)
        Me.FrameConsultas.Controls.Add(Me.ChkZonas)
        Me.FrameConsultas.Controls.Add(Me.lbCanales)
        Me.FrameConsultas.Controls.Add(Me.lbSegmentos)
        Me.FrameConsultas.Controls.Add(Me.lbRegion)
        Me.FrameConsultas.Controls.Add(Me.lbZonas)
        Me.FrameConsultas.Controls.Add(Me.ChkSegmentos)
        Me.FrameConsultas.Controls.Add(Me.ChkCanales)
        Me.FrameConsultas.Controls.Add(Me.imgQR)
        Me.FrameConsultas.Controls.Add(Me.CboMoneda)
        Me.FrameConsultas.Controls.Add(Me.Label3)
        Me.FrameConsultas.Controls.Add(Me.Label12)
        Me.FrameConsultas.Controls.Add(Me.BtnBuscarCliente)
        Me.FrameConsultas.Controls.Add(Me.txtNombreCliente)
        Me.FrameConsultas.Controls.Add(Me.txtCliente)
        Me.FrameConsultas.Controls.Add(Me.CmdSalir)
        Me.FrameConsultas.Controls.Add(Me.Label14)
        Me.FrameConsultas.Controls.Add(Me.Label4)
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        Me.FrameConsultas.Controls.Add(Me.BtnExporta_a_Excel)
        Me.FrameConsultas.Controls.Add(Me.cmdRefrescar)
        Me.FrameConsultas.Controls.Add(Me.lbSucursales)
        Me.FrameConsultas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FrameConsultas.Location = New System.Drawing.Point(3, 218)
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameConsultas.Size = New System.Drawing.Size(1022, 127)
        Me.FrameConsultas.TabIndex = 2
        Me.FrameConsultas.TabStop = False
        '
        'chkEmpresas
        '
        Me.chkEmpresas.AutoSize = True
        Me.chkEmpresas.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.chkEmpresas.Location = New System.Drawing.Point(2, 4)
        Me.chkEmpresas.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.chkEmpresas.Name = "chkEmpresas"
        Me.chkEmpresas.Size = New System.Drawing.Size(87, 21)
        Me.chkEmpresas.TabIndex = 674
        Me.chkEmpresas.Text = "Empresa"
        Me.chkEmpresas.UseVisualStyleBackColor = True
        '
        'lbEmpresa
        '
        Me.lbEmpresa.FormattingEnabled = True
        Me.lbEmpresa.Location = New System.Drawing.Point(2, 25)
        Me.lbEmpresa.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.lbEmpresa.Name = "lbEmpresa"
        Me.lbEmpresa.ScrollAlwaysVisible = True
        Me.lbEmpresa.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbEmpresa.Size = New System.Drawing.Size(95, 95)
        Me.lbEmpresa.TabIndex = 673
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CboEstatusConsulta.FormattingEnabled = True
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "BACKORDER", "FACTURADO", "OMITIDO"})
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(889, 28)
        Me.CboEstatusConsulta.MaxLength = 20
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(103, 21)
        Me.CboEstatusConsulta.TabIndex = 671
        Me.CboEstatusConsulta.Text = "BACKORDER"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(834, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 672
        Me.Label6.Text = "Estatus:"
        '
        'ChkRegiones
        '
        Me.ChkRegiones.AutoSize = True
        Me.ChkRegiones.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ChkRegiones.Location = New System.Drawing.Point(99, 5)
        Me.ChkRegiones.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ChkRegiones.Name = "ChkRegiones"
        Me.ChkRegiones.Size = New System.Drawing.Size(75, 21)
        Me.ChkRegiones.TabIndex = 670
        Me.ChkRegiones.Text = "Region"
        Me.ChkRegiones.UseVisualStyleBackColor = True
        '
        'ChkSucursales
        '
        Me.ChkSucursales.AutoSize = True
        Me.ChkSucursales.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ChkSucursales.Location = New System.Drawing.Point(298, 7)
        Me.ChkSucursales.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ChkSucursales.Name = "ChkSucursales"
        Me.ChkSucursales.Size = New System.Drawing.Size(77, 18)
        Me.ChkSucursales.TabIndex = 669
        Me.ChkSucursales.Text = "Sucursal"
        Me.ChkSucursales.UseVisualStyleBackColor = True
        '
        'ChkZonas
        '
        Me.ChkZonas.AutoSize = True
        Me.ChkZonas.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ChkZonas.Location = New System.Drawing.Point(199, 7)
        Me.ChkZonas.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ChkZonas.Name = "ChkZonas"
        Me.ChkZonas.Size = New System.Drawing.Size(56, 18)
        Me.ChkZonas.TabIndex = 668
        Me.ChkZonas.Text = "Zona"
        Me.ChkZonas.UseVisualStyleBackColor = True
        '
        'lbCanales
        '
        Me.lbCanales.FormattingEnabled = True
        Me.lbCanales.Location = New System.Drawing.Point(495, 25)
        Me.lbCanales.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.lbCanales.Name = "lbCanales"
        Me.lbCanales.ScrollAlwaysVisible = True
        Me.lbCanales.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbCanales.Size = New System.Drawing.Size(95, 95)
        Me.lbCanales.TabIndex = 666
        '
        'lbSegmentos
        '
        Me.lbSegmentos.FormattingEnabled = True
        Me.lbSegmentos.Location = New System.Drawing.Point(396, 25)
        Me.lbSegmentos.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.lbSegmentos.Name = "lbSegmentos"
        Me.lbSegmentos.ScrollAlwaysVisible = True
        Me.lbSegmentos.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbSegmentos.Size = New System.Drawing.Size(95, 95)
        Me.lbSegmentos.TabIndex = 664
        '
        'lbRegion
        '
        Me.lbRegion.FormattingEnabled = True
        Me.lbRegion.Location = New System.Drawing.Point(100, 26)
        Me.lbRegion.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.lbRegion.Name = "lbRegion"
        Me.lbRegion.ScrollAlwaysVisible = True
        Me.lbRegion.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbRegion.Size = New System.Drawing.Size(95, 95)
        Me.lbRegion.TabIndex = 662
        '
        'lbZonas
        '
        Me.lbZonas.FormattingEnabled = True
        Me.lbZonas.Location = New System.Drawing.Point(199, 26)
        Me.lbZonas.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.lbZonas.Name = "lbZonas"
        Me.lbZonas.ScrollAlwaysVisible = True
        Me.lbZonas.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbZonas.Size = New System.Drawing.Size(95, 95)
        Me.lbZonas.TabIndex = 658
        '
        'ChkSegmentos
        '
        Me.ChkSegmentos.AutoSize = True
        Me.ChkSegmentos.BackColor = System.Drawing.Color.Transparent
        Me.ChkSegmentos.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ChkSegmentos.Location = New System.Drawing.Point(396, 5)
        Me.ChkSegmentos.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ChkSegmentos.Name = "ChkSegmentos"
        Me.ChkSegmentos.Size = New System.Drawing.Size(98, 21)
        Me.ChkSegmentos.TabIndex = 665
        Me.ChkSegmentos.Text = "Segmento"
        Me.ChkSegmentos.UseVisualStyleBackColor = False
        '
        'ChkCanales
        '
        Me.ChkCanales.AutoSize = True
        Me.ChkCanales.BackColor = System.Drawing.Color.Transparent
        Me.ChkCanales.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ChkCanales.Location = New System.Drawing.Point(497, 6)
        Me.ChkCanales.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.ChkCanales.Name = "ChkCanales"
        Me.ChkCanales.Size = New System.Drawing.Size(65, 21)
        Me.ChkCanales.TabIndex = 667
        Me.ChkCanales.Text = "Canal"
        Me.ChkCanales.UseVisualStyleBackColor = False
        '
        'imgQR
        '
        Me.imgQR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgQR.BackColor = System.Drawing.Color.White
        Me.imgQR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgQR.Location = New System.Drawing.Point(962, 45)
        Me.imgQR.Name = "imgQR"
        Me.imgQR.Size = New System.Drawing.Size(45, 29)
        Me.imgQR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgQR.TabIndex = 566
        Me.imgQR.TabStop = False
        Me.imgQR.Visible = False
        '
        'CboMoneda
        '
        Me.CboMoneda.BackColor = System.Drawing.Color.Khaki
        Me.CboMoneda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboMoneda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMoneda.FormattingEnabled = True
        Me.CboMoneda.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CboMoneda.Items.AddRange(New Object() {"PESOS", "DOLARES"})
        Me.CboMoneda.Location = New System.Drawing.Point(610, 100)
        Me.CboMoneda.MaxLength = 20
        Me.CboMoneda.Name = "CboMoneda"
        Me.CboMoneda.Size = New System.Drawing.Size(102, 21)
        Me.CboMoneda.TabIndex = 506
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(608, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 467
        Me.Label3.Text = "Moneda"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(730, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 462
        Me.Label12.Text = "Cliente :"
        '
        'BtnBuscarCliente
        '
        Me.BtnBuscarCliente.Image = CType(resources.GetObject("BtnBuscarCliente.Image"), System.Drawing.Image)
        Me.BtnBuscarCliente.Location = New System.Drawing.Point(795, 28)
        Me.BtnBuscarCliente.Name = "BtnBuscarCliente"
        Me.BtnBuscarCliente.Size = New System.Drawing.Size(21, 23)
        Me.BtnBuscarCliente.TabIndex = 460
        Me.BtnBuscarCliente.UseVisualStyleBackColor = True
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.BackColor = System.Drawing.Color.White
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombreCliente.Location = New System.Drawing.Point(730, 54)
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Size = New System.Drawing.Size(261, 21)
        Me.txtNombreCliente.TabIndex = 461
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCliente.Location = New System.Drawing.Point(731, 31)
        Me.txtCliente.MaxLength = 6
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(60, 21)
        Me.txtCliente.TabIndex = 459
        Me.txtCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CmdSalir
        '
        Me.CmdSalir.BackColor = System.Drawing.Color.White
        Me.CmdSalir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSalir.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdSalir.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSalir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSalir.ForeColor = System.Drawing.Color.Black
        Me.CmdSalir.Image = CType(resources.GetObject("CmdSalir.Image"), System.Drawing.Image)
        Me.CmdSalir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdSalir.Location = New System.Drawing.Point(905, 78)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Size = New System.Drawing.Size(86, 45)
        Me.CmdSalir.TabIndex = 458
        Me.CmdSalir.Text = "Salir"
        Me.CmdSalir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSalir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdSalir.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(608, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(60, 13)
        Me.Label14.TabIndex = 453
        Me.Label14.Text = "Fecha Fin :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(608, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 452
        Me.Label4.Text = "Fecha Ini :"
        '
        'DpFechaFin
        '
        Me.DpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DpFechaFin.Location = New System.Drawing.Point(610, 62)
        Me.DpFechaFin.Name = "DpFechaFin"
        Me.DpFechaFin.Size = New System.Drawing.Size(95, 20)
        Me.DpFechaFin.TabIndex = 451
        '
        'DpFechaIni
        '
        Me.DpFechaIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DpFechaIni.Location = New System.Drawing.Point(610, 28)
        Me.DpFechaIni.Name = "DpFechaIni"
        Me.DpFechaIni.Size = New System.Drawing.Size(95, 20)
        Me.DpFechaIni.TabIndex = 450
        '
        'BtnExporta_a_Excel
        '
        Me.BtnExporta_a_Excel.BackColor = System.Drawing.Color.White
        Me.BtnExporta_a_Excel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.BtnExporta_a_Excel.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.BtnExporta_a_Excel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnExporta_a_Excel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnExporta_a_Excel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnExporta_a_Excel.Image = CType(resources.GetObject("BtnExporta_a_Excel.Image"), System.Drawing.Image)
        Me.BtnExporta_a_Excel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnExporta_a_Excel.Location = New System.Drawing.Point(818, 78)
        Me.BtnExporta_a_Excel.Name = "BtnExporta_a_Excel"
        Me.BtnExporta_a_Excel.Size = New System.Drawing.Size(86, 45)
        Me.BtnExporta_a_Excel.TabIndex = 449
        Me.BtnExporta_a_Excel.Text = "&Exportar Excel"
        Me.BtnExporta_a_Excel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnExporta_a_Excel.UseVisualStyleBackColor = False
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.BackColor = System.Drawing.Color.White
        Me.cmdRefrescar.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.cmdRefrescar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdRefrescar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRefrescar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefrescar.Image = CType(resources.GetObject("cmdRefrescar.Image"), System.Drawing.Image)
        Me.cmdRefrescar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRefrescar.Location = New System.Drawing.Point(725, 79)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Size = New System.Drawing.Size(86, 45)
        Me.cmdRefrescar.TabIndex = 9
        Me.cmdRefrescar.Text = "&Refrescar"
        Me.cmdRefrescar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRefrescar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdRefrescar.UseVisualStyleBackColor = False
        '
        'lbSucursales
        '
        Me.lbSucursales.FormattingEnabled = True
        Me.lbSucursales.Location = New System.Drawing.Point(298, 26)
        Me.lbSucursales.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.lbSucursales.Name = "lbSucursales"
        Me.lbSucursales.ScrollAlwaysVisible = True
        Me.lbSucursales.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbSucursales.Size = New System.Drawing.Size(95, 95)
        Me.lbSucursales.TabIndex = 660
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.BackgroundColor = System.Drawing.Color.White
        Me.Grid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColEmpresa, Me.ColMovimiento, Me.ColMovtoPadre, Me.ColSucursal, Me.Col_dtFecha, Me.ColTipo, Me.ColPromesaDias, Me.CoArticulo, Me.ColDescripcion, Me.ColUM, Me.ColCantidad, Me.ColLitros, Me.ColFactura, Me.ColId_Vendedor, Me.ColNomVendedor, Me.ColId_Cliente, Me.ColNomCliente, Me.ColDivision, Me.ColDepto, Me.ColFamilia, Me.colCOmentarios})
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Top
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid.Location = New System.Drawing.Point(3, 3)
        Me.Grid.Name = "Grid"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid.RowHeadersWidth = 51
        Me.Grid.Size = New System.Drawing.Size(1022, 204)
        Me.Grid.TabIndex = 1
        '
        'ColEmpresa
        '
        Me.ColEmpresa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColEmpresa.HeaderText = "Empresa"
        Me.ColEmpresa.Name = "ColEmpresa"
        Me.ColEmpresa.Width = 73
        '
        'ColMovimiento
        '
        Me.ColMovimiento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColMovimiento.HeaderText = "PedidoVta"
        Me.ColMovimiento.MinimumWidth = 6
        Me.ColMovimiento.Name = "ColMovimiento"
        Me.ColMovimiento.Width = 81
        '
        'ColMovtoPadre
        '
        Me.ColMovtoPadre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColMovtoPadre.HeaderText = "Origen"
        Me.ColMovtoPadre.MinimumWidth = 6
        Me.ColMovtoPadre.Name = "ColMovtoPadre"
        Me.ColMovtoPadre.Width = 63
        '
        'ColSucursal
        '
        Me.ColSucursal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColSucursal.HeaderText = "Sucursal"
        Me.ColSucursal.MinimumWidth = 6
        Me.ColSucursal.Name = "ColSucursal"
        Me.ColSucursal.Width = 73
        '
        'Col_dtFecha
        '
        Me.Col_dtFecha.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Col_dtFecha.HeaderText = "Fecha"
        Me.Col_dtFecha.MinimumWidth = 6
        Me.Col_dtFecha.Name = "Col_dtFecha"
        Me.Col_dtFecha.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col_dtFecha.Width = 62
        '
        'ColTipo
        '
        Me.ColTipo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColTipo.HeaderText = "Tipo"
        Me.ColTipo.Name = "ColTipo"
        Me.ColTipo.Width = 53
        '
        'ColPromesaDias
        '
        Me.ColPromesaDias.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColPromesaDias.HeaderText = "Promesa Entrega"
        Me.ColPromesaDias.Name = "ColPromesaDias"
        Me.ColPromesaDias.Width = 104
        '
        'CoArticulo
        '
        Me.CoArticulo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.CoArticulo.HeaderText = "Articulo"
        Me.CoArticulo.MinimumWidth = 6
        Me.CoArticulo.Name = "CoArticulo"
        Me.CoArticulo.Width = 67
        '
        'ColDescripcion
        '
        Me.ColDescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColDescripcion.HeaderText = "Descripcion"
        Me.ColDescripcion.MinimumWidth = 6
        Me.ColDescripcion.Name = "ColDescripcion"
        Me.ColDescripcion.Width = 88
        '
        'ColUM
        '
        Me.ColUM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColUM.HeaderText = "Unidad Vta"
        Me.ColUM.MinimumWidth = 6
        Me.ColUM.Name = "ColUM"
        Me.ColUM.Width = 78
        '
        'ColCantidad
        '
        Me.ColCantidad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColCantidad.HeaderText = "Cantidad"
        Me.ColCantidad.MinimumWidth = 6
        Me.ColCantidad.Name = "ColCantidad"
        Me.ColCantidad.Width = 74
        '
        'ColLitros
        '
        Me.ColLitros.HeaderText = "Litros"
        Me.ColLitros.Name = "ColLitros"
        '
        'ColFactura
        '
        Me.ColFactura.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColFactura.HeaderText = "Factura"
        Me.ColFactura.Name = "ColFactura"
        Me.ColFactura.Width = 68
        '
        'ColId_Vendedor
        '
        Me.ColId_Vendedor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColId_Vendedor.HeaderText = "Id_Vendedor"
        Me.ColId_Vendedor.MinimumWidth = 6
        Me.ColId_Vendedor.Name = "ColId_Vendedor"
        Me.ColId_Vendedor.Width = 93
        '
        'ColNomVendedor
        '
        Me.ColNomVendedor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColNomVendedor.HeaderText = "Vendedor"
        Me.ColNomVendedor.MinimumWidth = 6
        Me.ColNomVendedor.Name = "ColNomVendedor"
        Me.ColNomVendedor.Width = 78
        '
        'ColId_Cliente
        '
        Me.ColId_Cliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColId_Cliente.HeaderText = "Id_Cliente"
        Me.ColId_Cliente.MinimumWidth = 6
        Me.ColId_Cliente.Name = "ColId_Cliente"
        Me.ColId_Cliente.Width = 79
        '
        'ColNomCliente
        '
        Me.ColNomCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColNomCliente.HeaderText = "Cliente"
        Me.ColNomCliente.MinimumWidth = 6
        Me.ColNomCliente.Name = "ColNomCliente"
        Me.ColNomCliente.Width = 64
        '
        'ColDivision
        '
        Me.ColDivision.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColDivision.HeaderText = "Division"
        Me.ColDivision.MinimumWidth = 6
        Me.ColDivision.Name = "ColDivision"
        Me.ColDivision.Width = 69
        '
        'ColDepto
        '
        Me.ColDepto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColDepto.HeaderText = "Depto"
        Me.ColDepto.MinimumWidth = 6
        Me.ColDepto.Name = "ColDepto"
        Me.ColDepto.Width = 61
        '
        'ColFamilia
        '
        Me.ColFamilia.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColFamilia.HeaderText = "Familia"
        Me.ColFamilia.MinimumWidth = 6
        Me.ColFamilia.Name = "ColFamilia"
        Me.ColFamilia.Width = 64
        '
        'colCOmentarios
        '
        Me.colCOmentarios.HeaderText = "Comentarios"
        Me.colCOmentarios.Name = "colCOmentarios"
        '
        'frmPedidosVtaEnBackOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1036, 377)
        Me.Controls.Add(Me.SSTab)
        Me.Name = "frmPedidosVtaEnBackOrder"
        Me.Text = "Consulta de Saldos de Clientes"
        Me.SSTab.ResumeLayout(False)
        Me.TabConsulta.ResumeLayout(False)
        Me.FrameConsultas.ResumeLayout(False)
        Me.FrameConsultas.PerformLayout()
        CType(Me.imgQR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SSTab As System.Windows.Forms.TabControl
    Friend WithEvents TabConsulta As System.Windows.Forms.TabPage
    Friend WithEvents FrameConsultas As System.Windows.Forms.GroupBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents DpFechaIni As System.Windows.Forms.DateTimePicker
    Private WithEvents BtnExporta_a_Excel As System.Windows.Forms.Button
    Private WithEvents cmdRefrescar As System.Windows.Forms.Button
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Private WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents BtnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents txtNombreCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboMoneda As System.Windows.Forms.ComboBox
    Friend WithEvents imgQR As System.Windows.Forms.PictureBox
    Friend WithEvents Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Friend WithEvents lbCanales As System.Windows.Forms.ListBox
    Friend WithEvents lbSegmentos As System.Windows.Forms.ListBox
    Friend WithEvents lbRegion As System.Windows.Forms.ListBox
    Friend WithEvents lbZonas As System.Windows.Forms.ListBox
    Friend WithEvents ChkSegmentos As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanales As System.Windows.Forms.CheckBox
    Friend WithEvents lbSucursales As System.Windows.Forms.ListBox
    Friend WithEvents ChkRegiones As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSucursales As System.Windows.Forms.CheckBox
    Friend WithEvents ChkZonas As System.Windows.Forms.CheckBox
    Friend WithEvents CboEstatusConsulta As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkEmpresas As CheckBox
    Friend WithEvents lbEmpresa As ListBox
    Friend WithEvents ColEmpresa As DataGridViewTextBoxColumn
    Friend WithEvents ColMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColMovtoPadre As DataGridViewTextBoxColumn
    Friend WithEvents ColSucursal As DataGridViewTextBoxColumn
    Friend WithEvents Col_dtFecha As DataGridViewTextBoxColumn
    Friend WithEvents ColTipo As DataGridViewTextBoxColumn
    Friend WithEvents ColPromesaDias As DataGridViewTextBoxColumn
    Friend WithEvents CoArticulo As DataGridViewTextBoxColumn
    Friend WithEvents ColDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents ColUM As DataGridViewTextBoxColumn
    Friend WithEvents ColCantidad As DataGridViewTextBoxColumn
    Friend WithEvents ColLitros As DataGridViewTextBoxColumn
    Friend WithEvents ColFactura As DataGridViewTextBoxColumn
    Friend WithEvents ColId_Vendedor As DataGridViewTextBoxColumn
    Friend WithEvents ColNomVendedor As DataGridViewTextBoxColumn
    Friend WithEvents ColId_Cliente As DataGridViewTextBoxColumn
    Friend WithEvents ColNomCliente As DataGridViewTextBoxColumn
    Friend WithEvents ColDivision As DataGridViewTextBoxColumn
    Friend WithEvents ColDepto As DataGridViewTextBoxColumn
    Friend WithEvents ColFamilia As DataGridViewTextBoxColumn
    Friend WithEvents colCOmentarios As DataGridViewTextBoxColumn
End Class
