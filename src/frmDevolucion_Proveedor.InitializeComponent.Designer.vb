Partial Public Class frmDevolucion_Proveedor
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtOcConsulta = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdBuscaProvConsulta = New System.Windows.Forms.Button()
        Me.txtNomProveedorConsulta = New System.Windows.Forms.TextBox()
        Me.txtProveedorConsulta = New System.Windows.Forms.TextBox()
        Me.BtnActualizar = New System.Windows.Forms.Button()
        Me.CmdReporteResumido = New System.Windows.Forms.Button()
        Me.BtnExportarAExcel = New System.Windows.Forms.Button()
        Me.CboSucursalConsulta = New System.Windows.Forms.ComboBox()
        Me.CboUsuarios = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.DpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.CboEstatusConsulta = New System.Windows.Forms.ComboBox()
        Me.cmdRefrescar = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Barra = New System.Windows.Forms.ProgressBar()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.CodigoArticulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRenglon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UnidadVta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantRecPed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDevuelto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Costo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColIva = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImporteFact = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImporteDevPro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImpuestoRecPed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColImpuestoDevPro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPorcDscto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSubtotalRecPed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSubTotalDevPro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDsctoRecPed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDsctoDevPro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimientoRecPed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimientoDevPro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboEstatusProveedor = New System.Windows.Forms.ComboBox()
        Me.ColSucursal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipoMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolioAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipoGenera = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMovimientoOrigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFolioOrigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.FrameVenta = New System.Windows.Forms.GroupBox()
        Me.TxtConceptoRecPed = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.lblTipoDocto = New System.Windows.Forms.Label()
        Me.txtMovimiento = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtTotImporteFact = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtTotDescuentosFact = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtNombreProveedor = New System.Windows.Forms.TextBox()
        Me.TxtTotImpIvaFact = New System.Windows.Forms.TextBox()
        Me.BtnBuscarProveedor = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TxtProovedor = New System.Windows.Forms.TextBox()
        Me.TxtTotSubTotalFact = New System.Windows.Forms.TextBox()
        Me.DpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtTotRenglonesFact = New System.Windows.Forms.TextBox()
        Me.TxtTotArticulosFact = New System.Windows.Forms.TextBox()
        Me.Reporte = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Me.FrameConsultas = New System.Windows.Forms.GroupBox()
        Me.TabConsulta = New System.Windows.Forms.TabPage()
        Me.FrameAcciones = New System.Windows.Forms.GroupBox()
        Me.CmdSalir = New System.Windows.Forms.Button()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdConsultar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.TabCaptura = New System.Windows.Forms.TabPage()
        Me.GridArti = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtTotImporte = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtTotDescuentos = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtTotImpIva = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtTotSubTotal = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtTotArticulos = New System.Windows.Forms.TextBox()
        Me.TxtTotRenglones = New System.Windows.Forms.TextBox()
        Me.TxtConcepto = New System.Windows.Forms.TextBox()
        Me.btnSelRecPed = New System.Windows.Forms.Button()
        Me.txtFolioRecPed = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dpFechaFactura = New System.Windows.Forms.DateTimePicker()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtMovimientoRecPed = New System.Windows.Forms.TextBox()
        Me.imgQR = New System.Windows.Forms.PictureBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnDesactualizar = New System.Windows.Forms.Button()
        Me.txtMovimientoConsulta = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FrameAcciones.SuspendLayout()
        Me.SSTab.SuspendLayout()
        Me.TabConsulta.SuspendLayout()
        Me.TabCaptura.SuspendLayout()
        Me.FrameConsultas.SuspendLayout()
        Me.FrameVenta.SuspendLayout()
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(508, 46)
        Me.Label4.Size = New System.Drawing.Size(117, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "O.C."
        Me.Label4.TabIndex = 12
        '
        'txtOcConsulta
        '
        Me.txtOcConsulta.Location = New System.Drawing.Point(633, 46)
        Me.txtOcConsulta.Size = New System.Drawing.Size(117, 22)
        Me.txtOcConsulta.Name = "txtOcConsulta"
        Me.txtOcConsulta.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 74)
        Me.Label6.Size = New System.Drawing.Size(117, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Proveedor"
        Me.Label6.TabIndex = 16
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
        'BtnActualizar
        '
        Me.BtnActualizar.Location = New System.Drawing.Point(560, 16)
        Me.BtnActualizar.Size = New System.Drawing.Size(88, 36)
        Me.BtnActualizar.Name = "BtnActualizar"
        Me.BtnActualizar.Text = "Actualizar"
        Me.BtnActualizar.TabIndex = 6
        '
        'CmdReporteResumido
        '
        Me.CmdReporteResumido.Location = New System.Drawing.Point(744, 16)
        Me.CmdReporteResumido.Size = New System.Drawing.Size(88, 36)
        Me.CmdReporteResumido.Name = "CmdReporteResumido"
        Me.CmdReporteResumido.Text = "Imprimir"
        Me.CmdReporteResumido.TabIndex = 8
        '
        'BtnExportarAExcel
        '
        Me.BtnExportarAExcel.Location = New System.Drawing.Point(633, 74)
        Me.BtnExportarAExcel.Size = New System.Drawing.Size(117, 22)
        Me.BtnExportarAExcel.Name = "BtnExportarAExcel"
        Me.BtnExportarAExcel.Text = "Exportar"
        Me.BtnExportarAExcel.TabIndex = 21
        '
        'CboSucursalConsulta
        '
        Me.CboSucursalConsulta.Location = New System.Drawing.Point(133, 18)
        Me.CboSucursalConsulta.Size = New System.Drawing.Size(117, 22)
        Me.CboSucursalConsulta.Name = "CboSucursalConsulta"
        Me.CboSucursalConsulta.TabIndex = 1
        '
        'CboUsuarios
        '
        Me.CboUsuarios.Location = New System.Drawing.Point(883, 18)
        Me.CboUsuarios.Size = New System.Drawing.Size(117, 22)
        Me.CboUsuarios.Name = "CboUsuarios"
        Me.CboUsuarios.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(758, 18)
        Me.Label14.Size = New System.Drawing.Size(117, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Usuario"
        Me.Label14.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 46)
        Me.Label8.Size = New System.Drawing.Size(117, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Estatus"
        Me.Label8.TabIndex = 8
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
        'CboEstatusConsulta
        '
        Me.CboEstatusConsulta.Location = New System.Drawing.Point(133, 46)
        Me.CboEstatusConsulta.Size = New System.Drawing.Size(117, 22)
        Me.CboEstatusConsulta.Name = "CboEstatusConsulta"
        Me.CboEstatusConsulta.Items.AddRange(New Object() {"TODOS", "CAPTURA", "ACTUALIZAD", "CANCELADO"})
        Me.CboEstatusConsulta.TabIndex = 9
        '
        'cmdRefrescar
        '
        Me.cmdRefrescar.Location = New System.Drawing.Point(508, 74)
        Me.cmdRefrescar.Size = New System.Drawing.Size(117, 22)
        Me.cmdRefrescar.Name = "cmdRefrescar"
        Me.cmdRefrescar.Text = "Refrescar"
        Me.cmdRefrescar.TabIndex = 20
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 18)
        Me.Label47.Size = New System.Drawing.Size(117, 20)
        Me.Label47.Name = "Label47"
        Me.Label47.Text = "Sucursal"
        Me.Label47.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(258, 18)
        Me.Label10.Size = New System.Drawing.Size(117, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Fecha inicial"
        Me.Label10.TabIndex = 2
        '
        'Barra
        '
        Me.Barra.Location = New System.Drawing.Point(758, 74)
        Me.Barra.Size = New System.Drawing.Size(117, 22)
        Me.Barra.Name = "Barra"
        Me.Barra.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(508, 18)
        Me.Label11.Size = New System.Drawing.Size(117, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Fecha final"
        Me.Label11.TabIndex = 4
        '
        'Grid
        '
        Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid.Name = "Grid"
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColSucursal, Me.ColTipoMovimiento, Me.ColMovimiento, Me.ColFolioAlmacen, Me.ColTipoGenera, Me.ColMovimientoOrigen, Me.ColFolioOrigen, Me.ColEstatus, Me.ColFecha, Me.ColPoliza, Me.ColProveedor, Me.ColNombreProveedor, Me.ColConcepto, Me.ColRenglones, Me.ColCantidadArt, Me.ColSubtotal, Me.ColImpIva, Me.ColDescuento, Me.ColImporte, Me.ColFum, Me.ColId_Usuario})
        Me.Grid.ReadOnly = True
        Me.Grid.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(258, 46)
        Me.Label3.Size = New System.Drawing.Size(117, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Estatus prov."
        Me.Label3.TabIndex = 10
        '
        'CboEstatusProveedor
        '
        Me.CboEstatusProveedor.Location = New System.Drawing.Point(383, 46)
        Me.CboEstatusProveedor.Size = New System.Drawing.Size(117, 22)
        Me.CboEstatusProveedor.Name = "CboEstatusProveedor"
        Me.CboEstatusProveedor.Items.AddRange(New Object() {"TODOS", "CAPTURA", "NORMAL", "CANCELADO"})
        Me.CboEstatusProveedor.TabIndex = 11
        '
        'FrameVenta
        '
        Me.FrameVenta.Dock = System.Windows.Forms.DockStyle.Top
        Me.FrameVenta.Height = 200
        Me.FrameVenta.Name = "FrameVenta"
        Me.FrameVenta.Text = "Datos"
        Me.FrameVenta.Controls.Add(Me.Label34)
        Me.FrameVenta.Controls.Add(Me.txtMovimiento)
        Me.FrameVenta.Controls.Add(Me.lblTipoDocto)
        Me.FrameVenta.Controls.Add(Me.txtSerie)
        Me.FrameVenta.Controls.Add(Me.Label36)
        Me.FrameVenta.Controls.Add(Me.txtFolio)
        Me.FrameVenta.Controls.Add(Me.Label46)
        Me.FrameVenta.Controls.Add(Me.DpFecha)
        Me.FrameVenta.Controls.Add(Me.Label45)
        Me.FrameVenta.Controls.Add(Me.TxtProovedor)
        Me.FrameVenta.Controls.Add(Me.BtnBuscarProveedor)
        Me.FrameVenta.Controls.Add(Me.TxtNombreProveedor)
        Me.FrameVenta.Controls.Add(Me.Label37)
        Me.FrameVenta.Controls.Add(Me.TxtConcepto)
        Me.FrameVenta.Controls.Add(Me.Label1)
        Me.FrameVenta.Controls.Add(Me.txtMovimientoRecPed)
        Me.FrameVenta.Controls.Add(Me.btnSelRecPed)
        Me.FrameVenta.Controls.Add(Me.Label30)
        Me.FrameVenta.Controls.Add(Me.txtFolioRecPed)
        Me.FrameVenta.Controls.Add(Me.Label9)
        Me.FrameVenta.Controls.Add(Me.dpFechaFactura)
        Me.FrameVenta.Controls.Add(Me.Label5)
        Me.FrameVenta.Controls.Add(Me.TxtConceptoRecPed)
        Me.FrameVenta.Controls.Add(Me.imgQR)
        Me.FrameVenta.Controls.Add(Me.Label20)
        Me.FrameVenta.Controls.Add(Me.TxtTotRenglonesFact)
        Me.FrameVenta.Controls.Add(Me.Label19)
        Me.FrameVenta.Controls.Add(Me.TxtTotArticulosFact)
        Me.FrameVenta.Controls.Add(Me.Label43)
        Me.FrameVenta.Controls.Add(Me.TxtTotSubTotalFact)
        Me.FrameVenta.Controls.Add(Me.txtTotDescuentosFact)
        Me.FrameVenta.Controls.Add(Me.Label44)
        Me.FrameVenta.Controls.Add(Me.TxtTotImpIvaFact)
        Me.FrameVenta.Controls.Add(Me.txtTotImporteFact)
        Me.FrameVenta.Controls.Add(Me.Label23)
        Me.FrameVenta.Controls.Add(Me.TxtTotRenglones)
        Me.FrameVenta.Controls.Add(Me.Label29)
        Me.FrameVenta.Controls.Add(Me.TxtTotArticulos)
        Me.FrameVenta.Controls.Add(Me.Label28)
        Me.FrameVenta.Controls.Add(Me.TxtTotSubTotal)
        Me.FrameVenta.Controls.Add(Me.Label27)
        Me.FrameVenta.Controls.Add(Me.TxtTotImpIva)
        Me.FrameVenta.Controls.Add(Me.Label26)
        Me.FrameVenta.Controls.Add(Me.txtTotDescuentos)
        Me.FrameVenta.Controls.Add(Me.Label25)
        Me.FrameVenta.Controls.Add(Me.txtTotImporte)
        Me.FrameVenta.TabIndex = 0
        '
        'TxtConceptoRecPed
        '
        Me.TxtConceptoRecPed.Location = New System.Drawing.Point(758, 74)
        Me.TxtConceptoRecPed.Size = New System.Drawing.Size(117, 22)
        Me.TxtConceptoRecPed.Name = "TxtConceptoRecPed"
        Me.TxtConceptoRecPed.TabIndex = 22
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(508, 46)
        Me.Label37.Size = New System.Drawing.Size(117, 20)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "Concepto"
        Me.Label37.TabIndex = 12
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(508, 18)
        Me.Label36.Size = New System.Drawing.Size(117, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "Folio"
        Me.Label36.TabIndex = 4
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(383, 18)
        Me.txtSerie.Size = New System.Drawing.Size(117, 22)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.TabIndex = 3
        '
        'txtFolio
        '
        Me.txtFolio.Location = New System.Drawing.Point(633, 18)
        Me.txtFolio.Size = New System.Drawing.Size(117, 22)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.TabIndex = 5
        '
        'lblTipoDocto
        '
        Me.lblTipoDocto.Location = New System.Drawing.Point(258, 18)
        Me.lblTipoDocto.Size = New System.Drawing.Size(117, 20)
        Me.lblTipoDocto.Name = "lblTipoDocto"
        Me.lblTipoDocto.Text = "Serie"
        Me.lblTipoDocto.TabIndex = 2
        '
        'txtMovimiento
        '
        Me.txtMovimiento.Location = New System.Drawing.Point(133, 18)
        Me.txtMovimiento.Size = New System.Drawing.Size(117, 22)
        Me.txtMovimiento.Name = "txtMovimiento"
        Me.txtMovimiento.TabIndex = 1
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(8, 18)
        Me.Label34.Size = New System.Drawing.Size(117, 20)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "Movimiento"
        Me.Label34.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 102)
        Me.Label20.Size = New System.Drawing.Size(117, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Renglones rec."
        Me.Label20.TabIndex = 24
        '
        'txtTotImporteFact
        '
        Me.txtTotImporteFact.Location = New System.Drawing.Point(133, 130)
        Me.txtTotImporteFact.Size = New System.Drawing.Size(117, 22)
        Me.txtTotImporteFact.Name = "txtTotImporteFact"
        Me.txtTotImporteFact.TabIndex = 33
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(508, 102)
        Me.Label43.Size = New System.Drawing.Size(117, 20)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Subt./Dscto. rec."
        Me.Label43.TabIndex = 28
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(258, 102)
        Me.Label19.Size = New System.Drawing.Size(117, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Artículos rec."
        Me.Label19.TabIndex = 26
        '
        'txtTotDescuentosFact
        '
        Me.txtTotDescuentosFact.Location = New System.Drawing.Point(758, 102)
        Me.txtTotDescuentosFact.Size = New System.Drawing.Size(117, 22)
        Me.txtTotDescuentosFact.Name = "txtTotDescuentosFact"
        Me.txtTotDescuentosFact.TabIndex = 30
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(883, 102)
        Me.Label44.Size = New System.Drawing.Size(117, 20)
        Me.Label44.Name = "Label44"
        Me.Label44.Text = "IVA/Importe rec."
        Me.Label44.TabIndex = 31
        '
        'TxtNombreProveedor
        '
        Me.TxtNombreProveedor.Location = New System.Drawing.Point(383, 46)
        Me.TxtNombreProveedor.Size = New System.Drawing.Size(117, 22)
        Me.TxtNombreProveedor.Name = "TxtNombreProveedor"
        Me.TxtNombreProveedor.TabIndex = 11
        '
        'TxtTotImpIvaFact
        '
        Me.TxtTotImpIvaFact.Location = New System.Drawing.Point(8, 130)
        Me.TxtTotImpIvaFact.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotImpIvaFact.Name = "TxtTotImpIvaFact"
        Me.TxtTotImpIvaFact.TabIndex = 32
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
        'TxtTotSubTotalFact
        '
        Me.TxtTotSubTotalFact.Location = New System.Drawing.Point(633, 102)
        Me.TxtTotSubTotalFact.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotSubTotalFact.Name = "TxtTotSubTotalFact"
        Me.TxtTotSubTotalFact.TabIndex = 29
        '
        'DpFecha
        '
        Me.DpFecha.Location = New System.Drawing.Point(883, 18)
        Me.DpFecha.Size = New System.Drawing.Size(117, 22)
        Me.DpFecha.Name = "DpFecha"
        Me.DpFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DpFecha.TabIndex = 7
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
        Me.Label9.Location = New System.Drawing.Point(383, 74)
        Me.Label9.Size = New System.Drawing.Size(117, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Fecha recepción"
        Me.Label9.TabIndex = 19
        '
        'TxtTotRenglonesFact
        '
        Me.TxtTotRenglonesFact.Location = New System.Drawing.Point(133, 102)
        Me.TxtTotRenglonesFact.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotRenglonesFact.Name = "TxtTotRenglonesFact"
        Me.TxtTotRenglonesFact.TabIndex = 25
        '
        'TxtTotArticulosFact
        '
        Me.TxtTotArticulosFact.Location = New System.Drawing.Point(383, 102)
        Me.TxtTotArticulosFact.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotArticulosFact.Name = "TxtTotArticulosFact"
        Me.TxtTotArticulosFact.TabIndex = 27
        '
        'FrameConsultas
        '
        Me.FrameConsultas.Dock = System.Windows.Forms.DockStyle.Top
        Me.FrameConsultas.Height = 110
        Me.FrameConsultas.Name = "FrameConsultas"
        Me.FrameConsultas.Text = "Filtros"
        Me.FrameConsultas.Controls.Add(Me.Label47)
        Me.FrameConsultas.Controls.Add(Me.CboSucursalConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label10)
        Me.FrameConsultas.Controls.Add(Me.DpFechaIni)
        Me.FrameConsultas.Controls.Add(Me.Label11)
        Me.FrameConsultas.Controls.Add(Me.DpFechaFin)
        Me.FrameConsultas.Controls.Add(Me.Label14)
        Me.FrameConsultas.Controls.Add(Me.CboUsuarios)
        Me.FrameConsultas.Controls.Add(Me.Label8)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label3)
        Me.FrameConsultas.Controls.Add(Me.CboEstatusProveedor)
        Me.FrameConsultas.Controls.Add(Me.Label4)
        Me.FrameConsultas.Controls.Add(Me.txtOcConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label2)
        Me.FrameConsultas.Controls.Add(Me.txtMovimientoConsulta)
        Me.FrameConsultas.Controls.Add(Me.Label6)
        Me.FrameConsultas.Controls.Add(Me.txtProveedorConsulta)
        Me.FrameConsultas.Controls.Add(Me.cmdBuscaProvConsulta)
        Me.FrameConsultas.Controls.Add(Me.txtNomProveedorConsulta)
        Me.FrameConsultas.Controls.Add(Me.cmdRefrescar)
        Me.FrameConsultas.Controls.Add(Me.BtnExportarAExcel)
        Me.FrameConsultas.Controls.Add(Me.Barra)
        Me.FrameConsultas.TabIndex = 0
        '
        'TabConsulta
        '
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Text = "Consulta"
        Me.TabConsulta.Controls.Add(Me.Grid)
        Me.TabConsulta.Controls.Add(Me.FrameConsultas)
        Me.TabConsulta.TabIndex = 0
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
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.TabIndex = 1
        '
        'TabCaptura
        '
        Me.TabCaptura.Name = "TabCaptura"
        Me.TabCaptura.Text = "Captura"
        Me.TabCaptura.Controls.Add(Me.GridArti)
        Me.TabCaptura.Controls.Add(Me.FrameVenta)
        Me.TabCaptura.TabIndex = 1
        '
        'GridArti
        '
        Me.GridArti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridArti.Name = "GridArti"
        Me.GridArti.AllowUserToAddRows = False
        Me.GridArti.AllowUserToDeleteRows = False
        Me.GridArti.AutoGenerateColumns = False
        Me.GridArti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridArti.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoArticulo, Me.ColRenglon, Me.Descripcion, Me.UnidadVta, Me.ColCantRecPed, Me.ColDevuelto, Me.Costo, Me.ColIva, Me.ColImporteFact, Me.ColImporteDevPro, Me.ColImpuestoRecPed, Me.ColImpuestoDevPro, Me.colPorcDscto, Me.colSubtotalRecPed, Me.colSubTotalDevPro, Me.ColDsctoRecPed, Me.ColDsctoDevPro, Me.ColMovimientoRecPed, Me.ColMovimientoDevPro})
        Me.GridArti.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(633, 74)
        Me.Label5.Size = New System.Drawing.Size(117, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Concepto rec."
        Me.Label5.TabIndex = 21
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(258, 130)
        Me.Label23.Size = New System.Drawing.Size(117, 20)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Renglones dev."
        Me.Label23.TabIndex = 34
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(508, 158)
        Me.Label25.Size = New System.Drawing.Size(117, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "Importe dev."
        Me.Label25.TabIndex = 44
        '
        'txtTotImporte
        '
        Me.txtTotImporte.Location = New System.Drawing.Point(633, 158)
        Me.txtTotImporte.Size = New System.Drawing.Size(117, 22)
        Me.txtTotImporte.Name = "txtTotImporte"
        Me.txtTotImporte.TabIndex = 45
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(258, 158)
        Me.Label26.Size = New System.Drawing.Size(117, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Dscto. dev."
        Me.Label26.TabIndex = 42
        '
        'txtTotDescuentos
        '
        Me.txtTotDescuentos.Location = New System.Drawing.Point(383, 158)
        Me.txtTotDescuentos.Size = New System.Drawing.Size(117, 22)
        Me.txtTotDescuentos.Name = "txtTotDescuentos"
        Me.txtTotDescuentos.TabIndex = 43
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 158)
        Me.Label27.Size = New System.Drawing.Size(117, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "IVA dev."
        Me.Label27.TabIndex = 40
        '
        'TxtTotImpIva
        '
        Me.TxtTotImpIva.Location = New System.Drawing.Point(133, 158)
        Me.TxtTotImpIva.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotImpIva.Name = "TxtTotImpIva"
        Me.TxtTotImpIva.TabIndex = 41
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(758, 130)
        Me.Label28.Size = New System.Drawing.Size(117, 20)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "Subtotal dev."
        Me.Label28.TabIndex = 38
        '
        'TxtTotSubTotal
        '
        Me.TxtTotSubTotal.Location = New System.Drawing.Point(883, 130)
        Me.TxtTotSubTotal.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotSubTotal.Name = "TxtTotSubTotal"
        Me.TxtTotSubTotal.TabIndex = 39
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(508, 130)
        Me.Label29.Size = New System.Drawing.Size(117, 20)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "Artículos dev."
        Me.Label29.TabIndex = 36
        '
        'TxtTotArticulos
        '
        Me.TxtTotArticulos.Location = New System.Drawing.Point(633, 130)
        Me.TxtTotArticulos.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotArticulos.Name = "TxtTotArticulos"
        Me.TxtTotArticulos.TabIndex = 37
        '
        'TxtTotRenglones
        '
        Me.TxtTotRenglones.Location = New System.Drawing.Point(383, 130)
        Me.TxtTotRenglones.Size = New System.Drawing.Size(117, 22)
        Me.TxtTotRenglones.Name = "TxtTotRenglones"
        Me.TxtTotRenglones.TabIndex = 35
        '
        'TxtConcepto
        '
        Me.TxtConcepto.Location = New System.Drawing.Point(633, 46)
        Me.TxtConcepto.Size = New System.Drawing.Size(117, 22)
        Me.TxtConcepto.Name = "TxtConcepto"
        Me.TxtConcepto.TabIndex = 13
        '
        'btnSelRecPed
        '
        Me.btnSelRecPed.Location = New System.Drawing.Point(8, 74)
        Me.btnSelRecPed.Size = New System.Drawing.Size(117, 22)
        Me.btnSelRecPed.Name = "btnSelRecPed"
        Me.btnSelRecPed.Text = "Recepción"
        Me.btnSelRecPed.TabIndex = 16
        '
        'txtFolioRecPed
        '
        Me.txtFolioRecPed.Location = New System.Drawing.Point(258, 74)
        Me.txtFolioRecPed.Size = New System.Drawing.Size(117, 22)
        Me.txtFolioRecPed.Name = "txtFolioRecPed"
        Me.txtFolioRecPed.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(758, 46)
        Me.Label1.Size = New System.Drawing.Size(117, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Recepción"
        Me.Label1.TabIndex = 14
        '
        'dpFechaFactura
        '
        Me.dpFechaFactura.Location = New System.Drawing.Point(508, 74)
        Me.dpFechaFactura.Size = New System.Drawing.Size(117, 22)
        Me.dpFechaFactura.Name = "dpFechaFactura"
        Me.dpFechaFactura.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dpFechaFactura.TabIndex = 20
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(133, 74)
        Me.Label30.Size = New System.Drawing.Size(117, 20)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "Folio recepción"
        Me.Label30.TabIndex = 17
        '
        'txtMovimientoRecPed
        '
        Me.txtMovimientoRecPed.Location = New System.Drawing.Point(883, 46)
        Me.txtMovimientoRecPed.Size = New System.Drawing.Size(117, 22)
        Me.txtMovimientoRecPed.Name = "txtMovimientoRecPed"
        Me.txtMovimientoRecPed.TabIndex = 15
        '
        'imgQR
        '
        Me.imgQR.Location = New System.Drawing.Point(883, 74)
        Me.imgQR.Size = New System.Drawing.Size(117, 22)
        Me.imgQR.Name = "imgQR"
        Me.imgQR.TabIndex = 23
        '
        'btnDesactualizar
        '
        Me.btnDesactualizar.Location = New System.Drawing.Point(652, 16)
        Me.btnDesactualizar.Size = New System.Drawing.Size(88, 36)
        Me.btnDesactualizar.Name = "btnDesactualizar"
        Me.btnDesactualizar.Text = "Desactualizar"
        Me.btnDesactualizar.TabIndex = 7
        '
        'txtMovimientoConsulta
        '
        Me.txtMovimientoConsulta.Location = New System.Drawing.Point(883, 46)
        Me.txtMovimientoConsulta.Size = New System.Drawing.Size(117, 22)
        Me.txtMovimientoConsulta.Name = "txtMovimientoConsulta"
        Me.txtMovimientoConsulta.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(758, 46)
        Me.Label2.Size = New System.Drawing.Size(117, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Movimiento"
        Me.Label2.TabIndex = 14
        '
        'CodigoArticulo
        '
        Me.CodigoArticulo.DataPropertyName = "articulo"
        Me.CodigoArticulo.HeaderText = "Artículo"
        Me.CodigoArticulo.Name = "CodigoArticulo"
        Me.CodigoArticulo.ReadOnly = True
        '
        'ColRenglon
        '
        Me.ColRenglon.DataPropertyName = "renglon"
        Me.ColRenglon.HeaderText = "Renglón"
        Me.ColRenglon.Name = "ColRenglon"
        Me.ColRenglon.ReadOnly = True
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
        'ColCantRecPed
        '
        Me.ColCantRecPed.DataPropertyName = "CantRecPed"
        Me.ColCantRecPed.HeaderText = "Recibida"
        Me.ColCantRecPed.Name = "ColCantRecPed"
        Me.ColCantRecPed.ReadOnly = True
        '
        'ColDevuelto
        '
        Me.ColDevuelto.DataPropertyName = "CantDevPro"
        Me.ColDevuelto.HeaderText = "Devuelta"
        Me.ColDevuelto.Name = "ColDevuelto"
        '
        'Costo
        '
        Me.Costo.DataPropertyName = "Costo"
        Me.Costo.HeaderText = "Costo"
        Me.Costo.Name = "Costo"
        Me.Costo.ReadOnly = True
        '
        'ColIva
        '
        Me.ColIva.DataPropertyName = "iva"
        Me.ColIva.HeaderText = "% IVA"
        Me.ColIva.Name = "ColIva"
        Me.ColIva.ReadOnly = True
        '
        'ColImporteFact
        '
        Me.ColImporteFact.DataPropertyName = "importeRecPed"
        Me.ColImporteFact.HeaderText = "Importe rec."
        Me.ColImporteFact.Name = "ColImporteFact"
        Me.ColImporteFact.ReadOnly = True
        '
        'ColImporteDevPro
        '
        Me.ColImporteDevPro.DataPropertyName = "ImporteDevPro"
        Me.ColImporteDevPro.HeaderText = "Importe dev."
        Me.ColImporteDevPro.Name = "ColImporteDevPro"
        Me.ColImporteDevPro.ReadOnly = True
        '
        'ColImpuestoRecPed
        '
        Me.ColImpuestoRecPed.DataPropertyName = "impuestoRecPed"
        Me.ColImpuestoRecPed.HeaderText = "IVA rec."
        Me.ColImpuestoRecPed.Name = "ColImpuestoRecPed"
        Me.ColImpuestoRecPed.ReadOnly = True
        '
        'ColImpuestoDevPro
        '
        Me.ColImpuestoDevPro.DataPropertyName = "impuestoDevPro"
        Me.ColImpuestoDevPro.HeaderText = "IVA dev."
        Me.ColImpuestoDevPro.Name = "ColImpuestoDevPro"
        Me.ColImpuestoDevPro.ReadOnly = True
        '
        'colPorcDscto
        '
        Me.colPorcDscto.DataPropertyName = "Porcdscto"
        Me.colPorcDscto.HeaderText = "% Dscto."
        Me.colPorcDscto.Name = "colPorcDscto"
        Me.colPorcDscto.ReadOnly = True
        '
        'colSubtotalRecPed
        '
        Me.colSubtotalRecPed.DataPropertyName = "subtotalRecPed"
        Me.colSubtotalRecPed.HeaderText = "Subtotal rec."
        Me.colSubtotalRecPed.Name = "colSubtotalRecPed"
        Me.colSubtotalRecPed.ReadOnly = True
        '
        'colSubTotalDevPro
        '
        Me.colSubTotalDevPro.DataPropertyName = "subtotalDevPro"
        Me.colSubTotalDevPro.HeaderText = "Subtotal dev."
        Me.colSubTotalDevPro.Name = "colSubTotalDevPro"
        Me.colSubTotalDevPro.ReadOnly = True
        '
        'ColDsctoRecPed
        '
        Me.ColDsctoRecPed.DataPropertyName = "dsctoRecPed"
        Me.ColDsctoRecPed.HeaderText = "Dscto. rec."
        Me.ColDsctoRecPed.Name = "ColDsctoRecPed"
        Me.ColDsctoRecPed.ReadOnly = True
        '
        'ColDsctoDevPro
        '
        Me.ColDsctoDevPro.DataPropertyName = "dsctoDevPro"
        Me.ColDsctoDevPro.HeaderText = "Dscto. dev."
        Me.ColDsctoDevPro.Name = "ColDsctoDevPro"
        Me.ColDsctoDevPro.ReadOnly = True
        '
        'ColMovimientoRecPed
        '
        Me.ColMovimientoRecPed.DataPropertyName = "MovimientoRecPed"
        Me.ColMovimientoRecPed.HeaderText = "Mov. rec."
        Me.ColMovimientoRecPed.Name = "ColMovimientoRecPed"
        Me.ColMovimientoRecPed.ReadOnly = True
        Me.ColMovimientoRecPed.Visible = False
        '
        'ColMovimientoDevPro
        '
        Me.ColMovimientoDevPro.DataPropertyName = "MovimientoDevPro"
        Me.ColMovimientoDevPro.HeaderText = "Mov. dev."
        Me.ColMovimientoDevPro.Name = "ColMovimientoDevPro"
        Me.ColMovimientoDevPro.ReadOnly = True
        Me.ColMovimientoDevPro.Visible = False
        '
        'ColSucursal
        '
        Me.ColSucursal.HeaderText = "Sucursal"
        Me.ColSucursal.Name = "ColSucursal"
        Me.ColSucursal.ReadOnly = True
        '
        'ColTipoMovimiento
        '
        Me.ColTipoMovimiento.HeaderText = "Tipo"
        Me.ColTipoMovimiento.Name = "ColTipoMovimiento"
        Me.ColTipoMovimiento.ReadOnly = True
        '
        'ColMovimiento
        '
        Me.ColMovimiento.HeaderText = "Movimiento"
        Me.ColMovimiento.Name = "ColMovimiento"
        Me.ColMovimiento.ReadOnly = True
        '
        'ColFolioAlmacen
        '
        Me.ColFolioAlmacen.HeaderText = "Folio"
        Me.ColFolioAlmacen.Name = "ColFolioAlmacen"
        Me.ColFolioAlmacen.ReadOnly = True
        '
        'ColTipoGenera
        '
        Me.ColTipoGenera.HeaderText = "Tipo origen"
        Me.ColTipoGenera.Name = "ColTipoGenera"
        Me.ColTipoGenera.ReadOnly = True
        '
        'ColMovimientoOrigen
        '
        Me.ColMovimientoOrigen.HeaderText = "Mov. origen"
        Me.ColMovimientoOrigen.Name = "ColMovimientoOrigen"
        Me.ColMovimientoOrigen.ReadOnly = True
        '
        'ColFolioOrigen
        '
        Me.ColFolioOrigen.HeaderText = "Folio origen"
        Me.ColFolioOrigen.Name = "ColFolioOrigen"
        Me.ColFolioOrigen.ReadOnly = True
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
        'frmDevolucion_Proveedor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 660)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.FrameAcciones)
        Me.Name = "frmDevolucion_Proveedor"
        Me.Text = "Devolución a proveedor"
        CType(Me.GridArti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameVenta.ResumeLayout(False)
        Me.FrameConsultas.ResumeLayout(False)
        Me.TabCaptura.ResumeLayout(False)
        Me.TabConsulta.ResumeLayout(False)
        Me.SSTab.ResumeLayout(False)
        Me.FrameAcciones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
