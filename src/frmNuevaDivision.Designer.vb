<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNuevaDivision
    Inherits frmNuevoCatalogo

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmNuevaDivision
        '
        Me.Name = "frmNuevaDivision"
        Me.Text = "Nueva Division"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
