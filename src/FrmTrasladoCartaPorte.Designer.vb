<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTrasladoCartaPorte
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
        Me.lblTituloMovimiento = New System.Windows.Forms.Label()
        Me.lblMovimiento = New System.Windows.Forms.Label()
        Me.lblTituloTipo = New System.Windows.Forms.Label()
        Me.lblTipoCartaPorte = New System.Windows.Forms.Label()
        Me.lblTituloCliente = New System.Windows.Forms.Label()
        Me.lblid_cliente = New System.Windows.Forms.Label()
        Me.tabCartaPorte = New System.Windows.Forms.TabControl()
        Me.tabMercancias = New System.Windows.Forms.TabPage()
        Me.tabUbicaciones = New System.Windows.Forms.TabPage()
        Me.tabOperador = New System.Windows.Forms.TabPage()
        Me.tabTransporte = New System.Windows.Forms.TabPage()
        Me.gridMercancias = New System.Windows.Forms.DataGridView()
        Me.lblArticulo = New System.Windows.Forms.Label()
        Me.txtArticulo = New System.Windows.Forms.TextBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.lblPeso = New System.Windows.Forms.Label()
        Me.txtPeso = New System.Windows.Forms.TextBox()
        Me.lblValor = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.lblClaveProdServ = New System.Windows.Forms.Label()
        Me.txtClaveProdServ = New System.Windows.Forms.TextBox()
        Me.lblClaveUnidad = New System.Windows.Forms.Label()
        Me.cboClaveUnidad = New System.Windows.Forms.ComboBox()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.btnGuardarMercancia = New System.Windows.Forms.Button()
        Me.btnEliminarMercancia = New System.Windows.Forms.Button()
        Me.grpOrigen = New System.Windows.Forms.GroupBox()
        Me.lblRfcOrigen = New System.Windows.Forms.Label()
        Me.txtRfcOrigen = New System.Windows.Forms.TextBox()
        Me.lblNombreOrigen = New System.Windows.Forms.Label()
        Me.txtNombreOrigen = New System.Windows.Forms.TextBox()
        Me.lblEstadoOrigen = New System.Windows.Forms.Label()
        Me.cboEstadoOrigen = New System.Windows.Forms.ComboBox()
        Me.lblMunicipioOrigen = New System.Windows.Forms.Label()
        Me.txtMunicipioOrigen = New System.Windows.Forms.TextBox()
        Me.lblCPOrigen = New System.Windows.Forms.Label()
        Me.txtCPOrigen = New System.Windows.Forms.TextBox()
        Me.lblCalleOrigen = New System.Windows.Forms.Label()
        Me.txtCalleOrigen = New System.Windows.Forms.TextBox()
        Me.grpDestino = New System.Windows.Forms.GroupBox()
        Me.lblRfcDestino = New System.Windows.Forms.Label()
        Me.txtRfcDestino = New System.Windows.Forms.TextBox()
        Me.lblNombreDestino = New System.Windows.Forms.Label()
        Me.txtNombreDestino = New System.Windows.Forms.TextBox()
        Me.lblEstadoDestino = New System.Windows.Forms.Label()
        Me.cboEstadoDestino = New System.Windows.Forms.ComboBox()
        Me.lblMunicipioDestino = New System.Windows.Forms.Label()
        Me.txtMunicipioDestino = New System.Windows.Forms.TextBox()
        Me.lblCPDestino = New System.Windows.Forms.Label()
        Me.txtCPDestino = New System.Windows.Forms.TextBox()
        Me.lblCalleDestino = New System.Windows.Forms.Label()
        Me.txtCalleDestino = New System.Windows.Forms.TextBox()
        Me.lblKmDestino = New System.Windows.Forms.Label()
        Me.txtKmDestino = New System.Windows.Forms.TextBox()
        Me.lblRfcOperador = New System.Windows.Forms.Label()
        Me.txtRfcOperador = New System.Windows.Forms.TextBox()
        Me.lblNombreOperador = New System.Windows.Forms.Label()
        Me.txtNombreOperador = New System.Windows.Forms.TextBox()
        Me.lblLicencia = New System.Windows.Forms.Label()
        Me.txtLicencia = New System.Windows.Forms.TextBox()
        Me.lblTipoFigura = New System.Windows.Forms.Label()
        Me.cboTipoFigura = New System.Windows.Forms.ComboBox()
        Me.lblParteTransporte = New System.Windows.Forms.Label()
        Me.cboParteTransporte = New System.Windows.Forms.ComboBox()
        Me.lblPermSCT = New System.Windows.Forms.Label()
        Me.cboPermSCT = New System.Windows.Forms.ComboBox()
        Me.lblNumPermSCT = New System.Windows.Forms.Label()
        Me.txtNumPermSCT = New System.Windows.Forms.TextBox()
        Me.lblConfVehicular = New System.Windows.Forms.Label()
        Me.cboConfVehicular = New System.Windows.Forms.ComboBox()
        Me.lblPlaca = New System.Windows.Forms.Label()
        Me.txtPlaca = New System.Windows.Forms.TextBox()
        Me.lblAnioModelo = New System.Windows.Forms.Label()
        Me.txtAnioModelo = New System.Windows.Forms.TextBox()
        Me.lblPesoVehicular = New System.Windows.Forms.Label()
        Me.txtPesoVehicular = New System.Windows.Forms.TextBox()
        Me.lblAseguradora = New System.Windows.Forms.Label()
        Me.txtAseguradora = New System.Windows.Forms.TextBox()
        Me.lblPoliza = New System.Windows.Forms.Label()
        Me.txtPoliza = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.ColIdInterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColArticulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColClaveUnidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPeso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColValor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabCartaPorte.SuspendLayout()
        Me.tabMercancias.SuspendLayout()
        Me.tabUbicaciones.SuspendLayout()
        Me.tabOperador.SuspendLayout()
        Me.tabTransporte.SuspendLayout()
        Me.grpOrigen.SuspendLayout()
        Me.grpDestino.SuspendLayout()
        CType(Me.gridMercancias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTituloMovimiento
        '
        Me.lblTituloMovimiento.Location = New System.Drawing.Point(12, 12)
        Me.lblTituloMovimiento.Name = "lblTituloMovimiento"
        Me.lblTituloMovimiento.Size = New System.Drawing.Size(70, 13)
        Me.lblTituloMovimiento.TabIndex = 0
        Me.lblTituloMovimiento.Text = "Movimiento:"
        '
        'lblMovimiento
        '
        Me.lblMovimiento.AutoSize = True
        Me.lblMovimiento.Location = New System.Drawing.Point(85, 12)
        Me.lblMovimiento.Name = "lblMovimiento"
        Me.lblMovimiento.Size = New System.Drawing.Size(100, 13)
        Me.lblMovimiento.TabIndex = 1
        '
        'lblTituloTipo
        '
        Me.lblTituloTipo.Location = New System.Drawing.Point(200, 12)
        Me.lblTituloTipo.Name = "lblTituloTipo"
        Me.lblTituloTipo.Size = New System.Drawing.Size(40, 13)
        Me.lblTituloTipo.TabIndex = 2
        Me.lblTituloTipo.Text = "Tipo:"
        '
        'lblTipoCartaPorte
        '
        Me.lblTipoCartaPorte.AutoSize = True
        Me.lblTipoCartaPorte.Location = New System.Drawing.Point(245, 12)
        Me.lblTipoCartaPorte.Name = "lblTipoCartaPorte"
        Me.lblTipoCartaPorte.Size = New System.Drawing.Size(100, 13)
        Me.lblTipoCartaPorte.TabIndex = 3
        '
        'lblTituloCliente
        '
        Me.lblTituloCliente.Location = New System.Drawing.Point(360, 12)
        Me.lblTituloCliente.Name = "lblTituloCliente"
        Me.lblTituloCliente.Size = New System.Drawing.Size(50, 13)
        Me.lblTituloCliente.TabIndex = 4
        Me.lblTituloCliente.Text = "Cliente:"
        '
        'lblid_cliente
        '
        Me.lblid_cliente.AutoSize = True
        Me.lblid_cliente.Location = New System.Drawing.Point(415, 12)
        Me.lblid_cliente.Name = "lblid_cliente"
        Me.lblid_cliente.Size = New System.Drawing.Size(100, 13)
        Me.lblid_cliente.TabIndex = 5
        '
        'tabCartaPorte
        '
        Me.tabCartaPorte.Controls.Add(Me.tabMercancias)
        Me.tabCartaPorte.Controls.Add(Me.tabUbicaciones)
        Me.tabCartaPorte.Controls.Add(Me.tabOperador)
        Me.tabCartaPorte.Controls.Add(Me.tabTransporte)
        Me.tabCartaPorte.Location = New System.Drawing.Point(12, 35)
        Me.tabCartaPorte.Name = "tabCartaPorte"
        Me.tabCartaPorte.Size = New System.Drawing.Size(736, 420)
        Me.tabCartaPorte.TabIndex = 6
        '
        'tabMercancias
        '
        Me.tabMercancias.Controls.Add(Me.btnEliminarMercancia)
        Me.tabMercancias.Controls.Add(Me.btnGuardarMercancia)
        Me.tabMercancias.Controls.Add(Me.btnImportar)
        Me.tabMercancias.Controls.Add(Me.cboClaveUnidad)
        Me.tabMercancias.Controls.Add(Me.lblClaveUnidad)
        Me.tabMercancias.Controls.Add(Me.txtClaveProdServ)
        Me.tabMercancias.Controls.Add(Me.lblClaveProdServ)
        Me.tabMercancias.Controls.Add(Me.txtValor)
        Me.tabMercancias.Controls.Add(Me.lblValor)
        Me.tabMercancias.Controls.Add(Me.txtPeso)
        Me.tabMercancias.Controls.Add(Me.lblPeso)
        Me.tabMercancias.Controls.Add(Me.txtCantidad)
        Me.tabMercancias.Controls.Add(Me.lblCantidad)
        Me.tabMercancias.Controls.Add(Me.txtDescripcion)
        Me.tabMercancias.Controls.Add(Me.lblDescripcion)
        Me.tabMercancias.Controls.Add(Me.txtArticulo)
        Me.tabMercancias.Controls.Add(Me.lblArticulo)
        Me.tabMercancias.Controls.Add(Me.gridMercancias)
        Me.tabMercancias.Location = New System.Drawing.Point(4, 22)
        Me.tabMercancias.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMercancias.Name = "tabMercancias"
        Me.tabMercancias.Size = New System.Drawing.Size(728, 394)
        Me.tabMercancias.TabIndex = 0
        Me.tabMercancias.Text = "Mercancías"
        Me.tabMercancias.UseVisualStyleBackColor = True
        '
        'tabUbicaciones
        '
        Me.tabUbicaciones.Controls.Add(Me.grpDestino)
        Me.tabUbicaciones.Controls.Add(Me.grpOrigen)
        Me.tabUbicaciones.Location = New System.Drawing.Point(4, 22)
        Me.tabUbicaciones.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUbicaciones.Name = "tabUbicaciones"
        Me.tabUbicaciones.Size = New System.Drawing.Size(728, 394)
        Me.tabUbicaciones.TabIndex = 1
        Me.tabUbicaciones.Text = "Ubicaciones"
        Me.tabUbicaciones.UseVisualStyleBackColor = True
        '
        'tabOperador
        '
        Me.tabOperador.Controls.Add(Me.cboParteTransporte)
        Me.tabOperador.Controls.Add(Me.lblParteTransporte)
        Me.tabOperador.Controls.Add(Me.cboTipoFigura)
        Me.tabOperador.Controls.Add(Me.lblTipoFigura)
        Me.tabOperador.Controls.Add(Me.txtLicencia)
        Me.tabOperador.Controls.Add(Me.lblLicencia)
        Me.tabOperador.Controls.Add(Me.txtNombreOperador)
        Me.tabOperador.Controls.Add(Me.lblNombreOperador)
        Me.tabOperador.Controls.Add(Me.txtRfcOperador)
        Me.tabOperador.Controls.Add(Me.lblRfcOperador)
        Me.tabOperador.Location = New System.Drawing.Point(4, 22)
        Me.tabOperador.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOperador.Name = "tabOperador"
        Me.tabOperador.Size = New System.Drawing.Size(728, 394)
        Me.tabOperador.TabIndex = 2
        Me.tabOperador.Text = "Operador"
        Me.tabOperador.UseVisualStyleBackColor = True
        '
        'tabTransporte
        '
        Me.tabTransporte.Controls.Add(Me.txtPoliza)
        Me.tabTransporte.Controls.Add(Me.lblPoliza)
        Me.tabTransporte.Controls.Add(Me.txtAseguradora)
        Me.tabTransporte.Controls.Add(Me.lblAseguradora)
        Me.tabTransporte.Controls.Add(Me.txtPesoVehicular)
        Me.tabTransporte.Controls.Add(Me.lblPesoVehicular)
        Me.tabTransporte.Controls.Add(Me.txtAnioModelo)
        Me.tabTransporte.Controls.Add(Me.lblAnioModelo)
        Me.tabTransporte.Controls.Add(Me.txtPlaca)
        Me.tabTransporte.Controls.Add(Me.lblPlaca)
        Me.tabTransporte.Controls.Add(Me.cboConfVehicular)
        Me.tabTransporte.Controls.Add(Me.lblConfVehicular)
        Me.tabTransporte.Controls.Add(Me.txtNumPermSCT)
        Me.tabTransporte.Controls.Add(Me.lblNumPermSCT)
        Me.tabTransporte.Controls.Add(Me.cboPermSCT)
        Me.tabTransporte.Controls.Add(Me.lblPermSCT)
        Me.tabTransporte.Location = New System.Drawing.Point(4, 22)
        Me.tabTransporte.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTransporte.Name = "tabTransporte"
        Me.tabTransporte.Size = New System.Drawing.Size(728, 394)
        Me.tabTransporte.TabIndex = 3
        Me.tabTransporte.Text = "Transporte"
        Me.tabTransporte.UseVisualStyleBackColor = True
        '
        'gridMercancias
        '
        Me.gridMercancias.AllowUserToAddRows = False
        Me.gridMercancias.AllowUserToDeleteRows = False
        Me.gridMercancias.AutoGenerateColumns = False
        Me.gridMercancias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridMercancias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColIdInterno, Me.ColArticulo, Me.ColDescripcion, Me.ColCantidad, Me.ColClaveUnidad, Me.ColPeso, Me.ColValor})
        Me.gridMercancias.MultiSelect = False
        Me.gridMercancias.ReadOnly = True
        Me.gridMercancias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridMercancias.Location = New System.Drawing.Point(6, 6)
        Me.gridMercancias.Name = "gridMercancias"
        Me.gridMercancias.Size = New System.Drawing.Size(712, 230)
        Me.gridMercancias.TabIndex = 0
        '
        'lblArticulo
        '
        Me.lblArticulo.Location = New System.Drawing.Point(6, 245)
        Me.lblArticulo.Name = "lblArticulo"
        Me.lblArticulo.Size = New System.Drawing.Size(90, 13)
        Me.lblArticulo.TabIndex = 1
        Me.lblArticulo.Text = "Artículo"
        '
        'txtArticulo
        '
        Me.txtArticulo.Location = New System.Drawing.Point(6, 261)
        Me.txtArticulo.Name = "txtArticulo"
        Me.txtArticulo.Size = New System.Drawing.Size(90, 20)
        Me.txtArticulo.TabIndex = 2
        '
        'lblDescripcion
        '
        Me.lblDescripcion.Location = New System.Drawing.Point(104, 245)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(250, 13)
        Me.lblDescripcion.TabIndex = 3
        Me.lblDescripcion.Text = "Descripción"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(104, 261)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(250, 20)
        Me.txtDescripcion.TabIndex = 4
        '
        'lblCantidad
        '
        Me.lblCantidad.Location = New System.Drawing.Point(362, 245)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(70, 13)
        Me.lblCantidad.TabIndex = 5
        Me.lblCantidad.Text = "Cantidad"
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(362, 261)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(70, 20)
        Me.txtCantidad.TabIndex = 6
        '
        'lblPeso
        '
        Me.lblPeso.Location = New System.Drawing.Point(440, 245)
        Me.lblPeso.Name = "lblPeso"
        Me.lblPeso.Size = New System.Drawing.Size(70, 13)
        Me.lblPeso.TabIndex = 7
        Me.lblPeso.Text = "Peso kg"
        '
        'txtPeso
        '
        Me.txtPeso.Location = New System.Drawing.Point(440, 261)
        Me.txtPeso.Name = "txtPeso"
        Me.txtPeso.Size = New System.Drawing.Size(70, 20)
        Me.txtPeso.TabIndex = 8
        '
        'lblValor
        '
        Me.lblValor.Location = New System.Drawing.Point(518, 245)
        Me.lblValor.Name = "lblValor"
        Me.lblValor.Size = New System.Drawing.Size(80, 13)
        Me.lblValor.TabIndex = 9
        Me.lblValor.Text = "Valor"
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(518, 261)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(80, 20)
        Me.txtValor.TabIndex = 10
        '
        'lblClaveProdServ
        '
        Me.lblClaveProdServ.Location = New System.Drawing.Point(6, 290)
        Me.lblClaveProdServ.Name = "lblClaveProdServ"
        Me.lblClaveProdServ.Size = New System.Drawing.Size(90, 13)
        Me.lblClaveProdServ.TabIndex = 11
        Me.lblClaveProdServ.Text = "Clave Prod/Serv"
        '
        'txtClaveProdServ
        '
        Me.txtClaveProdServ.Location = New System.Drawing.Point(6, 306)
        Me.txtClaveProdServ.Name = "txtClaveProdServ"
        Me.txtClaveProdServ.Size = New System.Drawing.Size(90, 20)
        Me.txtClaveProdServ.TabIndex = 12
        '
        'lblClaveUnidad
        '
        Me.lblClaveUnidad.Location = New System.Drawing.Point(104, 290)
        Me.lblClaveUnidad.Name = "lblClaveUnidad"
        Me.lblClaveUnidad.Size = New System.Drawing.Size(200, 13)
        Me.lblClaveUnidad.TabIndex = 13
        Me.lblClaveUnidad.Text = "Clave Unidad"
        '
        'cboClaveUnidad
        '
        Me.cboClaveUnidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClaveUnidad.FormattingEnabled = True
        Me.cboClaveUnidad.Location = New System.Drawing.Point(104, 306)
        Me.cboClaveUnidad.Name = "cboClaveUnidad"
        Me.cboClaveUnidad.Size = New System.Drawing.Size(200, 21)
        Me.cboClaveUnidad.TabIndex = 14
        '
        'btnImportar
        '
        Me.btnImportar.Location = New System.Drawing.Point(6, 350)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(180, 30)
        Me.btnImportar.TabIndex = 15
        Me.btnImportar.Text = "Importar Artículos del Movimiento"
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'btnGuardarMercancia
        '
        Me.btnGuardarMercancia.Location = New System.Drawing.Point(196, 350)
        Me.btnGuardarMercancia.Name = "btnGuardarMercancia"
        Me.btnGuardarMercancia.Size = New System.Drawing.Size(130, 30)
        Me.btnGuardarMercancia.TabIndex = 16
        Me.btnGuardarMercancia.Text = "Guardar Mercancía"
        Me.btnGuardarMercancia.UseVisualStyleBackColor = True
        '
        'btnEliminarMercancia
        '
        Me.btnEliminarMercancia.Location = New System.Drawing.Point(336, 350)
        Me.btnEliminarMercancia.Name = "btnEliminarMercancia"
        Me.btnEliminarMercancia.Size = New System.Drawing.Size(130, 30)
        Me.btnEliminarMercancia.TabIndex = 17
        Me.btnEliminarMercancia.Text = "Eliminar Mercancía"
        Me.btnEliminarMercancia.UseVisualStyleBackColor = True
        '
        'grpOrigen
        '
        Me.grpOrigen.Controls.Add(Me.txtCalleOrigen)
        Me.grpOrigen.Controls.Add(Me.lblCalleOrigen)
        Me.grpOrigen.Controls.Add(Me.txtCPOrigen)
        Me.grpOrigen.Controls.Add(Me.lblCPOrigen)
        Me.grpOrigen.Controls.Add(Me.txtMunicipioOrigen)
        Me.grpOrigen.Controls.Add(Me.lblMunicipioOrigen)
        Me.grpOrigen.Controls.Add(Me.cboEstadoOrigen)
        Me.grpOrigen.Controls.Add(Me.lblEstadoOrigen)
        Me.grpOrigen.Controls.Add(Me.txtNombreOrigen)
        Me.grpOrigen.Controls.Add(Me.lblNombreOrigen)
        Me.grpOrigen.Controls.Add(Me.txtRfcOrigen)
        Me.grpOrigen.Controls.Add(Me.lblRfcOrigen)
        Me.grpOrigen.Location = New System.Drawing.Point(6, 6)
        Me.grpOrigen.Name = "grpOrigen"
        Me.grpOrigen.Size = New System.Drawing.Size(352, 300)
        Me.grpOrigen.TabIndex = 0
        Me.grpOrigen.Text = "Origen"
        Me.grpOrigen.TabStop = False
        '
        'lblRfcOrigen
        '
        Me.lblRfcOrigen.Location = New System.Drawing.Point(10, 23)
        Me.lblRfcOrigen.Name = "lblRfcOrigen"
        Me.lblRfcOrigen.Size = New System.Drawing.Size(130, 13)
        Me.lblRfcOrigen.TabIndex = 0
        Me.lblRfcOrigen.Text = "RFC"
        '
        'txtRfcOrigen
        '
        Me.txtRfcOrigen.Location = New System.Drawing.Point(145, 20)
        Me.txtRfcOrigen.Name = "txtRfcOrigen"
        Me.txtRfcOrigen.Size = New System.Drawing.Size(195, 20)
        Me.txtRfcOrigen.TabIndex = 1
        '
        'lblNombreOrigen
        '
        Me.lblNombreOrigen.Location = New System.Drawing.Point(10, 59)
        Me.lblNombreOrigen.Name = "lblNombreOrigen"
        Me.lblNombreOrigen.Size = New System.Drawing.Size(130, 13)
        Me.lblNombreOrigen.TabIndex = 2
        Me.lblNombreOrigen.Text = "Nombre o Razón Social"
        '
        'txtNombreOrigen
        '
        Me.txtNombreOrigen.Location = New System.Drawing.Point(145, 56)
        Me.txtNombreOrigen.Name = "txtNombreOrigen"
        Me.txtNombreOrigen.Size = New System.Drawing.Size(195, 20)
        Me.txtNombreOrigen.TabIndex = 3
        '
        'lblEstadoOrigen
        '
        Me.lblEstadoOrigen.Location = New System.Drawing.Point(10, 95)
        Me.lblEstadoOrigen.Name = "lblEstadoOrigen"
        Me.lblEstadoOrigen.Size = New System.Drawing.Size(130, 13)
        Me.lblEstadoOrigen.TabIndex = 4
        Me.lblEstadoOrigen.Text = "Estado"
        '
        'cboEstadoOrigen
        '
        Me.cboEstadoOrigen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEstadoOrigen.FormattingEnabled = True
        Me.cboEstadoOrigen.Location = New System.Drawing.Point(145, 92)
        Me.cboEstadoOrigen.Name = "cboEstadoOrigen"
        Me.cboEstadoOrigen.Size = New System.Drawing.Size(195, 21)
        Me.cboEstadoOrigen.TabIndex = 5
        '
        'lblMunicipioOrigen
        '
        Me.lblMunicipioOrigen.Location = New System.Drawing.Point(10, 131)
        Me.lblMunicipioOrigen.Name = "lblMunicipioOrigen"
        Me.lblMunicipioOrigen.Size = New System.Drawing.Size(130, 13)
        Me.lblMunicipioOrigen.TabIndex = 6
        Me.lblMunicipioOrigen.Text = "Municipio"
        '
        'txtMunicipioOrigen
        '
        Me.txtMunicipioOrigen.Location = New System.Drawing.Point(145, 128)
        Me.txtMunicipioOrigen.Name = "txtMunicipioOrigen"
        Me.txtMunicipioOrigen.Size = New System.Drawing.Size(195, 20)
        Me.txtMunicipioOrigen.TabIndex = 7
        '
        'lblCPOrigen
        '
        Me.lblCPOrigen.Location = New System.Drawing.Point(10, 167)
        Me.lblCPOrigen.Name = "lblCPOrigen"
        Me.lblCPOrigen.Size = New System.Drawing.Size(130, 13)
        Me.lblCPOrigen.TabIndex = 8
        Me.lblCPOrigen.Text = "Código Postal"
        '
        'txtCPOrigen
        '
        Me.txtCPOrigen.Location = New System.Drawing.Point(145, 164)
        Me.txtCPOrigen.Name = "txtCPOrigen"
        Me.txtCPOrigen.Size = New System.Drawing.Size(195, 20)
        Me.txtCPOrigen.TabIndex = 9
        '
        'lblCalleOrigen
        '
        Me.lblCalleOrigen.Location = New System.Drawing.Point(10, 203)
        Me.lblCalleOrigen.Name = "lblCalleOrigen"
        Me.lblCalleOrigen.Size = New System.Drawing.Size(130, 13)
        Me.lblCalleOrigen.TabIndex = 10
        Me.lblCalleOrigen.Text = "Calle"
        '
        'txtCalleOrigen
        '
        Me.txtCalleOrigen.Location = New System.Drawing.Point(145, 200)
        Me.txtCalleOrigen.Name = "txtCalleOrigen"
        Me.txtCalleOrigen.Size = New System.Drawing.Size(195, 20)
        Me.txtCalleOrigen.TabIndex = 11
        '
        'grpDestino
        '
        Me.grpDestino.Controls.Add(Me.txtKmDestino)
        Me.grpDestino.Controls.Add(Me.lblKmDestino)
        Me.grpDestino.Controls.Add(Me.txtCalleDestino)
        Me.grpDestino.Controls.Add(Me.lblCalleDestino)
        Me.grpDestino.Controls.Add(Me.txtCPDestino)
        Me.grpDestino.Controls.Add(Me.lblCPDestino)
        Me.grpDestino.Controls.Add(Me.txtMunicipioDestino)
        Me.grpDestino.Controls.Add(Me.lblMunicipioDestino)
        Me.grpDestino.Controls.Add(Me.cboEstadoDestino)
        Me.grpDestino.Controls.Add(Me.lblEstadoDestino)
        Me.grpDestino.Controls.Add(Me.txtNombreDestino)
        Me.grpDestino.Controls.Add(Me.lblNombreDestino)
        Me.grpDestino.Controls.Add(Me.txtRfcDestino)
        Me.grpDestino.Controls.Add(Me.lblRfcDestino)
        Me.grpDestino.Location = New System.Drawing.Point(366, 6)
        Me.grpDestino.Name = "grpDestino"
        Me.grpDestino.Size = New System.Drawing.Size(352, 300)
        Me.grpDestino.TabIndex = 1
        Me.grpDestino.Text = "Destino"
        Me.grpDestino.TabStop = False
        '
        'lblRfcDestino
        '
        Me.lblRfcDestino.Location = New System.Drawing.Point(10, 23)
        Me.lblRfcDestino.Name = "lblRfcDestino"
        Me.lblRfcDestino.Size = New System.Drawing.Size(130, 13)
        Me.lblRfcDestino.TabIndex = 0
        Me.lblRfcDestino.Text = "RFC"
        '
        'txtRfcDestino
        '
        Me.txtRfcDestino.Location = New System.Drawing.Point(145, 20)
        Me.txtRfcDestino.Name = "txtRfcDestino"
        Me.txtRfcDestino.Size = New System.Drawing.Size(195, 20)
        Me.txtRfcDestino.TabIndex = 1
        '
        'lblNombreDestino
        '
        Me.lblNombreDestino.Location = New System.Drawing.Point(10, 59)
        Me.lblNombreDestino.Name = "lblNombreDestino"
        Me.lblNombreDestino.Size = New System.Drawing.Size(130, 13)
        Me.lblNombreDestino.TabIndex = 2
        Me.lblNombreDestino.Text = "Nombre o Razón Social"
        '
        'txtNombreDestino
        '
        Me.txtNombreDestino.Location = New System.Drawing.Point(145, 56)
        Me.txtNombreDestino.Name = "txtNombreDestino"
        Me.txtNombreDestino.Size = New System.Drawing.Size(195, 20)
        Me.txtNombreDestino.TabIndex = 3
        '
        'lblEstadoDestino
        '
        Me.lblEstadoDestino.Location = New System.Drawing.Point(10, 95)
        Me.lblEstadoDestino.Name = "lblEstadoDestino"
        Me.lblEstadoDestino.Size = New System.Drawing.Size(130, 13)
        Me.lblEstadoDestino.TabIndex = 4
        Me.lblEstadoDestino.Text = "Estado"
        '
        'cboEstadoDestino
        '
        Me.cboEstadoDestino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEstadoDestino.FormattingEnabled = True
        Me.cboEstadoDestino.Location = New System.Drawing.Point(145, 92)
        Me.cboEstadoDestino.Name = "cboEstadoDestino"
        Me.cboEstadoDestino.Size = New System.Drawing.Size(195, 21)
        Me.cboEstadoDestino.TabIndex = 5
        '
        'lblMunicipioDestino
        '
        Me.lblMunicipioDestino.Location = New System.Drawing.Point(10, 131)
        Me.lblMunicipioDestino.Name = "lblMunicipioDestino"
        Me.lblMunicipioDestino.Size = New System.Drawing.Size(130, 13)
        Me.lblMunicipioDestino.TabIndex = 6
        Me.lblMunicipioDestino.Text = "Municipio"
        '
        'txtMunicipioDestino
        '
        Me.txtMunicipioDestino.Location = New System.Drawing.Point(145, 128)
        Me.txtMunicipioDestino.Name = "txtMunicipioDestino"
        Me.txtMunicipioDestino.Size = New System.Drawing.Size(195, 20)
        Me.txtMunicipioDestino.TabIndex = 7
        '
        'lblCPDestino
        '
        Me.lblCPDestino.Location = New System.Drawing.Point(10, 167)
        Me.lblCPDestino.Name = "lblCPDestino"
        Me.lblCPDestino.Size = New System.Drawing.Size(130, 13)
        Me.lblCPDestino.TabIndex = 8
        Me.lblCPDestino.Text = "Código Postal"
        '
        'txtCPDestino
        '
        Me.txtCPDestino.Location = New System.Drawing.Point(145, 164)
        Me.txtCPDestino.Name = "txtCPDestino"
        Me.txtCPDestino.Size = New System.Drawing.Size(195, 20)
        Me.txtCPDestino.TabIndex = 9
        '
        'lblCalleDestino
        '
        Me.lblCalleDestino.Location = New System.Drawing.Point(10, 203)
        Me.lblCalleDestino.Name = "lblCalleDestino"
        Me.lblCalleDestino.Size = New System.Drawing.Size(130, 13)
        Me.lblCalleDestino.TabIndex = 10
        Me.lblCalleDestino.Text = "Calle"
        '
        'txtCalleDestino
        '
        Me.txtCalleDestino.Location = New System.Drawing.Point(145, 200)
        Me.txtCalleDestino.Name = "txtCalleDestino"
        Me.txtCalleDestino.Size = New System.Drawing.Size(195, 20)
        Me.txtCalleDestino.TabIndex = 11
        '
        'lblKmDestino
        '
        Me.lblKmDestino.Location = New System.Drawing.Point(10, 239)
        Me.lblKmDestino.Name = "lblKmDestino"
        Me.lblKmDestino.Size = New System.Drawing.Size(130, 13)
        Me.lblKmDestino.TabIndex = 12
        Me.lblKmDestino.Text = "Km Recorridos"
        '
        'txtKmDestino
        '
        Me.txtKmDestino.Location = New System.Drawing.Point(145, 236)
        Me.txtKmDestino.Name = "txtKmDestino"
        Me.txtKmDestino.Size = New System.Drawing.Size(195, 20)
        Me.txtKmDestino.TabIndex = 13
        '
        'lblRfcOperador
        '
        Me.lblRfcOperador.Location = New System.Drawing.Point(10, 17)
        Me.lblRfcOperador.Name = "lblRfcOperador"
        Me.lblRfcOperador.Size = New System.Drawing.Size(130, 13)
        Me.lblRfcOperador.TabIndex = 0
        Me.lblRfcOperador.Text = "RFC"
        '
        'txtRfcOperador
        '
        Me.txtRfcOperador.Location = New System.Drawing.Point(145, 14)
        Me.txtRfcOperador.Name = "txtRfcOperador"
        Me.txtRfcOperador.Size = New System.Drawing.Size(260, 20)
        Me.txtRfcOperador.TabIndex = 1
        '
        'lblNombreOperador
        '
        Me.lblNombreOperador.Location = New System.Drawing.Point(10, 53)
        Me.lblNombreOperador.Name = "lblNombreOperador"
        Me.lblNombreOperador.Size = New System.Drawing.Size(130, 13)
        Me.lblNombreOperador.TabIndex = 2
        Me.lblNombreOperador.Text = "Nombre"
        '
        'txtNombreOperador
        '
        Me.txtNombreOperador.Location = New System.Drawing.Point(145, 50)
        Me.txtNombreOperador.Name = "txtNombreOperador"
        Me.txtNombreOperador.Size = New System.Drawing.Size(260, 20)
        Me.txtNombreOperador.TabIndex = 3
        '
        'lblLicencia
        '
        Me.lblLicencia.Location = New System.Drawing.Point(10, 89)
        Me.lblLicencia.Name = "lblLicencia"
        Me.lblLicencia.Size = New System.Drawing.Size(130, 13)
        Me.lblLicencia.TabIndex = 4
        Me.lblLicencia.Text = "Licencia"
        '
        'txtLicencia
        '
        Me.txtLicencia.Location = New System.Drawing.Point(145, 86)
        Me.txtLicencia.Name = "txtLicencia"
        Me.txtLicencia.Size = New System.Drawing.Size(260, 20)
        Me.txtLicencia.TabIndex = 5
        '
        'lblTipoFigura
        '
        Me.lblTipoFigura.Location = New System.Drawing.Point(10, 125)
        Me.lblTipoFigura.Name = "lblTipoFigura"
        Me.lblTipoFigura.Size = New System.Drawing.Size(130, 13)
        Me.lblTipoFigura.TabIndex = 6
        Me.lblTipoFigura.Text = "Tipo de Figura"
        '
        'cboTipoFigura
        '
        Me.cboTipoFigura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoFigura.FormattingEnabled = True
        Me.cboTipoFigura.Location = New System.Drawing.Point(145, 122)
        Me.cboTipoFigura.Name = "cboTipoFigura"
        Me.cboTipoFigura.Size = New System.Drawing.Size(260, 21)
        Me.cboTipoFigura.TabIndex = 7
        '
        'lblParteTransporte
        '
        Me.lblParteTransporte.Location = New System.Drawing.Point(10, 161)
        Me.lblParteTransporte.Name = "lblParteTransporte"
        Me.lblParteTransporte.Size = New System.Drawing.Size(130, 13)
        Me.lblParteTransporte.TabIndex = 8
        Me.lblParteTransporte.Text = "Parte de Transporte"
        '
        'cboParteTransporte
        '
        Me.cboParteTransporte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParteTransporte.FormattingEnabled = True
        Me.cboParteTransporte.Location = New System.Drawing.Point(145, 158)
        Me.cboParteTransporte.Name = "cboParteTransporte"
        Me.cboParteTransporte.Size = New System.Drawing.Size(260, 21)
        Me.cboParteTransporte.TabIndex = 9
        '
        'lblPermSCT
        '
        Me.lblPermSCT.Location = New System.Drawing.Point(10, 17)
        Me.lblPermSCT.Name = "lblPermSCT"
        Me.lblPermSCT.Size = New System.Drawing.Size(130, 13)
        Me.lblPermSCT.TabIndex = 0
        Me.lblPermSCT.Text = "Permiso SCT"
        '
        'cboPermSCT
        '
        Me.cboPermSCT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPermSCT.FormattingEnabled = True
        Me.cboPermSCT.Location = New System.Drawing.Point(145, 14)
        Me.cboPermSCT.Name = "cboPermSCT"
        Me.cboPermSCT.Size = New System.Drawing.Size(300, 21)
        Me.cboPermSCT.TabIndex = 1
        '
        'lblNumPermSCT
        '
        Me.lblNumPermSCT.Location = New System.Drawing.Point(10, 53)
        Me.lblNumPermSCT.Name = "lblNumPermSCT"
        Me.lblNumPermSCT.Size = New System.Drawing.Size(130, 13)
        Me.lblNumPermSCT.TabIndex = 2
        Me.lblNumPermSCT.Text = "Número de Permiso"
        '
        'txtNumPermSCT
        '
        Me.txtNumPermSCT.Location = New System.Drawing.Point(145, 50)
        Me.txtNumPermSCT.Name = "txtNumPermSCT"
        Me.txtNumPermSCT.Size = New System.Drawing.Size(300, 20)
        Me.txtNumPermSCT.TabIndex = 3
        '
        'lblConfVehicular
        '
        Me.lblConfVehicular.Location = New System.Drawing.Point(10, 89)
        Me.lblConfVehicular.Name = "lblConfVehicular"
        Me.lblConfVehicular.Size = New System.Drawing.Size(130, 13)
        Me.lblConfVehicular.TabIndex = 4
        Me.lblConfVehicular.Text = "Configuración Vehicular"
        '
        'cboConfVehicular
        '
        Me.cboConfVehicular.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConfVehicular.FormattingEnabled = True
        Me.cboConfVehicular.Location = New System.Drawing.Point(145, 86)
        Me.cboConfVehicular.Name = "cboConfVehicular"
        Me.cboConfVehicular.Size = New System.Drawing.Size(300, 21)
        Me.cboConfVehicular.TabIndex = 5
        '
        'lblPlaca
        '
        Me.lblPlaca.Location = New System.Drawing.Point(10, 125)
        Me.lblPlaca.Name = "lblPlaca"
        Me.lblPlaca.Size = New System.Drawing.Size(130, 13)
        Me.lblPlaca.TabIndex = 6
        Me.lblPlaca.Text = "Placa"
        '
        'txtPlaca
        '
        Me.txtPlaca.Location = New System.Drawing.Point(145, 122)
        Me.txtPlaca.Name = "txtPlaca"
        Me.txtPlaca.Size = New System.Drawing.Size(300, 20)
        Me.txtPlaca.TabIndex = 7
        '
        'lblAnioModelo
        '
        Me.lblAnioModelo.Location = New System.Drawing.Point(10, 161)
        Me.lblAnioModelo.Name = "lblAnioModelo"
        Me.lblAnioModelo.Size = New System.Drawing.Size(130, 13)
        Me.lblAnioModelo.TabIndex = 8
        Me.lblAnioModelo.Text = "Año Modelo"
        '
        'txtAnioModelo
        '
        Me.txtAnioModelo.Location = New System.Drawing.Point(145, 158)
        Me.txtAnioModelo.Name = "txtAnioModelo"
        Me.txtAnioModelo.Size = New System.Drawing.Size(300, 20)
        Me.txtAnioModelo.TabIndex = 9
        '
        'lblPesoVehicular
        '
        Me.lblPesoVehicular.Location = New System.Drawing.Point(10, 197)
        Me.lblPesoVehicular.Name = "lblPesoVehicular"
        Me.lblPesoVehicular.Size = New System.Drawing.Size(130, 13)
        Me.lblPesoVehicular.TabIndex = 10
        Me.lblPesoVehicular.Text = "Peso Vehicular (t)"
        '
        'txtPesoVehicular
        '
        Me.txtPesoVehicular.Location = New System.Drawing.Point(145, 194)
        Me.txtPesoVehicular.Name = "txtPesoVehicular"
        Me.txtPesoVehicular.Size = New System.Drawing.Size(300, 20)
        Me.txtPesoVehicular.TabIndex = 11
        '
        'lblAseguradora
        '
        Me.lblAseguradora.Location = New System.Drawing.Point(10, 233)
        Me.lblAseguradora.Name = "lblAseguradora"
        Me.lblAseguradora.Size = New System.Drawing.Size(130, 13)
        Me.lblAseguradora.TabIndex = 12
        Me.lblAseguradora.Text = "Aseguradora"
        '
        'txtAseguradora
        '
        Me.txtAseguradora.Location = New System.Drawing.Point(145, 230)
        Me.txtAseguradora.Name = "txtAseguradora"
        Me.txtAseguradora.Size = New System.Drawing.Size(300, 20)
        Me.txtAseguradora.TabIndex = 13
        '
        'lblPoliza
        '
        Me.lblPoliza.Location = New System.Drawing.Point(10, 269)
        Me.lblPoliza.Name = "lblPoliza"
        Me.lblPoliza.Size = New System.Drawing.Size(130, 13)
        Me.lblPoliza.TabIndex = 14
        Me.lblPoliza.Text = "Póliza"
        '
        'txtPoliza
        '
        Me.txtPoliza.Location = New System.Drawing.Point(145, 266)
        Me.txtPoliza.Name = "txtPoliza"
        Me.txtPoliza.Size = New System.Drawing.Size(300, 20)
        Me.txtPoliza.TabIndex = 15
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(536, 465)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(100, 30)
        Me.btnAceptar.TabIndex = 7
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(646, 465)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(100, 30)
        Me.btnCancelar.TabIndex = 8
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'ColIdInterno
        '
        Me.ColIdInterno.DataPropertyName = "idinterno"
        Me.ColIdInterno.HeaderText = "Id"
        Me.ColIdInterno.Name = "ColIdInterno"
        Me.ColIdInterno.ReadOnly = True
        Me.ColIdInterno.Width = 50
        '
        'ColArticulo
        '
        Me.ColArticulo.DataPropertyName = "articulo"
        Me.ColArticulo.HeaderText = "Artículo"
        Me.ColArticulo.Name = "ColArticulo"
        Me.ColArticulo.ReadOnly = True
        Me.ColArticulo.Width = 80
        '
        'ColDescripcion
        '
        Me.ColDescripcion.DataPropertyName = "descripcion"
        Me.ColDescripcion.HeaderText = "Descripción"
        Me.ColDescripcion.Name = "ColDescripcion"
        Me.ColDescripcion.ReadOnly = True
        Me.ColDescripcion.Width = 260
        '
        'ColCantidad
        '
        Me.ColCantidad.DataPropertyName = "cantidad"
        Me.ColCantidad.HeaderText = "Cantidad"
        Me.ColCantidad.Name = "ColCantidad"
        Me.ColCantidad.ReadOnly = True
        Me.ColCantidad.Width = 80
        '
        'ColClaveUnidad
        '
        Me.ColClaveUnidad.DataPropertyName = "claveunidad"
        Me.ColClaveUnidad.HeaderText = "Unidad"
        Me.ColClaveUnidad.Name = "ColClaveUnidad"
        Me.ColClaveUnidad.ReadOnly = True
        Me.ColClaveUnidad.Width = 70
        '
        'ColPeso
        '
        Me.ColPeso.DataPropertyName = "peso"
        Me.ColPeso.HeaderText = "Peso"
        Me.ColPeso.Name = "ColPeso"
        Me.ColPeso.ReadOnly = True
        Me.ColPeso.Width = 70
        '
        'ColValor
        '
        Me.ColValor.DataPropertyName = "valor"
        Me.ColValor.HeaderText = "Valor"
        Me.ColValor.Name = "ColValor"
        Me.ColValor.ReadOnly = True
        Me.ColValor.Width = 80
        '
        'FrmTrasladoCartaPorte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 505)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.tabCartaPorte)
        Me.Controls.Add(Me.lblid_cliente)
        Me.Controls.Add(Me.lblTituloCliente)
        Me.Controls.Add(Me.lblTipoCartaPorte)
        Me.Controls.Add(Me.lblTituloTipo)
        Me.Controls.Add(Me.lblMovimiento)
        Me.Controls.Add(Me.lblTituloMovimiento)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTrasladoCartaPorte"
        Me.Text = "Carta Porte del Traslado"
        CType(Me.gridMercancias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDestino.ResumeLayout(False)
        Me.grpDestino.PerformLayout()
        Me.grpOrigen.ResumeLayout(False)
        Me.grpOrigen.PerformLayout()
        Me.tabTransporte.ResumeLayout(False)
        Me.tabTransporte.PerformLayout()
        Me.tabOperador.ResumeLayout(False)
        Me.tabOperador.PerformLayout()
        Me.tabUbicaciones.ResumeLayout(False)
        Me.tabMercancias.ResumeLayout(False)
        Me.tabMercancias.PerformLayout()
        Me.tabCartaPorte.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTituloMovimiento As System.Windows.Forms.Label
    Friend WithEvents lblMovimiento As System.Windows.Forms.Label
    Friend WithEvents lblTituloTipo As System.Windows.Forms.Label
    Friend WithEvents lblTipoCartaPorte As System.Windows.Forms.Label
    Friend WithEvents lblTituloCliente As System.Windows.Forms.Label
    Friend WithEvents lblid_cliente As System.Windows.Forms.Label
    Friend WithEvents tabCartaPorte As System.Windows.Forms.TabControl
    Friend WithEvents tabMercancias As System.Windows.Forms.TabPage
    Friend WithEvents tabUbicaciones As System.Windows.Forms.TabPage
    Friend WithEvents tabOperador As System.Windows.Forms.TabPage
    Friend WithEvents tabTransporte As System.Windows.Forms.TabPage
    Friend WithEvents gridMercancias As System.Windows.Forms.DataGridView
    Friend WithEvents lblArticulo As System.Windows.Forms.Label
    Friend WithEvents txtArticulo As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    Friend WithEvents lblPeso As System.Windows.Forms.Label
    Friend WithEvents txtPeso As System.Windows.Forms.TextBox
    Friend WithEvents lblValor As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents lblClaveProdServ As System.Windows.Forms.Label
    Friend WithEvents txtClaveProdServ As System.Windows.Forms.TextBox
    Friend WithEvents lblClaveUnidad As System.Windows.Forms.Label
    Friend WithEvents cboClaveUnidad As System.Windows.Forms.ComboBox
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents btnGuardarMercancia As System.Windows.Forms.Button
    Friend WithEvents btnEliminarMercancia As System.Windows.Forms.Button
    Friend WithEvents grpOrigen As System.Windows.Forms.GroupBox
    Friend WithEvents lblRfcOrigen As System.Windows.Forms.Label
    Friend WithEvents txtRfcOrigen As System.Windows.Forms.TextBox
    Friend WithEvents lblNombreOrigen As System.Windows.Forms.Label
    Friend WithEvents txtNombreOrigen As System.Windows.Forms.TextBox
    Friend WithEvents lblEstadoOrigen As System.Windows.Forms.Label
    Friend WithEvents cboEstadoOrigen As System.Windows.Forms.ComboBox
    Friend WithEvents lblMunicipioOrigen As System.Windows.Forms.Label
    Friend WithEvents txtMunicipioOrigen As System.Windows.Forms.TextBox
    Friend WithEvents lblCPOrigen As System.Windows.Forms.Label
    Friend WithEvents txtCPOrigen As System.Windows.Forms.TextBox
    Friend WithEvents lblCalleOrigen As System.Windows.Forms.Label
    Friend WithEvents txtCalleOrigen As System.Windows.Forms.TextBox
    Friend WithEvents grpDestino As System.Windows.Forms.GroupBox
    Friend WithEvents lblRfcDestino As System.Windows.Forms.Label
    Friend WithEvents txtRfcDestino As System.Windows.Forms.TextBox
    Friend WithEvents lblNombreDestino As System.Windows.Forms.Label
    Friend WithEvents txtNombreDestino As System.Windows.Forms.TextBox
    Friend WithEvents lblEstadoDestino As System.Windows.Forms.Label
    Friend WithEvents cboEstadoDestino As System.Windows.Forms.ComboBox
    Friend WithEvents lblMunicipioDestino As System.Windows.Forms.Label
    Friend WithEvents txtMunicipioDestino As System.Windows.Forms.TextBox
    Friend WithEvents lblCPDestino As System.Windows.Forms.Label
    Friend WithEvents txtCPDestino As System.Windows.Forms.TextBox
    Friend WithEvents lblCalleDestino As System.Windows.Forms.Label
    Friend WithEvents txtCalleDestino As System.Windows.Forms.TextBox
    Friend WithEvents lblKmDestino As System.Windows.Forms.Label
    Friend WithEvents txtKmDestino As System.Windows.Forms.TextBox
    Friend WithEvents lblRfcOperador As System.Windows.Forms.Label
    Friend WithEvents txtRfcOperador As System.Windows.Forms.TextBox
    Friend WithEvents lblNombreOperador As System.Windows.Forms.Label
    Friend WithEvents txtNombreOperador As System.Windows.Forms.TextBox
    Friend WithEvents lblLicencia As System.Windows.Forms.Label
    Friend WithEvents txtLicencia As System.Windows.Forms.TextBox
    Friend WithEvents lblTipoFigura As System.Windows.Forms.Label
    Friend WithEvents cboTipoFigura As System.Windows.Forms.ComboBox
    Friend WithEvents lblParteTransporte As System.Windows.Forms.Label
    Friend WithEvents cboParteTransporte As System.Windows.Forms.ComboBox
    Friend WithEvents lblPermSCT As System.Windows.Forms.Label
    Friend WithEvents cboPermSCT As System.Windows.Forms.ComboBox
    Friend WithEvents lblNumPermSCT As System.Windows.Forms.Label
    Friend WithEvents txtNumPermSCT As System.Windows.Forms.TextBox
    Friend WithEvents lblConfVehicular As System.Windows.Forms.Label
    Friend WithEvents cboConfVehicular As System.Windows.Forms.ComboBox
    Friend WithEvents lblPlaca As System.Windows.Forms.Label
    Friend WithEvents txtPlaca As System.Windows.Forms.TextBox
    Friend WithEvents lblAnioModelo As System.Windows.Forms.Label
    Friend WithEvents txtAnioModelo As System.Windows.Forms.TextBox
    Friend WithEvents lblPesoVehicular As System.Windows.Forms.Label
    Friend WithEvents txtPesoVehicular As System.Windows.Forms.TextBox
    Friend WithEvents lblAseguradora As System.Windows.Forms.Label
    Friend WithEvents txtAseguradora As System.Windows.Forms.TextBox
    Friend WithEvents lblPoliza As System.Windows.Forms.Label
    Friend WithEvents txtPoliza As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents ColIdInterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColArticulo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCantidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColClaveUnidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColPeso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColValor As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
