<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConfiguracionDimensiones
    Inherits frmConfiguracionSkills

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cbxIncluirSiempre = New System.Windows.Forms.CheckBox()
        Me.cbxPuedeConversion = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cbxIncluirSiempre
        '
        Me.cbxIncluirSiempre.AutoSize = True
        Me.cbxIncluirSiempre.Location = New System.Drawing.Point(100, 66)
        Me.cbxIncluirSiempre.Name = "cbxIncluirSiempre"
        Me.cbxIncluirSiempre.Size = New System.Drawing.Size(120, 17)
        Me.cbxIncluirSiempre.TabIndex = 4
        Me.cbxIncluirSiempre.Text = "Usar siempre"
        Me.cbxIncluirSiempre.UseVisualStyleBackColor = True
        '
        'cbxPuedeConversion
        '
        Me.cbxPuedeConversion.AutoSize = True
        Me.cbxPuedeConversion.Location = New System.Drawing.Point(230, 66)
        Me.cbxPuedeConversion.Name = "cbxPuedeConversion"
        Me.cbxPuedeConversion.Size = New System.Drawing.Size(120, 17)
        Me.cbxPuedeConversion.TabIndex = 5
        Me.cbxPuedeConversion.Text = "Conversión"
        Me.cbxPuedeConversion.UseVisualStyleBackColor = True
        '
        'btnGuardar
        '
        Me.btnGuardar.TabIndex = 6
        '
        'btnCancelar
        '
        Me.btnCancelar.TabIndex = 7
        '
        'frmConfiguracionDimensiones
        '
        Me.Controls.Add(Me.cbxPuedeConversion)
        Me.Controls.Add(Me.cbxIncluirSiempre)
        Me.Name = "frmConfiguracionDimensiones"
        Me.Text = "Nueva medida"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cbxIncluirSiempre As System.Windows.Forms.CheckBox
    Friend WithEvents cbxPuedeConversion As System.Windows.Forms.CheckBox
End Class
