<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNuevoDepartamento
    Inherits frmNuevoCatalogo

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmNuevoDepartamento
        '
        Me.Name = "frmNuevoDepartamento"
        Me.Text = "Nuevo Departamento"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
