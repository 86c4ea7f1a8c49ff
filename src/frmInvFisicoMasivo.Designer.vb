<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvFisicoMasivo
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
        Me.lblIntro = New System.Windows.Forms.Label()
        Me.lblSnapCap = New System.Windows.Forms.Label()
        Me.cboSnapshot = New System.Windows.Forms.ComboBox()
        Me.pnlCtx = New System.Windows.Forms.Panel()
        Me.lblCtx = New System.Windows.Forms.Label()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.pnlCtx.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblIntro
        '
        Me.lblIntro.Location = New System.Drawing.Point(18, 16)
        Me.lblIntro.Name = "lblIntro"
        Me.lblIntro.Size = New System.Drawing.Size(524, 44)
        Me.lblIntro.TabIndex = 0
        Me.lblIntro.Text = "Crea el inventario fisico del periodo para TODAS las sucursales, tomando las exis" & _
    "tencias congeladas del snapshot que elijas. Las sucursales sin stock quedan en c" & _
    "eros."
        '
        'lblSnapCap
        '
        Me.lblSnapCap.AutoSize = True
        Me.lblSnapCap.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSnapCap.Location = New System.Drawing.Point(18, 68)
        Me.lblSnapCap.Name = "lblSnapCap"
        Me.lblSnapCap.Size = New System.Drawing.Size(120, 15)
        Me.lblSnapCap.TabIndex = 1
        Me.lblSnapCap.Text = "Snapshot de origen"
        '
        'cboSnapshot
        '
        Me.cboSnapshot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSnapshot.FormattingEnabled = True
        Me.cboSnapshot.Location = New System.Drawing.Point(18, 87)
        Me.cboSnapshot.Name = "cboSnapshot"
        Me.cboSnapshot.Size = New System.Drawing.Size(524, 23)
        Me.cboSnapshot.TabIndex = 2
        '
        'pnlCtx
        '
        Me.pnlCtx.BackColor = System.Drawing.Color.White
        Me.pnlCtx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCtx.Controls.Add(Me.lblCtx)
        Me.pnlCtx.Location = New System.Drawing.Point(18, 124)
        Me.pnlCtx.Name = "pnlCtx"
        Me.pnlCtx.Size = New System.Drawing.Size(524, 108)
        Me.pnlCtx.TabIndex = 3
        '
        'lblCtx
        '
        Me.lblCtx.Location = New System.Drawing.Point(12, 9)
        Me.lblCtx.Name = "lblCtx"
        Me.lblCtx.Size = New System.Drawing.Size(500, 92)
        Me.lblCtx.TabIndex = 0
        Me.lblCtx.Text = ""
        '
        'btnGenerar
        '
        Me.btnGenerar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnGenerar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnGenerar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnGenerar.ForeColor = System.Drawing.Color.White
        Me.btnGenerar.Location = New System.Drawing.Point(302, 252)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(240, 34)
        Me.btnGenerar.TabIndex = 5
        Me.btnGenerar.Text = "Generar TODAS las sucursales"
        Me.btnGenerar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnCancelar.Location = New System.Drawing.Point(208, 252)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(84, 34)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmInvFisicoMasivo
        '
        Me.AcceptButton = Me.btnGenerar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(560, 306)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.pnlCtx)
        Me.Controls.Add(Me.cboSnapshot)
        Me.Controls.Add(Me.lblSnapCap)
        Me.Controls.Add(Me.lblIntro)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInvFisicoMasivo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Generar inventario fisico masivo"
        Me.pnlCtx.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblIntro As System.Windows.Forms.Label
    Friend WithEvents lblSnapCap As System.Windows.Forms.Label
    Friend WithEvents cboSnapshot As System.Windows.Forms.ComboBox
    Friend WithEvents pnlCtx As System.Windows.Forms.Panel
    Friend WithEvents lblCtx As System.Windows.Forms.Label
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
