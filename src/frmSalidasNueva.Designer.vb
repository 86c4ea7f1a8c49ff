<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSalidasNueva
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSalida = New System.Windows.Forms.Label()
        Me.lblSucursal = New System.Windows.Forms.Label()
        Me.cbSucursal = New System.Windows.Forms.ComboBox()
        Me.lblOperador = New System.Windows.Forms.Label()
        Me.cbOperador = New System.Windows.Forms.ComboBox()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.dtFecha = New System.Windows.Forms.DateTimePicker()
        Me.lblFactura = New System.Windows.Forms.Label()
        Me.txtFactura = New System.Windows.Forms.TextBox()
        Me.btnAgregarFactura = New System.Windows.Forms.Button()
        Me.btnQuitarFactura = New System.Windows.Forms.Button()
        Me.lstFacturas = New System.Windows.Forms.ListBox()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblSalida
        '
        Me.lblSalida.Location = New System.Drawing.Point(12, 9)
        Me.lblSalida.Name = "lblSalida"
        Me.lblSalida.Size = New System.Drawing.Size(300, 20)
        Me.lblSalida.TabIndex = 0
        Me.lblSalida.Text = "Nueva salida"
        '
        'lblSucursal
        '
        Me.lblSucursal.Location = New System.Drawing.Point(12, 38)
        Me.lblSucursal.Name = "lblSucursal"
        Me.lblSucursal.Size = New System.Drawing.Size(80, 20)
        Me.lblSucursal.TabIndex = 1
        Me.lblSucursal.Text = "Sucursal:"
        '
        'cbSucursal
        '
        Me.cbSucursal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSucursal.Location = New System.Drawing.Point(98, 35)
        Me.cbSucursal.Name = "cbSucursal"
        Me.cbSucursal.Size = New System.Drawing.Size(214, 21)
        Me.cbSucursal.TabIndex = 2
        '
        'lblOperador
        '
        Me.lblOperador.Location = New System.Drawing.Point(12, 66)
        Me.lblOperador.Name = "lblOperador"
        Me.lblOperador.Size = New System.Drawing.Size(80, 20)
        Me.lblOperador.TabIndex = 3
        Me.lblOperador.Text = "Operador:"
        '
        'cbOperador
        '
        Me.cbOperador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOperador.Location = New System.Drawing.Point(98, 63)
        Me.cbOperador.Name = "cbOperador"
        Me.cbOperador.Size = New System.Drawing.Size(214, 21)
        Me.cbOperador.TabIndex = 4
        '
        'lblFecha
        '
        Me.lblFecha.Location = New System.Drawing.Point(12, 94)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(80, 20)
        Me.lblFecha.TabIndex = 5
        Me.lblFecha.Text = "Fecha:"
        '
        'dtFecha
        '
        Me.dtFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtFecha.Location = New System.Drawing.Point(98, 91)
        Me.dtFecha.Name = "dtFecha"
        Me.dtFecha.Size = New System.Drawing.Size(120, 20)
        Me.dtFecha.TabIndex = 6
        '
        'lblFactura
        '
        Me.lblFactura.Location = New System.Drawing.Point(12, 122)
        Me.lblFactura.Name = "lblFactura"
        Me.lblFactura.Size = New System.Drawing.Size(80, 20)
        Me.lblFactura.TabIndex = 7
        Me.lblFactura.Text = "Factura:"
        '
        'txtFactura
        '
        Me.txtFactura.Location = New System.Drawing.Point(98, 119)
        Me.txtFactura.Name = "txtFactura"
        Me.txtFactura.Size = New System.Drawing.Size(120, 20)
        Me.txtFactura.TabIndex = 8
        '
        'btnAgregarFactura
        '
        Me.btnAgregarFactura.Location = New System.Drawing.Point(224, 117)
        Me.btnAgregarFactura.Name = "btnAgregarFactura"
        Me.btnAgregarFactura.Size = New System.Drawing.Size(88, 24)
        Me.btnAgregarFactura.TabIndex = 9
        Me.btnAgregarFactura.Text = "Agregar"
        '
        'btnQuitarFactura
        '
        Me.btnQuitarFactura.Location = New System.Drawing.Point(318, 117)
        Me.btnQuitarFactura.Name = "btnQuitarFactura"
        Me.btnQuitarFactura.Size = New System.Drawing.Size(88, 24)
        Me.btnQuitarFactura.TabIndex = 10
        Me.btnQuitarFactura.Text = "Quitar"
        '
        'lstFacturas
        '
        Me.lstFacturas.Location = New System.Drawing.Point(98, 147)
        Me.lstFacturas.Name = "lstFacturas"
        Me.lstFacturas.Size = New System.Drawing.Size(308, 134)
        Me.lstFacturas.TabIndex = 11
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(318, 289)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(88, 26)
        Me.btnGuardar.TabIndex = 12
        Me.btnGuardar.Text = "Guardar"
        '
        'frmSalidasNueva
        '
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.lblSalida)
        Me.Controls.Add(Me.lblSucursal)
        Me.Controls.Add(Me.cbSucursal)
        Me.Controls.Add(Me.lblOperador)
        Me.Controls.Add(Me.cbOperador)
        Me.Controls.Add(Me.lblFecha)
        Me.Controls.Add(Me.dtFecha)
        Me.Controls.Add(Me.lblFactura)
        Me.Controls.Add(Me.txtFactura)
        Me.Controls.Add(Me.btnAgregarFactura)
        Me.Controls.Add(Me.btnQuitarFactura)
        Me.Controls.Add(Me.lstFacturas)
        Me.Controls.Add(Me.btnGuardar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSalidasNueva"
        Me.Text = "Salida manual"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblSalida As System.Windows.Forms.Label
    Friend WithEvents lblSucursal As System.Windows.Forms.Label
    Friend WithEvents cbSucursal As System.Windows.Forms.ComboBox
    Friend WithEvents lblOperador As System.Windows.Forms.Label
    Friend WithEvents cbOperador As System.Windows.Forms.ComboBox
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents dtFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFactura As System.Windows.Forms.Label
    Friend WithEvents txtFactura As System.Windows.Forms.TextBox
    Friend WithEvents btnAgregarFactura As System.Windows.Forms.Button
    Friend WithEvents btnQuitarFactura As System.Windows.Forms.Button
    Friend WithEvents lstFacturas As System.Windows.Forms.ListBox
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
End Class
