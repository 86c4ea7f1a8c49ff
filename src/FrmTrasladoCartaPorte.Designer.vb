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
        Me.lblMovimiento = New System.Windows.Forms.Label()
        Me.lblTipoCartaPorte = New System.Windows.Forms.Label()
        Me.lblid_cliente = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblMovimiento
        '
        Me.lblMovimiento.AutoSize = True
        Me.lblMovimiento.Location = New System.Drawing.Point(12, 15)
        Me.lblMovimiento.Name = "lblMovimiento"
        Me.lblMovimiento.Size = New System.Drawing.Size(0, 13)
        Me.lblMovimiento.TabIndex = 0
        '
        'lblTipoCartaPorte
        '
        Me.lblTipoCartaPorte.AutoSize = True
        Me.lblTipoCartaPorte.Location = New System.Drawing.Point(200, 15)
        Me.lblTipoCartaPorte.Name = "lblTipoCartaPorte"
        Me.lblTipoCartaPorte.Size = New System.Drawing.Size(0, 13)
        Me.lblTipoCartaPorte.TabIndex = 1
        '
        'lblid_cliente
        '
        Me.lblid_cliente.AutoSize = True
        Me.lblid_cliente.Location = New System.Drawing.Point(400, 15)
        Me.lblid_cliente.Name = "lblid_cliente"
        Me.lblid_cliente.Size = New System.Drawing.Size(0, 13)
        Me.lblid_cliente.TabIndex = 2
        '
        'FrmTrasladoCartaPorte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.lblid_cliente)
        Me.Controls.Add(Me.lblTipoCartaPorte)
        Me.Controls.Add(Me.lblMovimiento)
        Me.Name = "FrmTrasladoCartaPorte"
        Me.Text = "Carta Porte"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMovimiento As System.Windows.Forms.Label
    Friend WithEvents lblTipoCartaPorte As System.Windows.Forms.Label
    Friend WithEvents lblid_cliente As System.Windows.Forms.Label
End Class
