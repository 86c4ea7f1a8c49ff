<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNuevaFamila
    Inherits frmNuevoCatalogo

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboDivision = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboDepto = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Division :"
        '
        'cboDivision
        '
        Me.cboDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDivision.Location = New System.Drawing.Point(80, 80)
        Me.cboDivision.Name = "cboDivision"
        Me.cboDivision.Size = New System.Drawing.Size(220, 21)
        Me.cboDivision.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Depto :"
        '
        'cboDepto
        '
        Me.cboDepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDepto.Location = New System.Drawing.Point(80, 107)
        Me.cboDepto.Name = "cboDepto"
        Me.cboDepto.Size = New System.Drawing.Size(220, 21)
        Me.cboDepto.TabIndex = 9
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(210, 142)
        '
        'CmdCancelar
        '
        Me.CmdCancelar.Location = New System.Drawing.Point(291, 142)
        '
        'frmNuevaFamila
        '
        Me.ClientSize = New System.Drawing.Size(380, 177)
        Me.Controls.Add(Me.cboDepto)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboDivision)
        Me.Controls.Add(Me.Label3)
        Me.Name = "frmNuevaFamila"
        Me.Text = "Nueva Familia"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboDivision As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboDepto As System.Windows.Forms.ComboBox
End Class
