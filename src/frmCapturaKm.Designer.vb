<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCapturaKm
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.LblOrden = New System.Windows.Forms.Label()
        Me.txtMovimiento = New System.Windows.Forms.TextBox()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.lblVehiculo = New System.Windows.Forms.Label()
        Me.txtId_Vehiculo = New System.Windows.Forms.TextBox()
        Me.LblKm = New System.Windows.Forms.Label()
        Me.txtKm = New System.Windows.Forms.TextBox()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(12, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(360, 20)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Kilometraje"
        '
        'LblOrden
        '
        Me.LblOrden.AutoSize = True
        Me.LblOrden.Location = New System.Drawing.Point(12, 41)
        Me.LblOrden.Name = "LblOrden"
        Me.LblOrden.Size = New System.Drawing.Size(39, 13)
        Me.LblOrden.TabIndex = 1
        Me.LblOrden.Text = "Orden:"
        '
        'txtMovimiento
        '
        Me.txtMovimiento.Location = New System.Drawing.Point(90, 38)
        Me.txtMovimiento.Name = "txtMovimiento"
        Me.txtMovimiento.ReadOnly = True
        Me.txtMovimiento.Size = New System.Drawing.Size(120, 20)
        Me.txtMovimiento.TabIndex = 2
        '
        'txtTipo
        '
        Me.txtTipo.Location = New System.Drawing.Point(216, 38)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.ReadOnly = True
        Me.txtTipo.Size = New System.Drawing.Size(30, 20)
        Me.txtTipo.TabIndex = 3
        '
        'lblVehiculo
        '
        Me.lblVehiculo.Location = New System.Drawing.Point(12, 67)
        Me.lblVehiculo.Name = "lblVehiculo"
        Me.lblVehiculo.Size = New System.Drawing.Size(72, 13)
        Me.lblVehiculo.TabIndex = 4
        Me.lblVehiculo.Text = "Vehiculo"
        '
        'txtId_Vehiculo
        '
        Me.txtId_Vehiculo.Location = New System.Drawing.Point(90, 64)
        Me.txtId_Vehiculo.Name = "txtId_Vehiculo"
        Me.txtId_Vehiculo.ReadOnly = True
        Me.txtId_Vehiculo.Size = New System.Drawing.Size(282, 20)
        Me.txtId_Vehiculo.TabIndex = 5
        '
        'LblKm
        '
        Me.LblKm.AutoSize = True
        Me.LblKm.Location = New System.Drawing.Point(12, 93)
        Me.LblKm.Name = "LblKm"
        Me.LblKm.Size = New System.Drawing.Size(63, 13)
        Me.LblKm.TabIndex = 6
        Me.LblKm.Text = "Kilometraje:"
        '
        'txtKm
        '
        Me.txtKm.Location = New System.Drawing.Point(90, 90)
        Me.txtKm.Name = "txtKm"
        Me.txtKm.Size = New System.Drawing.Size(120, 20)
        Me.txtKm.TabIndex = 7
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(211, 124)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(80, 23)
        Me.CmdAceptar.TabIndex = 8
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancelar
        '
        Me.CmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancelar.Location = New System.Drawing.Point(292, 124)
        Me.CmdCancelar.Name = "CmdCancelar"
        Me.CmdCancelar.Size = New System.Drawing.Size(80, 23)
        Me.CmdCancelar.TabIndex = 9
        Me.CmdCancelar.Text = "Cancelar"
        Me.CmdCancelar.UseVisualStyleBackColor = True
        '
        'frmCapturaKm
        '
        Me.AcceptButton = Me.CmdAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancelar
        Me.ClientSize = New System.Drawing.Size(384, 159)
        Me.Controls.Add(Me.CmdCancelar)
        Me.Controls.Add(Me.CmdAceptar)
        Me.Controls.Add(Me.txtKm)
        Me.Controls.Add(Me.LblKm)
        Me.Controls.Add(Me.txtId_Vehiculo)
        Me.Controls.Add(Me.lblVehiculo)
        Me.Controls.Add(Me.txtTipo)
        Me.Controls.Add(Me.txtMovimiento)
        Me.Controls.Add(Me.LblOrden)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCapturaKm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Captura de Kilometraje"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents LblOrden As System.Windows.Forms.Label
    Friend WithEvents txtMovimiento As System.Windows.Forms.TextBox
    Friend WithEvents txtTipo As System.Windows.Forms.TextBox
    Friend WithEvents lblVehiculo As System.Windows.Forms.Label
    Friend WithEvents txtId_Vehiculo As System.Windows.Forms.TextBox
    Friend WithEvents LblKm As System.Windows.Forms.Label
    Friend WithEvents txtKm As System.Windows.Forms.TextBox
    Friend WithEvents CmdAceptar As System.Windows.Forms.Button
    Friend WithEvents CmdCancelar As System.Windows.Forms.Button
End Class
