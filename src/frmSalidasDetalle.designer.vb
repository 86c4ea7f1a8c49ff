<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSalidasDetalle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSalidasDetalle))
        Me.tlpPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSalida = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbSucursal = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dgvFacturas = New System.Windows.Forms.DataGridView()
        Me.DgvEntregaFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaRetraso = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DgvEntregaCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaDestino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaVendedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtKmAntes = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtFechaSalida = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtHoraInicio = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtKmFinal = New System.Windows.Forms.TextBox()
        Me.txtHoraRetorno = New System.Windows.Forms.TextBox()
        Me.dtFechaRegreso = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbxUsoPedidoGasolina = New System.Windows.Forms.CheckBox()
        Me.txtPedidoGasolina = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbOperador = New System.Windows.Forms.ComboBox()
        Me.btnVerMapa = New System.Windows.Forms.Button()
        Me.btnPedidoBuscar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgvGastosViaje = New System.Windows.Forms.DataGridView()
        Me.DgvGastosSolicitud = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvGastosSolicita = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvGastosConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvGastosFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnEliminarGasto = New System.Windows.Forms.Button()
        Me.btnBuscarGasto = New System.Windows.Forms.Button()
        Me.txtIdSolicitud = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnAnadirGasto = New System.Windows.Forms.Button()
        Me.tlpPrincipal.SuspendLayout()
        CType(Me.dgvFacturas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGastosViaje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpPrincipal
        '
        Me.tlpPrincipal.ColumnCount = 20
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.Controls.Add(Me.Label1, 1, 0)
        Me.tlpPrincipal.Controls.Add(Me.lblSalida, 3, 0)
        Me.tlpPrincipal.Controls.Add(Me.Label3, 1, 1)
        Me.tlpPrincipal.Controls.Add(Me.cbSucursal, 3, 1)
        Me.tlpPrincipal.Controls.Add(Me.Label5, 1, 2)
        Me.tlpPrincipal.Controls.Add(Me.Label11, 1, 6)
        Me.tlpPrincipal.Controls.Add(Me.dgvFacturas, 1, 7)
        Me.tlpPrincipal.Controls.Add(Me.txtKmAntes, 3, 2)
        Me.tlpPrincipal.Controls.Add(Me.Label6, 7, 2)
        Me.tlpPrincipal.Controls.Add(Me.dtFechaSalida, 10, 2)
        Me.tlpPrincipal.Controls.Add(Me.Label7, 13, 2)
        Me.tlpPrincipal.Controls.Add(Me.txtHoraInicio, 16, 2)
        Me.tlpPrincipal.Controls.Add(Me.Label8, 1, 3)
        Me.tlpPrincipal.Controls.Add(Me.txtKmFinal, 3, 3)
        Me.tlpPrincipal.Controls.Add(Me.txtHoraRetorno, 16, 3)
        Me.tlpPrincipal.Controls.Add(Me.dtFechaRegreso, 10, 3)
        Me.tlpPrincipal.Controls.Add(Me.Label9, 13, 3)
        Me.tlpPrincipal.Controls.Add(Me.Label10, 7, 3)
        Me.tlpPrincipal.Controls.Add(Me.cbxUsoPedidoGasolina, 1, 4)
        Me.tlpPrincipal.Controls.Add(Me.txtPedidoGasolina, 6, 4)
        Me.tlpPrincipal.Controls.Add(Me.Label4, 9, 1)
        Me.tlpPrincipal.Controls.Add(Me.cbOperador, 11, 1)
        Me.tlpPrincipal.Controls.Add(Me.btnVerMapa, 16, 4)
        Me.tlpPrincipal.Controls.Add(Me.btnPedidoBuscar, 10, 4)
        Me.tlpPrincipal.Controls.Add(Me.Label2, 13, 6)
        Me.tlpPrincipal.Controls.Add(Me.dgvGastosViaje, 13, 8)
        Me.tlpPrincipal.Controls.Add(Me.btnEliminarGasto, 17, 17)
        Me.tlpPrincipal.Controls.Add(Me.btnBuscarGasto, 18, 7)
        Me.tlpPrincipal.Controls.Add(Me.txtIdSolicitud, 15, 7)
        Me.tlpPrincipal.Controls.Add(Me.Label12, 13, 7)
        Me.tlpPrincipal.Controls.Add(Me.btnAnadirGasto, 15, 17)
        Me.tlpPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tlpPrincipal.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tlpPrincipal.Name = "tlpPrincipal"
        Me.tlpPrincipal.RowCount = 20
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.tlpPrincipal.Size = New System.Drawing.Size(1044, 646)
        Me.tlpPrincipal.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(55, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Salida:"
        '
        'lblSalida
        '
        Me.lblSalida.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.lblSalida, 3)
        Me.lblSalida.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSalida.Location = New System.Drawing.Point(159, 0)
        Me.lblSalida.Name = "lblSalida"
        Me.lblSalida.Size = New System.Drawing.Size(150, 32)
        Me.lblSalida.TabIndex = 1
        Me.lblSalida.Text = "Id de salida"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label3, 2)
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(55, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 32)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Sucursal:"
        '
        'cbSucursal
        '
        Me.tlpPrincipal.SetColumnSpan(Me.cbSucursal, 5)
        Me.cbSucursal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbSucursal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSucursal.FormattingEnabled = True
        Me.cbSucursal.Location = New System.Drawing.Point(159, 35)
        Me.cbSucursal.Name = "cbSucursal"
        Me.cbSucursal.Size = New System.Drawing.Size(254, 28)
        Me.cbSucursal.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label5, 2)
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(55, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 32)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Km antes:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label11, 10)
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(55, 192)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(514, 32)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Entregas"
        '
        'dgvFacturas
        '
        Me.dgvFacturas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvFacturas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFacturas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DgvEntregaFactura, Me.DgvEntregaFolio, Me.DgvEntregaRetraso, Me.DgvEntregaCliente, Me.DgvEntregaDestino, Me.DgvEntregaVendedor})
        Me.tlpPrincipal.SetColumnSpan(Me.dgvFacturas, 11)
        Me.dgvFacturas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFacturas.Location = New System.Drawing.Point(55, 227)
        Me.dgvFacturas.Name = "dgvFacturas"
        Me.dgvFacturas.RowHeadersVisible = False
        Me.dgvFacturas.RowHeadersWidth = 62
        Me.tlpPrincipal.SetRowSpan(Me.dgvFacturas, 12)
        Me.dgvFacturas.RowTemplate.Height = 28
        Me.dgvFacturas.Size = New System.Drawing.Size(566, 378)
        Me.dgvFacturas.TabIndex = 13
        '
        'DgvEntregaFactura
        '
        Me.DgvEntregaFactura.HeaderText = "Factura"
        Me.DgvEntregaFactura.MinimumWidth = 8
        Me.DgvEntregaFactura.Name = "DgvEntregaFactura"
        Me.DgvEntregaFactura.Visible = False
        '
        'DgvEntregaFolio
        '
        Me.DgvEntregaFolio.HeaderText = "Folio"
        Me.DgvEntregaFolio.MinimumWidth = 8
        Me.DgvEntregaFolio.Name = "DgvEntregaFolio"
        '
        'DgvEntregaRetraso
        '
        Me.DgvEntregaRetraso.HeaderText = "Retardo"
        Me.DgvEntregaRetraso.MinimumWidth = 8
        Me.DgvEntregaRetraso.Name = "DgvEntregaRetraso"
        Me.DgvEntregaRetraso.ReadOnly = True
        '
        'DgvEntregaCliente
        '
        Me.DgvEntregaCliente.HeaderText = "Cliente"
        Me.DgvEntregaCliente.MinimumWidth = 8
        Me.DgvEntregaCliente.Name = "DgvEntregaCliente"
        '
        'DgvEntregaDestino
        '
        Me.DgvEntregaDestino.HeaderText = "Destino"
        Me.DgvEntregaDestino.MinimumWidth = 8
        Me.DgvEntregaDestino.Name = "DgvEntregaDestino"
        '
        'DgvEntregaVendedor
        '
        Me.DgvEntregaVendedor.HeaderText = "Vendedor"
        Me.DgvEntregaVendedor.MinimumWidth = 8
        Me.DgvEntregaVendedor.Name = "DgvEntregaVendedor"
        '
        'txtKmAntes
        '
        Me.tlpPrincipal.SetColumnSpan(Me.txtKmAntes, 3)
        Me.txtKmAntes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtKmAntes.Location = New System.Drawing.Point(159, 67)
        Me.txtKmAntes.Name = "txtKmAntes"
        Me.txtKmAntes.Size = New System.Drawing.Size(150, 26)
        Me.txtKmAntes.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label6, 3)
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(367, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 32)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Fecha salida:"
        '
        'dtFechaSalida
        '
        Me.tlpPrincipal.SetColumnSpan(Me.dtFechaSalida, 3)
        Me.dtFechaSalida.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFechaSalida.Location = New System.Drawing.Point(523, 67)
        Me.dtFechaSalida.Name = "dtFechaSalida"
        Me.dtFechaSalida.Size = New System.Drawing.Size(145, 26)
        Me.dtFechaSalida.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label7, 3)
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(679, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 32)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Hora inicio:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtHoraInicio
        '
        Me.tlpPrincipal.SetColumnSpan(Me.txtHoraInicio, 3)
        Me.txtHoraInicio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHoraInicio.Location = New System.Drawing.Point(835, 67)
        Me.txtHoraInicio.Name = "txtHoraInicio"
        Me.txtHoraInicio.Size = New System.Drawing.Size(150, 26)
        Me.txtHoraInicio.TabIndex = 22
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label8, 2)
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(55, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 32)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Km. final:"
        '
        'txtKmFinal
        '
        Me.tlpPrincipal.SetColumnSpan(Me.txtKmFinal, 3)
        Me.txtKmFinal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtKmFinal.Location = New System.Drawing.Point(159, 99)
        Me.txtKmFinal.Name = "txtKmFinal"
        Me.txtKmFinal.Size = New System.Drawing.Size(150, 26)
        Me.txtKmFinal.TabIndex = 24
        '
        'txtHoraRetorno
        '
        Me.tlpPrincipal.SetColumnSpan(Me.txtHoraRetorno, 3)
        Me.txtHoraRetorno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHoraRetorno.Location = New System.Drawing.Point(835, 99)
        Me.txtHoraRetorno.Name = "txtHoraRetorno"
        Me.txtHoraRetorno.Size = New System.Drawing.Size(150, 26)
        Me.txtHoraRetorno.TabIndex = 25
        '
        'dtFechaRegreso
        '
        Me.tlpPrincipal.SetColumnSpan(Me.dtFechaRegreso, 3)
        Me.dtFechaRegreso.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFechaRegreso.Location = New System.Drawing.Point(523, 99)
        Me.dtFechaRegreso.Name = "dtFechaRegreso"
        Me.dtFechaRegreso.Size = New System.Drawing.Size(145, 26)
        Me.dtFechaRegreso.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label9, 3)
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(679, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 32)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Hora retorno:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label10, 3)
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(367, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(150, 32)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Fecha regreso:"
        '
        'cbxUsoPedidoGasolina
        '
        Me.cbxUsoPedidoGasolina.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.cbxUsoPedidoGasolina, 5)
        Me.cbxUsoPedidoGasolina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxUsoPedidoGasolina.Location = New System.Drawing.Point(55, 131)
        Me.cbxUsoPedidoGasolina.Name = "cbxUsoPedidoGasolina"
        Me.cbxUsoPedidoGasolina.Size = New System.Drawing.Size(254, 26)
        Me.cbxUsoPedidoGasolina.TabIndex = 29
        Me.cbxUsoPedidoGasolina.Text = "Usó pedido gasolina"
        Me.cbxUsoPedidoGasolina.UseVisualStyleBackColor = True
        '
        'txtPedidoGasolina
        '
        Me.tlpPrincipal.SetColumnSpan(Me.txtPedidoGasolina, 3)
        Me.txtPedidoGasolina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPedidoGasolina.Location = New System.Drawing.Point(315, 131)
        Me.txtPedidoGasolina.Name = "txtPedidoGasolina"
        Me.txtPedidoGasolina.Size = New System.Drawing.Size(150, 26)
        Me.txtPedidoGasolina.TabIndex = 31
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label4, 2)
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(471, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 32)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Operador:"
        '
        'cbOperador
        '
        Me.tlpPrincipal.SetColumnSpan(Me.cbOperador, 4)
        Me.cbOperador.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbOperador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOperador.FormattingEnabled = True
        Me.cbOperador.Location = New System.Drawing.Point(575, 35)
        Me.cbOperador.Name = "cbOperador"
        Me.cbOperador.Size = New System.Drawing.Size(202, 28)
        Me.cbOperador.TabIndex = 33
        '
        'btnVerMapa
        '
        Me.btnVerMapa.BackColor = System.Drawing.Color.White
        Me.tlpPrincipal.SetColumnSpan(Me.btnVerMapa, 2)
        Me.btnVerMapa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnVerMapa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVerMapa.Image = CType(resources.GetObject("btnVerMapa.Image"), System.Drawing.Image)
        Me.btnVerMapa.Location = New System.Drawing.Point(835, 131)
        Me.btnVerMapa.Name = "btnVerMapa"
        Me.tlpPrincipal.SetRowSpan(Me.btnVerMapa, 2)
        Me.btnVerMapa.Size = New System.Drawing.Size(98, 58)
        Me.btnVerMapa.TabIndex = 34
        Me.btnVerMapa.Text = "&Mapa"
        Me.btnVerMapa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnVerMapa.UseVisualStyleBackColor = False
        '
        'btnPedidoBuscar
        '
        Me.btnPedidoBuscar.BackColor = System.Drawing.Color.White
        Me.btnPedidoBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPedidoBuscar.Image = CType(resources.GetObject("btnPedidoBuscar.Image"), System.Drawing.Image)
        Me.btnPedidoBuscar.Location = New System.Drawing.Point(523, 131)
        Me.btnPedidoBuscar.Name = "btnPedidoBuscar"
        Me.btnPedidoBuscar.Size = New System.Drawing.Size(45, 23)
        Me.btnPedidoBuscar.TabIndex = 35
        Me.btnPedidoBuscar.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label2, 4)
        Me.Label2.Location = New System.Drawing.Point(680, 192)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Otros gastos:"
        '
        'dgvGastosViaje
        '
        Me.dgvGastosViaje.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGastosViaje.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DgvGastosSolicitud, Me.DgvGastosSolicita, Me.DgvGastosConcepto, Me.DgvGastosFecha})
        Me.tlpPrincipal.SetColumnSpan(Me.dgvGastosViaje, 6)
        Me.dgvGastosViaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvGastosViaje.Location = New System.Drawing.Point(680, 261)
        Me.dgvGastosViaje.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.dgvGastosViaje.Name = "dgvGastosViaje"
        Me.dgvGastosViaje.RowHeadersWidth = 62
        Me.tlpPrincipal.SetRowSpan(Me.dgvGastosViaje, 9)
        Me.dgvGastosViaje.Size = New System.Drawing.Size(304, 278)
        Me.dgvGastosViaje.TabIndex = 37
        '
        'DgvGastosSolicitud
        '
        Me.DgvGastosSolicitud.HeaderText = "Id"
        Me.DgvGastosSolicitud.MinimumWidth = 8
        Me.DgvGastosSolicitud.Name = "DgvGastosSolicitud"
        Me.DgvGastosSolicitud.ReadOnly = True
        Me.DgvGastosSolicitud.Width = 150
        '
        'DgvGastosSolicita
        '
        Me.DgvGastosSolicita.HeaderText = "Solicita"
        Me.DgvGastosSolicita.MinimumWidth = 8
        Me.DgvGastosSolicita.Name = "DgvGastosSolicita"
        Me.DgvGastosSolicita.ReadOnly = True
        Me.DgvGastosSolicita.Width = 150
        '
        'DgvGastosConcepto
        '
        Me.DgvGastosConcepto.HeaderText = "Concepto"
        Me.DgvGastosConcepto.MinimumWidth = 8
        Me.DgvGastosConcepto.Name = "DgvGastosConcepto"
        Me.DgvGastosConcepto.ReadOnly = True
        Me.DgvGastosConcepto.Width = 150
        '
        'DgvGastosFecha
        '
        Me.DgvGastosFecha.HeaderText = "Fecha"
        Me.DgvGastosFecha.MinimumWidth = 8
        Me.DgvGastosFecha.Name = "DgvGastosFecha"
        Me.DgvGastosFecha.ReadOnly = True
        Me.DgvGastosFecha.Width = 150
        '
        'btnEliminarGasto
        '
        Me.btnEliminarGasto.BackColor = System.Drawing.Color.White
        Me.tlpPrincipal.SetColumnSpan(Me.btnEliminarGasto, 2)
        Me.btnEliminarGasto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnEliminarGasto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEliminarGasto.Image = CType(resources.GetObject("btnEliminarGasto.Image"), System.Drawing.Image)
        Me.btnEliminarGasto.Location = New System.Drawing.Point(888, 549)
        Me.btnEliminarGasto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnEliminarGasto.Name = "btnEliminarGasto"
        Me.tlpPrincipal.SetRowSpan(Me.btnEliminarGasto, 2)
        Me.btnEliminarGasto.Size = New System.Drawing.Size(96, 54)
        Me.btnEliminarGasto.TabIndex = 39
        Me.btnEliminarGasto.Text = "&Eliminar"
        Me.btnEliminarGasto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnEliminarGasto.UseVisualStyleBackColor = False
        '
        'btnBuscarGasto
        '
        Me.btnBuscarGasto.BackColor = System.Drawing.Color.White
        Me.btnBuscarGasto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBuscarGasto.Image = CType(resources.GetObject("btnBuscarGasto.Image"), System.Drawing.Image)
        Me.btnBuscarGasto.Location = New System.Drawing.Point(940, 229)
        Me.btnBuscarGasto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnBuscarGasto.Name = "btnBuscarGasto"
        Me.btnBuscarGasto.Size = New System.Drawing.Size(42, 22)
        Me.btnBuscarGasto.TabIndex = 40
        Me.btnBuscarGasto.UseVisualStyleBackColor = False
        '
        'txtIdSolicitud
        '
        Me.txtIdSolicitud.BackColor = System.Drawing.SystemColors.Window
        Me.tlpPrincipal.SetColumnSpan(Me.txtIdSolicitud, 3)
        Me.txtIdSolicitud.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtIdSolicitud.Location = New System.Drawing.Point(784, 229)
        Me.txtIdSolicitud.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtIdSolicitud.Name = "txtIdSolicitud"
        Me.txtIdSolicitud.Size = New System.Drawing.Size(148, 26)
        Me.txtIdSolicitud.TabIndex = 41
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.tlpPrincipal.SetColumnSpan(Me.Label12, 2)
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(680, 224)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 32)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "Solicitud:"
        '
        'btnAnadirGasto
        '
        Me.btnAnadirGasto.BackColor = System.Drawing.Color.White
        Me.tlpPrincipal.SetColumnSpan(Me.btnAnadirGasto, 2)
        Me.btnAnadirGasto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAnadirGasto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnadirGasto.Image = CType(resources.GetObject("btnAnadirGasto.Image"), System.Drawing.Image)
        Me.btnAnadirGasto.Location = New System.Drawing.Point(784, 549)
        Me.btnAnadirGasto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnAnadirGasto.Name = "btnAnadirGasto"
        Me.tlpPrincipal.SetRowSpan(Me.btnAnadirGasto, 2)
        Me.btnAnadirGasto.Size = New System.Drawing.Size(96, 54)
        Me.btnAnadirGasto.TabIndex = 43
        Me.btnAnadirGasto.Text = "&Añadir"
        Me.btnAnadirGasto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAnadirGasto.UseVisualStyleBackColor = False
        '
        'frmSalidasDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1044, 646)
        Me.Controls.Add(Me.tlpPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSalidasDetalle"
        Me.Text = "Salidas - Detalle"
        Me.tlpPrincipal.ResumeLayout(False)
        Me.tlpPrincipal.PerformLayout()
        CType(Me.dgvFacturas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGastosViaje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpPrincipal As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents lblSalida As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cbSucursal As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents dgvFacturas As DataGridView
    Friend WithEvents txtKmAntes As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents dtFechaSalida As DateTimePicker
    Friend WithEvents Label7 As Label
    Friend WithEvents txtHoraInicio As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtKmFinal As TextBox
    Friend WithEvents txtHoraRetorno As TextBox
    Friend WithEvents dtFechaRegreso As DateTimePicker
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents cbxUsoPedidoGasolina As CheckBox
    Friend WithEvents txtPedidoGasolina As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cbOperador As ComboBox
    Friend WithEvents btnVerMapa As Button
    Friend WithEvents btnPedidoBuscar As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents dgvGastosViaje As DataGridView
    Friend WithEvents btnEliminarGasto As Button
    Friend WithEvents btnBuscarGasto As Button
    Friend WithEvents txtIdSolicitud As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents btnAnadirGasto As Button
    Friend WithEvents DgvGastosSolicitud As DataGridViewTextBoxColumn
    Friend WithEvents DgvGastosSolicita As DataGridViewTextBoxColumn
    Friend WithEvents DgvGastosConcepto As DataGridViewTextBoxColumn
    Friend WithEvents DgvGastosFecha As DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaFactura As DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaFolio As DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaRetraso As DataGridViewCheckBoxColumn
    Friend WithEvents DgvEntregaCliente As DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaDestino As DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaVendedor As DataGridViewTextBoxColumn
End Class
