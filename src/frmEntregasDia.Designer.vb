<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntregasDia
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
        Me.lblSolicitud = New System.Windows.Forms.Label()
        Me.dgvEntregas = New System.Windows.Forms.DataGridView()
        Me.DgvEntregaEntrega = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaDireccion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaService = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaSetup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvEntregaParcial = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CType(Me.dgvEntregas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSolicitud
        '
        Me.lblSolicitud.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSolicitud.Name = "lblSolicitud"
        Me.lblSolicitud.Size = New System.Drawing.Size(800, 24)
        Me.lblSolicitud.TabIndex = 0
        Me.lblSolicitud.Text = "Solicitud"
        '
        'dgvEntregas
        '
        Me.dgvEntregas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DgvEntregaEntrega, Me.DgvEntregaFactura, Me.DgvEntregaCliente, Me.DgvEntregaDireccion, Me.DgvEntregaService, Me.DgvEntregaSetup, Me.DgvEntregaParcial})
        Me.dgvEntregas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEntregas.Name = "dgvEntregas"
        Me.dgvEntregas.TabIndex = 1
        '
        'DgvEntregaEntrega
        '
        Me.DgvEntregaEntrega.DataPropertyName = "entrega"
        Me.DgvEntregaEntrega.HeaderText = "Entrega"
        Me.DgvEntregaEntrega.Name = "DgvEntregaEntrega"
        '
        'DgvEntregaFactura
        '
        Me.DgvEntregaFactura.DataPropertyName = "factura"
        Me.DgvEntregaFactura.HeaderText = "Factura"
        Me.DgvEntregaFactura.Name = "DgvEntregaFactura"
        '
        'DgvEntregaCliente
        '
        Me.DgvEntregaCliente.DataPropertyName = "cliente"
        Me.DgvEntregaCliente.HeaderText = "Cliente"
        Me.DgvEntregaCliente.Name = "DgvEntregaCliente"
        Me.DgvEntregaCliente.Width = 220
        '
        'DgvEntregaDireccion
        '
        Me.DgvEntregaDireccion.DataPropertyName = "direccion"
        Me.DgvEntregaDireccion.HeaderText = "Dirección"
        Me.DgvEntregaDireccion.Name = "DgvEntregaDireccion"
        Me.DgvEntregaDireccion.Width = 260
        '
        'DgvEntregaService
        '
        Me.DgvEntregaService.DataPropertyName = "service"
        Me.DgvEntregaService.HeaderText = "Descarga (min)"
        Me.DgvEntregaService.Name = "DgvEntregaService"
        '
        'DgvEntregaSetup
        '
        Me.DgvEntregaSetup.DataPropertyName = "setup"
        Me.DgvEntregaSetup.HeaderText = "Carga (min)"
        Me.DgvEntregaSetup.Name = "DgvEntregaSetup"
        '
        'DgvEntregaParcial
        '
        Me.DgvEntregaParcial.DataPropertyName = "esentregaparcial"
        Me.DgvEntregaParcial.HeaderText = "Parcial"
        Me.DgvEntregaParcial.Name = "DgvEntregaParcial"
        '
        'frmEntregasDia
        '
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.dgvEntregas)
        Me.Controls.Add(Me.lblSolicitud)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmEntregasDia"
        Me.Text = "Entregas del día"
        CType(Me.dgvEntregas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblSolicitud As System.Windows.Forms.Label
    Friend WithEvents dgvEntregas As System.Windows.Forms.DataGridView
    Friend WithEvents DgvEntregaEntrega As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaFactura As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaDireccion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaService As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaSetup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DgvEntregaParcial As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
