Partial Public Class frmRececpionPedidos
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnBuscaOC = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnDesactualizar = New System.Windows.Forms.Button()
        Me.FrameAcciones = New System.Windows.Forms.GroupBox()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdConsultar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.TabConsulta = New System.Windows.Forms.TabPage()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdRefrescar = New System.Windows.Forms.Button()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.DpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.cboTipoMovimientoConsulta = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboUsuarios = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabCaptura = New System.Windows.Forms.TabPage()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.Id_GrupoPrecio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CboSucursalConsulta = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.CmdReporteResumido = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GridArti = New System.Windows.Forms.DataGridView()
        Me.BtnActualizar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdBuscaProvConsulta = New System.Windows.Forms.Button()
        Me.txtNomProveedorConsulta = New System.Windows.Forms.TextBox()
        Me.txtProveedorConsulta = New System.Windows.Forms.TextBox()
        Me.FrameVenta = New System.Windows.Forms.GroupBox()
        Me.txtComentarios = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtOC = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtConcepto = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cboSucursal = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.txtMovimiento = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtTotImporte = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtTotDescuentos = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtNombreProveedor = New System.Windows.Forms.TextBox()
        Me.TxtTotImpIva = New System.Windows.Forms.TextBox()
        Me.BtnBuscarProveedor = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TxtProovedor = New System.Windows.Forms.TextBox()
        Me.TxtTotSubTotal = New System.Windows.Forms.TextBox()
        Me.DpFecha = New System.Windows.Forms.DateTimePicker()
        Me.TxtTotRenglones = New System.Windows.Forms.TextBox()
        Me.TxtTotArticulos = New System.Windows.Forms.TextBox()
        Me.txtFolioOrigen = New System.Windows.Forms.TextBox()
        Me.txtOcConsulta = New System.Windows.Forms.TextBox()
        Me.txtMovimientoConsulta = New System.Windows.Forms.TextBox()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.CboDoctoOrigen = New System.Windows.Forms.ComboBox()
        Me.dpFechaDoctoOrigen = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ColRenglon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Articulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UnidadVta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Enviada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.recibida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pendiente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostoUnitario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImpIVA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Importe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PorcDscto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dscto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.subtotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Movimientodet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSuc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSuc1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCveSuc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCveSuc1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTieneBackOrder = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipoGenera = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolioOrigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipoMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolioAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPoliza = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColProveedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNombreProveedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRenglones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidadArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSubtotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImpIva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDescuento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImporte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabBackOrder = New System.Windows.Forms.TabPage()
        Me.FrameAcciones.SuspendLayout()
        Me.SSTab.SuspendLayout()
        Me.TabConsulta.SuspendLayout()
        Me.TabCaptura.SuspendLayout()
        Me.TabBackOrder.SuspendLayout()
        Me.FrameConsultas.SuspendLayout()
        Me.FrameVenta.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(758, 18)
        Me.Label46.Size = New System.Drawing.Size(117, 20)
        Me.Label46.Name = "Label46"
        Me.Label46.Text = "Fecha"
        Me.Label46.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(883, 46)
        Me.Label9.Size = New System.Drawing.Size(117, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Tipo"
        Me.Label9.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(508, 46)
        Me.Label3.Size = New System.Drawing.Size(117, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "O.C."
        Me.Label3.TabIndex = 12
        '
        'btnBuscaOC
        '
        Me.btnBuscaOC.Location = New System.Drawing.Point(758, 46)
        Me.btnBuscaOC.Size = New System.Drawing.Size(117, 22)
        Me.btnBuscaOC.Name = "btnBuscaOC"
        Me.btnBuscaOC.Text = "O.C."
        Me.btnBuscaOC.TabIndex = 14
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(758, 46)
        Me.Label18.Size = New System.Drawing.Size(117, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Movimiento"
        Me.Label18.TabIndex = 14
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(383, 74)
        Me.Label23.Size = New System.Drawing.Size(117, 20)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Folio origen"
        Me.Label23.TabIndex = 19
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(133, 74)
        Me.Label21.Size = New System.Drawing.Size(117, 20)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Docto. origen"
        Me.Label21.TabIndex = 17
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(633, 74)
        Me.Label24.Size = New System.Drawing.Size(117, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Fecha docto."
        Me.Label24.TabIndex = 21
        '
        'btnDesactualizar
        '
        Me.btnDesactualizar.Location = New System.Drawing.Point(652, 16)
        Me.btnDesactualizar.Size = New System.Drawing.Size(88, 36)
        Me.btnDesactualizar.Name = "btnDesactualizar"
        Me.btnDesactualizar.Text = "Desactualizar"
        Me.btnDesactualizar.TabIndex = 7
        '
        'FrameAcciones
        '
        Me.FrameAcciones.Dock = System.Windows.Forms.DockStyle.Top
        Me.FrameAcciones.Height = 56
        Me.FrameAcciones.Name = "FrameAcciones"
        Me.FrameAcciones.Text = "Acciones"
        Me.FrameAcciones.Controls.Add(Me.cmdNuevo)
        Me.FrameAcciones.Controls.Add(Me.cmdModificar)
        Me.FrameAcciones.Controls.Add(Me.cmdConsultar)
        Me.FrameAcciones.Controls.Add(Me.cmdEliminar)
        Me.FrameAcciones.Controls.Add(Me.CmdAceptar)
        Me.FrameAcciones.Controls.Add(Me.CmdCancela)
        Me.FrameAcciones.Controls.Add(Me.BtnActualizar)
        Me.FrameAcciones.Controls.Add(Me.btnDesactualizar)
        Me.FrameAcciones.Controls.Add(Me.CmdReporteResumido)
        Me.FrameAcciones.Controls.Add(Me.CmdSalir)
        Me.FrameAcciones.TabIndex = 0
        '
        'CmdSalir
        '
        Me.CmdSalir.Location = New System.Drawing.Point(836, 16)
        Me.CmdSalir.Size = New System.Drawing.Size(88, 36)
        Me.CmdSalir.Name = "CmdSalir"
        Me.CmdSalir.Text = "Salir"
        Me.CmdSalir.TabIndex = 9
        '
        'CmdCancela
        '
        Me.CmdCancela.Location = New System.Drawing.Point(468, 16)
        Me.CmdCancela.Size = New System.Drawing.Size(88, 36)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Text = "Cancelar"
        Me.CmdCancela.TabIndex = 5
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(376, 16)
        Me.CmdAceptar.Size = New System.Drawing.Size(88, 36)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.TabIndex = 4
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(284, 16)
        Me.cmdEliminar.Size = New System.Drawing.Size(88, 36)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Text = "Eliminar"
        Me.cmdEliminar.TabIndex = 3
        '
        'cmdConsultar
        '
        Me.cmdConsultar.Location = New System.Drawing.Point(192, 16)
        Me.cmdConsultar.Size = New System.Drawing.Size(88, 36)
        Me.cmdConsultar.Name = "cmdConsultar"
        Me.cmdConsultar.Text = "Consultar"
        Me.cmdConsultar.TabIndex = 2
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(100, 16)
        Me.cmdModificar.Size = New System.Drawing.Size(88, 36)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Text = "Modificar"
        Me.cmdModificar.TabIndex = 1
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(8, 16)
        Me.cmdNuevo.Size = New System.Drawing.Size(88, 36)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Text = "Nuevo"
        Me.cmdNuevo.TabIndex = 0
        '
        'SSTab
        '
        Me.SSTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SSTab.Name = "SSTab"
        Me.SSTab.Controls.Add(Me.TabConsulta)
        Me.SSTab.Controls.Add(Me.TabCaptura)
        Me.SSTab.Controls.Add(Me.TabBackOrder)
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.TabIndex = 1
        '
        'TabConsulta
        '
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Text = "Consulta"
        Me.TabConsulta.Controls.Add(Me.Grid)
        Me.TabConsulta.Controls.Add(Me.FrameConsultas)
        Me.TabConsulta.TabIndex = 0
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Dock = System.Windows.Forms.DockStyle.Top
        Me.FrameConsultas.Height = 110
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Text = "Filtros"
        Me.FrameConsultas.Controls.Add(Me.Label47)
        Me.FrameConsultas.Controls.Add(Me.CboSucursalConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label14)
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        Me.FrameConsultas.Controls.Add(Me.Label4)
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        Me.FrameConsultas.Controls.Add(Me.Label1)
        Me.FrameConsultas.Controls.Add(Me.cboTipoMovimientoConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label2)
        Me.FrameConsultas.Controls.Add(Me.CboUsuarios)
        Me.FrameConsultas.Controls.Add(Me.Label6)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label3)
        Me.FrameConsultas.Controls.Add(Me.txtOcConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label18)
        Me.FrameConsultas.Controls.Add(Me.txtMovimientoConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label5)
        Me.FrameConsultas.Controls.Add(Me.txtProveedorConsulta)
        Me.FrameConsultas.Controls.Add(Me.cmdBuscaProvConsulta)
        Me.FrameConsultas.Controls.Add(Me.txtNomProveedorConsulta)
        Me.FrameConsultas.Controls.Add(Me.cmdRefrescar)
        Me.FrameConsultas.Controls.Add(Me.BtnExportarAExcel)
        Me.FrameConsultas.Controls.Add(Me.Barra)
        Me.FrameConsultas.TabIndex = 0
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(633, 74)
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(117, 22)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Text = "Exportar"
        Me.BtnExportarAExcel.TabIndex = 21
        '
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(383, 46)
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(117, 22)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "ACTUALIZAD", "CANCELADO"})
        Me.CboEstatusConsulta.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(258, 46)
        Me.Label6.Size = New System.Drawing.Size(117, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Estatus"
        Me.Label6.TabIndex = 10
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(508, 74)
        Me.cmdRefrescar.Size = New System.Drawing.Size(117, 22)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Text = "Refrescar"
        Me.cmdRefrescar.TabIndex = 20
        '
        'Grid
        '
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.Name = "Grid"
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColTieneBackOrder, Me.ColSucursal, Me.ColMovimiento, Me.ColTipoGenera, Me.ColFolioOrigen, Me.ColTipoMovimiento, Me.ColFolioAlmacen, Me.ColEstatus, Me.ColFecha, Me.ColPoliza, Me.ColProveedor, Me.ColNombreProveedor, Me.ColConcepto, Me.ColRenglones, Me.ColCantidadArt, Me.ColSubtotal, Me.ColImpIva, Me.ColDescuento, Me.ColImporte, Me.ColFum, Me.ColId_Usuario})
        Me.Grid.ReadOnly = True
        Me.Grid.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(258, 18)
        Me.Label14.Size = New System.Drawing.Size(117, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Fecha inicial"
        Me.Label14.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(508, 18)
        Me.Label4.Size = New System.Drawing.Size(117, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Fecha final"
        Me.Label4.TabIndex = 4
        '
        'DpFechaFin
        '
        Me.DpFechaFin.Location = New System.Drawing.Point(633, 18)
        Me.DpFechaFin.Size = New System.Drawing.Size(117, 22)
        Me.DpFechaFin.Name = "DpFechaFin"
        Me.DpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DpFechaFin.TabIndex = 5
        '
        'DpFechaIni
        '
        Me.DpFechaIni.Location = New System.Drawing.Point(383, 18)
        Me.DpFechaIni.Size = New System.Drawing.Size(117, 22)
        Me.DpFechaIni.Name = "DpFechaIni"
        Me.DpFechaIni.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DpFechaIni.TabIndex = 3
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(758, 74)
        Me.Barra.Size = New System.Drawing.Size(117, 22)
        Me.Barra.Name = "Barra"
        Me.Barra.TabIndex = 22
        '
        'cboTipoMovimientoConsulta
        '
        Me.cboTipoMovimientoConsulta.Location = New System.Drawing.Point(883, 18)
        Me.cboTipoMovimientoConsulta.Size = New System.Drawing.Size(117, 22)
        Me.cboTipoMovimientoConsulta.Name = "cboTipoMovimientoConsulta"
        Me.cboTipoMovimientoConsulta.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(758, 18)
        Me.Label1.Size = New System.Drawing.Size(117, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Tipo"
        Me.Label1.TabIndex = 6
        '
        'CboUsuarios
        '
        Me.CboUsuarios.Location = New System.Drawing.Point(133, 46)
        Me.CboUsuarios.Size = New System.Drawing.Size(117, 22)
        Me.CboUsuarios.Name = "CboUsuarios"
        Me.CboUsuarios.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Size = New System.Drawing.Size(117, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Usuario"
        Me.Label2.TabIndex = 8
        '
        'TabCaptura
        '
        Me.TabCaptura.Name = "TabCaptura"
        Me.TabCaptura.Text = "Captura"
        Me.TabCaptura.Controls.Add(Me.GridArti)
        Me.TabCaptura.Controls.Add(Me.GroupBox1)
        Me.TabCaptura.Controls.Add(Me.FrameVenta)
        Me.TabCaptura.TabIndex = 1
        '
        'CboSucursalConsulta
        '
        Me.CboSucursalConsulta.Location = New System.Drawing.Point(133, 18)
        Me.CboSucursalConsulta.Size = New System.Drawing.Size(117, 22)
        Me.CboSucursalConsulta.Name = "CboSucursalConsulta"
        Me.CboSucursalConsulta.TabIndex = 1
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 18)
        Me.Label47.Size = New System.Drawing.Size(117, 20)
        Me.Label47.Name = "Label47"
        Me.Label47.Text = "Sucursal"
        Me.Label47.TabIndex = 0
        '
        'CmdReporteResumido
        '
        Me.CmdReporteResumido.Location = New System.Drawing.Point(744, 16)
        Me.CmdReporteResumido.Size = New System.Drawing.Size(88, 36)
        Me.CmdReporteResumido.Name = "CmdReporteResumido"
        Me.CmdReporteResumido.Text = "Imprimir"
        Me.CmdReporteResumido.TabIndex = 8
        '
        'GridArti
        '
        Me.GridArti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridArti.Name = "GridArti"
        Me.GridArti.AllowUserToAddRows = False
        Me.GridArti.AllowUserToDeleteRows = False
        Me.GridArti.AutoGenerateColumns = False
        Me.GridArti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridArti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColRenglon, Me.Articulo, Me.Descripcion, Me.UnidadVta, Me.Enviada, Me.recibida, Me.Pendiente, Me.CostoUnitario, Me.iva, Me.ImpIVA, Me.Importe, Me.PorcDscto, Me.Dscto, Me.subtotal, Me.Movimientodet, Me.ColSuc, Me.ColSuc1, Me.ColCveSuc, Me.ColCveSuc1, Me.Id_GrupoPrecio})
        Me.GridArti.TabIndex = 2
        '
        'BtnActualizar
        '
        Me.BtnActualizar.Location = New System.Drawing.Point(560, 16)
        Me.BtnActualizar.Size = New System.Drawing.Size(88, 36)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Text = "Actualizar"
        Me.BtnActualizar.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 74)
        Me.Label5.Size = New System.Drawing.Size(117, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Proveedor"
        Me.Label5.TabIndex = 16
        '
        'cmdBuscaProvConsulta
        '
        Me.cmdBuscaProvConsulta.Location = New System.Drawing.Point(258, 74)
        Me.cmdBuscaProvConsulta.Size = New System.Drawing.Size(117, 22)
        Me.cmdBuscaProvConsulta.Name = "cmdBuscaProvConsulta"
        Me.cmdBuscaProvConsulta.Text = "..."
        Me.cmdBuscaProvConsulta.TabIndex = 18
        '
        'txtNomProveedorConsulta
        '
        Me.txtNomProveedorConsulta.Location = New System.Drawing.Point(383, 74)
        Me.txtNomProveedorConsulta.Size = New System.Drawing.Size(117, 22)
        Me.txtNomProveedorConsulta.Name = "txtNomProveedorConsulta"
        Me.txtNomProveedorConsulta.TabIndex = 19
        '
        'txtProveedorConsulta
        '
        Me.txtProveedorConsulta.Location = New System.Drawing.Point(133, 74)
        Me.txtProveedorConsulta.Size = New System.Drawing.Size(117, 22)
        Me.txtProveedorConsulta.Name = "txtProveedorConsulta"
        Me.txtProveedorConsulta.TabIndex = 17
        '
        'FrameVenta
        '
        Me.FrameVenta.Dock = System.Windows.Forms.DockStyle.Top
        Me.FrameVenta.Height = 150
        Me.FrameVenta.Name = "FrameVenta"
        Me.FrameVenta.Text = "Datos"
        Me.FrameVenta.Controls.Add(Me.Label27)
        Me.FrameVenta.Controls.Add(Me.cboSucursal)
        Me.FrameVenta.Controls.Add(Me.Label34)
        Me.FrameVenta.Controls.Add(Me.txtMovimiento)
        Me.FrameVenta.Controls.Add(Me.Label36)
        Me.FrameVenta.Controls.Add(Me.txtFolio)
        Me.FrameVenta.Controls.Add(Me.Label46)
        Me.FrameVenta.Controls.Add(Me.DpFecha)
        Me.FrameVenta.Controls.Add(Me.Label45)
        Me.FrameVenta.Controls.Add(Me.TxtProovedor)
        Me.FrameVenta.Controls.Add(Me.BtnBuscarProveedor)
        Me.FrameVenta.Controls.Add(Me.TxtNombreProveedor)
        Me.FrameVenta.Controls.Add(Me.Label41)
        Me.FrameVenta.Controls.Add(Me.txtOC)
        Me.FrameVenta.Controls.Add(Me.btnBuscaOC)
        Me.FrameVenta.Controls.Add(Me.Label9)
        Me.FrameVenta.Controls.Add(Me.txtTipo)
        Me.FrameVenta.Controls.Add(Me.Label21)
        Me.FrameVenta.Controls.Add(Me.CboDoctoOrigen)
        Me.FrameVenta.Controls.Add(Me.Label23)
        Me.FrameVenta.Controls.Add(Me.txtFolioOrigen)
        Me.FrameVenta.Controls.Add(Me.Label24)
        Me.FrameVenta.Controls.Add(Me.dpFechaDoctoOrigen)
        Me.FrameVenta.Controls.Add(Me.Label37)
        Me.FrameVenta.Controls.Add(Me.TxtConcepto)
        Me.FrameVenta.Controls.Add(Me.Label8)
        Me.FrameVenta.Controls.Add(Me.txtComentarios)
        Me.FrameVenta.TabIndex = 0
        '
        'txtComentarios
        '
        Me.txtComentarios.Location = New System.Drawing.Point(258, 102)
        Me.txtComentarios.Size = New System.Drawing.Size(117, 22)
        Me.txtComentarios.Name = "txtComentarios"
        Me.txtComentarios.TabIndex = 26
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(133, 102)
        Me.Label8.Size = New System.Drawing.Size(117, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Comentarios"
        Me.Label8.TabIndex = 25
        '
        'txtOC
        '
        Me.txtOC.Location = New System.Drawing.Point(633, 46)
        Me.txtOC.Size = New System.Drawing.Size(117, 22)
        Me.txtOC.Name = "txtOC"
        Me.txtOC.TabIndex = 13
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(508, 46)
        Me.Label41.Size = New System.Drawing.Size(117, 20)
        Me.Label41.Name = "Label41"
        Me.Label41.Text = "Orden de compra"
        Me.Label41.TabIndex = 12
        '
        'TxtConcepto
        '
        Me.TxtConcepto.Location = New System.Drawing.Point(8, 102)
        Me.TxtConcepto.Size = New System.Drawing.Size(117, 22)
        Me.TxtConcepto.Name = "TxtConcepto"
        Me.TxtConcepto.TabIndex = 24
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(883, 74)
        Me.Label37.Size = New System.Drawing.Size(117, 20)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "Concepto"
        Me.Label37.TabIndex = 23
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(508, 18)
        Me.Label36.Size = New System.Drawing.Size(117, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "Folio"
        Me.Label36.TabIndex = 4
        '
        'cboSucursal
        '
        Me.cboSucursal.Location = New System.Drawing.Point(133, 18)
        Me.cboSucursal.Size = New System.Drawing.Size(117, 22)
        Me.cboSucursal.Name = "cboSucursal"
        Me.cboSucursal.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 18)
        Me.Label27.Size = New System.Drawing.Size(117, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Sucursal"
        Me.Label27.TabIndex = 0
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(633, 18)
        Me.txtFolio.Size = New System.Drawing.Size(117, 22)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.TabIndex = 5
        '
        'txtMovimiento
        '
        Me.txtMovimiento.Location = New System.Drawing.Point(383, 18)
        Me.txtMovimiento.Size = New System.Drawing.Size(117, 22)
        Me.txtMovimiento.Name = "txtMovimiento"
        Me.txtMovimiento.TabIndex = 3
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(258, 18)
        Me.Label34.Size = New System.Drawing.Size(117, 20)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "Movimiento"
        Me.Label34.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 18)
        Me.Label20.Size = New System.Drawing.Size(117, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Renglones"
        Me.Label20.TabIndex = 0
        '
        'txtTotImporte
        '
        Me.txtTotImporte.Location = New System.Drawing.Point(133, 46)
        Me.txtTotImporte.Size = New System.Drawing.Size(117, 22)
        Me.txtTotImporte.Name = "txtTotImporte"
        Me.txtTotImporte.TabIndex = 9
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(508, 18)
        Me.Label43.Size = New System.Drawing.Size(117, 20)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Subtotal / Dscto."
        Me.Label43.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(258, 18)
        Me.Label19.Size = New System.Drawing.Size(117, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Artículos"
        Me.Label19.TabIndex = 2
        '
        'txtTotDescuentos
        '
        Me.txtTotDescuentos.Location = New System.Drawing.Point(758, 18)
        Me.txtTotDescuentos.Size = New System.Drawing.Size(117, 22)
        Me.txtTotDescuentos.Name = "txtTotDescuentos"
        Me.txtTotDescuentos.TabIndex = 6
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(883, 18)
        Me.Label44.Size = New System.Drawing.Size(117, 20)
        Me.Label44.Name = "Label44"
        Me.Label44.Text = "IVA / Importe"
        Me.Label44.TabIndex = 7
        '
        'TxtNombreProveedor
        '
        Me.TxtNombreProveedor.Location = New System.Drawing.Point(383, 46)
        Me.TxtNombreProveedor.Size = New System.Drawing.Size(117, 22)
        Me.TxtNombreProveedor.Name = "TxtNombreProveedor"
        Me.TxtNombreProveedor.TabIndex = 11
        '
        'TxtTotImpIva
        '
        Me.TxtTotImpIva.Location = New System.Drawing.Point(8, 46)
        Me.TxtTotImpIva.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotImpIva.Name = "TxtTotImpIva"
        Me.TxtTotImpIva.TabIndex = 8
        '
        'BtnBuscarProveedor
        '
        Me.BtnBuscarProveedor.Location = New System.Drawing.Point(258, 46)
        Me.BtnBuscarProveedor.Size = New System.Drawing.Size(117, 22)
        Me.BtnBuscarProveedor.Name = "BtnBuscarProveedor"
        Me.BtnBuscarProveedor.Text = "..."
        Me.BtnBuscarProveedor.TabIndex = 10
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(8, 46)
        Me.Label45.Size = New System.Drawing.Size(117, 20)
        Me.Label45.Name = "Label45"
        Me.Label45.Text = "Proveedor"
        Me.Label45.TabIndex = 8
        '
        'TxtProovedor
        '
        Me.TxtProovedor.Location = New System.Drawing.Point(133, 46)
        Me.TxtProovedor.Size = New System.Drawing.Size(117, 22)
        Me.TxtProovedor.Name = "TxtProovedor"
        Me.TxtProovedor.TabIndex = 9
        '
        'TxtTotSubTotal
        '
        Me.TxtTotSubTotal.Location = New System.Drawing.Point(633, 18)
        Me.TxtTotSubTotal.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotSubTotal.Name = "TxtTotSubTotal"
        Me.TxtTotSubTotal.TabIndex = 5
        '
        'DpFecha
        '
        Me.DpFecha.Location = New System.Drawing.Point(883, 18)
        Me.DpFecha.Size = New System.Drawing.Size(117, 22)
        Me.DpFecha.Name = "DpFecha"
        Me.DpFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DpFecha.TabIndex = 7
        '
        'TxtTotRenglones
        '
        Me.TxtTotRenglones.Location = New System.Drawing.Point(133, 18)
        Me.TxtTotRenglones.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotRenglones.Name = "TxtTotRenglones"
        Me.TxtTotRenglones.TabIndex = 1
        '
        'TxtTotArticulos
        '
        Me.TxtTotArticulos.Location = New System.Drawing.Point(383, 18)
        Me.TxtTotArticulos.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotArticulos.Name = "TxtTotArticulos"
        Me.TxtTotArticulos.TabIndex = 3
        '
        'txtFolioOrigen
        '
        Me.txtFolioOrigen.Location = New System.Drawing.Point(508, 74)
        Me.txtFolioOrigen.Size = New System.Drawing.Size(117, 22)
        Me.txtFolioOrigen.Name = "txtFolioOrigen"
        Me.txtFolioOrigen.TabIndex = 20
        '
        'txtOcConsulta
        '
        Me.txtOcConsulta.Location = New System.Drawing.Point(633, 46)
        Me.txtOcConsulta.Size = New System.Drawing.Size(117, 22)
        Me.txtOcConsulta.Name = "txtOcConsulta"
        Me.txtOcConsulta.TabIndex = 13
        '
        'txtMovimientoConsulta
        '
        Me.txtMovimientoConsulta.Location = New System.Drawing.Point(883, 46)
        Me.txtMovimientoConsulta.Size = New System.Drawing.Size(117, 22)
        Me.txtMovimientoConsulta.Name = "txtMovimientoConsulta"
        Me.txtMovimientoConsulta.TabIndex = 15
        '
        'txtTipo
        '
        Me.txtTipo.Location = New System.Drawing.Point(8, 74)
        Me.txtTipo.Size = New System.Drawing.Size(117, 22)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.TabIndex = 16
        '
        'CboDoctoOrigen
        '
        Me.CboDoctoOrigen.Location = New System.Drawing.Point(258, 74)
        Me.CboDoctoOrigen.Size = New System.Drawing.Size(117, 22)
        Me.CboDoctoOrigen.Name = "CboDoctoOrigen"
        Me.CboDoctoOrigen.TabIndex = 18
        '
        'dpFechaDoctoOrigen
        '
        Me.dpFechaDoctoOrigen.Location = New System.Drawing.Point(758, 74)
        Me.dpFechaDoctoOrigen.Size = New System.Drawing.Size(117, 22)
        Me.dpFechaDoctoOrigen.Name = "dpFechaDoctoOrigen"
        Me.dpFechaDoctoOrigen.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dpFechaDoctoOrigen.TabIndex = 22
        '
        'GroupBox1
        '
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Height = 70
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "Totales"
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TxtTotRenglones)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.TxtTotArticulos)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.TxtTotSubTotal)
        Me.GroupBox1.Controls.Add(Me.txtTotDescuentos)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.TxtTotImpIva)
        Me.GroupBox1.Controls.Add(Me.txtTotImporte)
        Me.GroupBox1.TabIndex = 1
        '
        'TabBackOrder
        '
        Me.TabBackOrder.Name = "TabBackOrder"
        Me.TabBackOrder.Text = "Back order"
        Me.TabBackOrder.TabIndex = 2
        '
        'ColRenglon
        '
        Me.ColRenglon.DataPropertyName = "Renglon"
        Me.ColRenglon.HeaderText = "Renglón"
        Me.ColRenglon.Name = "ColRenglon"
        Me.ColRenglon.ReadOnly = True
        '
        'Articulo
        '
        Me.Articulo.DataPropertyName = "Articulo"
        Me.Articulo.HeaderText = "Artículo"
        Me.Articulo.Name = "Articulo"
        Me.Articulo.ReadOnly = True
        '
        'Descripcion
        '
        Me.Descripcion.DataPropertyName = "Descripcion"
        Me.Descripcion.HeaderText = "Descripción"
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
        Me.Enviada.HeaderText = "Pedida"
        Me.Enviada.Name = "Enviada"
        Me.Enviada.ReadOnly = True
        '
        'recibida
        '
        Me.recibida.DataPropertyName = "recibida"
        Me.recibida.HeaderText = "Recibida"
        Me.recibida.Name = "Recibida"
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
        Me.iva.Name = "iva"
        Me.iva.ReadOnly = True
        '
        'ImpIVA
        '
        Me.ImpIVA.DataPropertyName = "impiva"
        Me.ImpIVA.HeaderText = "IVA"
        Me.ImpIVA.Name = "ImpIVA"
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
        Me.PorcDscto.HeaderText = "% Dscto."
        Me.PorcDscto.Name = "PorcDscto"
        Me.PorcDscto.ReadOnly = True
        '
        'Dscto
        '
        Me.Dscto.DataPropertyName = "dscto"
        Me.Dscto.HeaderText = "Dscto."
        Me.Dscto.Name = "Dscto"
        Me.Dscto.ReadOnly = True
        '
        'subtotal
        '
        Me.subtotal.DataPropertyName = "subtotal"
        Me.subtotal.HeaderText = "Subtotal"
        Me.subtotal.Name = "subtotal"
        Me.subtotal.ReadOnly = True
        '
        'Movimientodet
        '
        Me.Movimientodet.DataPropertyName = "Movimiento"
        Me.Movimientodet.HeaderText = "Movimiento"
        Me.Movimientodet.Name = "Movimientodet"
        Me.Movimientodet.ReadOnly = True
        Me.Movimientodet.Visible = False
        '
        'ColSuc
        '
        Me.ColSuc.DataPropertyName = "Id_Sucursal"
        Me.ColSuc.HeaderText = "Sucursal"
        Me.ColSuc.Name = "ColSuc"
        Me.ColSuc.ReadOnly = True
        Me.ColSuc.Visible = False
        '
        'ColSuc1
        '
        Me.ColSuc1.DataPropertyName = "Id_Sucursal1"
        Me.ColSuc1.HeaderText = "Sucursal 1"
        Me.ColSuc1.Name = "ColSuc1"
        Me.ColSuc1.ReadOnly = True
        Me.ColSuc1.Visible = False
        '
        'ColCveSuc
        '
        Me.ColCveSuc.DataPropertyName = "Cve_sucursal"
        Me.ColCveSuc.HeaderText = "Cve. suc."
        Me.ColCveSuc.Name = "ColCveSuc"
        Me.ColCveSuc.ReadOnly = True
        Me.ColCveSuc.Visible = False
        '
        'ColCveSuc1
        '
        Me.ColCveSuc1.DataPropertyName = "Cve_sucursal1"
        Me.ColCveSuc1.HeaderText = "Cve. suc. 1"
        Me.ColCveSuc1.Name = "ColCveSuc1"
        Me.ColCveSuc1.ReadOnly = True
        Me.ColCveSuc1.Visible = False
        '
        'Id_GrupoPrecio
        '
        Me.Id_GrupoPrecio.HeaderText = "Grupo precio"
        Me.Id_GrupoPrecio.Name = "Id_GrupoPrecio"
        Me.Id_GrupoPrecio.ReadOnly = True
        Me.Id_GrupoPrecio.Visible = False
        '
        'ColTieneBackOrder
        '
        Me.ColTieneBackOrder.HeaderText = "B.O."
        Me.ColTieneBackOrder.Name = "ColTieneBackOrder"
        Me.ColTieneBackOrder.ReadOnly = True
        '
        'ColSucursal
        '
        Me.ColSucursal.HeaderText = "Sucursal"
        Me.ColSucursal.Name = "ColSucursal"
        Me.ColSucursal.ReadOnly = True
        '
        'ColMovimiento
        '
        Me.ColMovimiento.HeaderText = "Movimiento"
        Me.ColMovimiento.Name = "ColMovimiento"
        Me.ColMovimiento.ReadOnly = True
        '
        'ColTipoGenera
        '
        Me.ColTipoGenera.HeaderText = "Origen"
        Me.ColTipoGenera.Name = "ColTipoGenera"
        Me.ColTipoGenera.ReadOnly = True
        '
        'ColFolioOrigen
        '
        Me.ColFolioOrigen.HeaderText = "Folio origen"
        Me.ColFolioOrigen.Name = "ColFolioOrigen"
        Me.ColFolioOrigen.ReadOnly = True
        '
        'ColTipoMovimiento
        '
        Me.ColTipoMovimiento.HeaderText = "Tipo"
        Me.ColTipoMovimiento.Name = "ColTipoMovimiento"
        Me.ColTipoMovimiento.ReadOnly = True
        '
        'ColFolioAlmacen
        '
        Me.ColFolioAlmacen.HeaderText = "Folio"
        Me.ColFolioAlmacen.Name = "ColFolioAlmacen"
        Me.ColFolioAlmacen.ReadOnly = True
        '
        'ColEstatus
        '
        Me.ColEstatus.HeaderText = "Estatus"
        Me.ColEstatus.Name = "ColEstatus"
        Me.ColEstatus.ReadOnly = True
        '
        'ColFecha
        '
        Me.ColFecha.HeaderText = "Fecha"
        Me.ColFecha.Name = "ColFecha"
        Me.ColFecha.ReadOnly = True
        '
        'ColPoliza
        '
        Me.ColPoliza.HeaderText = "Póliza"
        Me.ColPoliza.Name = "ColPoliza"
        Me.ColPoliza.ReadOnly = True
        '
        'ColProveedor
        '
        Me.ColProveedor.HeaderText = "Proveedor"
        Me.ColProveedor.Name = "ColProveedor"
        Me.ColProveedor.ReadOnly = True
        '
        'ColNombreProveedor
        '
        Me.ColNombreProveedor.HeaderText = "Nombre"
        Me.ColNombreProveedor.Name = "ColNombreProveedor"
        Me.ColNombreProveedor.ReadOnly = True
        '
        'ColConcepto
        '
        Me.ColConcepto.HeaderText = "Concepto"
        Me.ColConcepto.Name = "ColConcepto"
        Me.ColConcepto.ReadOnly = True
        '
        'ColRenglones
        '
        Me.ColRenglones.HeaderText = "Renglones"
        Me.ColRenglones.Name = "ColRenglones"
        Me.ColRenglones.ReadOnly = True
        '
        'ColCantidadArt
        '
        Me.ColCantidadArt.HeaderText = "Artículos"
        Me.ColCantidadArt.Name = "ColCantidadArt"
        Me.ColCantidadArt.ReadOnly = True
        '
        'ColSubtotal
        '
        Me.ColSubtotal.HeaderText = "Subtotal"
        Me.ColSubtotal.Name = "ColSubtotal"
        Me.ColSubtotal.ReadOnly = True
        '
        'ColImpIva
        '
        Me.ColImpIva.HeaderText = "IVA"
        Me.ColImpIva.Name = "ColImpIva"
        Me.ColImpIva.ReadOnly = True
        '
        'ColDescuento
        '
        Me.ColDescuento.HeaderText = "Descuento"
        Me.ColDescuento.Name = "ColDescuento"
        Me.ColDescuento.ReadOnly = True
        '
        'ColImporte
        '
        Me.ColImporte.HeaderText = "Importe"
        Me.ColImporte.Name = "ColImporte"
        Me.ColImporte.ReadOnly = True
        '
        'ColFum
        '
        Me.ColFum.HeaderText = "Últ. modif."
        Me.ColFum.Name = "ColFum"
        Me.ColFum.ReadOnly = True
        '
        'ColId_Usuario
        '
        Me.ColId_Usuario.HeaderText = "Usuario"
        Me.ColId_Usuario.Name = "ColId_Usuario"
        Me.ColId_Usuario.ReadOnly = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Excel (*.xlsx)|*.xlsx"
        '
        'frmRececpionPedidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 660)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.FrameAcciones)
        Me.Name = "frmRececpionPedidos"
        Me.Text = "Recepción de pedidos"
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.FrameVenta.ResumeLayout(False)
        Me.FrameConsultas.ResumeLayout(False)
        Me.TabBackOrder.ResumeLayout(False)
        Me.TabCaptura.ResumeLayout(False)
        Me.TabConsulta.ResumeLayout(False)
        Me.SSTab.ResumeLayout(False)
        Me.FrameAcciones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
