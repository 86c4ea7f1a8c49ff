<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Autenticacion
    Inherits CoreOficina.ModeloAutenticacion

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        '
        'Autenticacion
        '
        Me.ClientSize = New System.Drawing.Size(584, 110)
        Me.MinimumSize = New System.Drawing.Size(590, 137)
        Me.MaximumSize = New System.Drawing.Size(590, 137)
        Me.Name = "Autenticacion"

    End Sub

End Class
