<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelEst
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
        Me.LblDivision = New System.Windows.Forms.Label()
        Me.CboDivision = New System.Windows.Forms.ComboBox()
        Me.LblDepto = New System.Windows.Forms.Label()
        Me.CboDepto = New System.Windows.Forms.ComboBox()
        Me.LblFamilia = New System.Windows.Forms.Label()
        Me.CboFamilia = New System.Windows.Forms.ComboBox()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblDivision
        '
        Me.LblDivision.AutoSize = True
        Me.LblDivision.Location = New System.Drawing.Point(12, 15)
        Me.LblDivision.Name = "LblDivision"
        Me.LblDivision.Size = New System.Drawing.Size(47, 13)
        Me.LblDivision.TabIndex = 0
        Me.LblDivision.Text = "Division:"
        '
        'CboDivision
        '
        Me.CboDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDivision.Location = New System.Drawing.Point(100, 12)
        Me.CboDivision.Name = "CboDivision"
        Me.CboDivision.Size = New System.Drawing.Size(250, 21)
        Me.CboDivision.TabIndex = 1
        '
        'LblDepto
        '
        Me.LblDepto.AutoSize = True
        Me.LblDepto.Location = New System.Drawing.Point(12, 42)
        Me.LblDepto.Name = "LblDepto"
        Me.LblDepto.Size = New System.Drawing.Size(77, 13)
        Me.LblDepto.TabIndex = 2
        Me.LblDepto.Text = "Departamento:"
        '
        'CboDepto
        '
        Me.CboDepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDepto.Location = New System.Drawing.Point(100, 39)
        Me.CboDepto.Name = "CboDepto"
        Me.CboDepto.Size = New System.Drawing.Size(250, 21)
        Me.CboDepto.TabIndex = 3
        '
        'LblFamilia
        '
        Me.LblFamilia.AutoSize = True
        Me.LblFamilia.Location = New System.Drawing.Point(12, 69)
        Me.LblFamilia.Name = "LblFamilia"
        Me.LblFamilia.Size = New System.Drawing.Size(42, 13)
        Me.LblFamilia.TabIndex = 4
        Me.LblFamilia.Text = "Familia:"
        '
        'CboFamilia
        '
        Me.CboFamilia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFamilia.Location = New System.Drawing.Point(100, 66)
        Me.CboFamilia.Name = "CboFamilia"
        Me.CboFamilia.Size = New System.Drawing.Size(250, 21)
        Me.CboFamilia.TabIndex = 5
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(189, 100)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(80, 23)
        Me.CmdAceptar.TabIndex = 6
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancelar
        '
        Me.CmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancelar.Location = New System.Drawing.Point(270, 100)
        Me.CmdCancelar.Name = "CmdCancelar"
        Me.CmdCancelar.Size = New System.Drawing.Size(80, 23)
        Me.CmdCancelar.TabIndex = 7
        Me.CmdCancelar.Text = "Cancelar"
        Me.CmdCancelar.UseVisualStyleBackColor = True
        '
        'frmSelEst
        '
        Me.AcceptButton = Me.CmdAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancelar
        Me.ClientSize = New System.Drawing.Size(362, 135)
        Me.Controls.Add(Me.CmdCancelar)
        Me.Controls.Add(Me.CmdAceptar)
        Me.Controls.Add(Me.CboFamilia)
        Me.Controls.Add(Me.LblFamilia)
        Me.Controls.Add(Me.CboDepto)
        Me.Controls.Add(Me.LblDepto)
        Me.Controls.Add(Me.CboDivision)
        Me.Controls.Add(Me.LblDivision)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelEst"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seleccion de Estructura"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblDivision As System.Windows.Forms.Label
    Friend WithEvents CboDivision As System.Windows.Forms.ComboBox
    Friend WithEvents LblDepto As System.Windows.Forms.Label
    Friend WithEvents CboDepto As System.Windows.Forms.ComboBox
    Friend WithEvents LblFamilia As System.Windows.Forms.Label
    Friend WithEvents CboFamilia As System.Windows.Forms.ComboBox
    Friend WithEvents CmdAceptar As System.Windows.Forms.Button
    Friend WithEvents CmdCancelar As System.Windows.Forms.Button
End Class
