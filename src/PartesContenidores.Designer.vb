<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PartesContenidores
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        '
        'PartesContenidores
        '
        Me.ClientSize = New System.Drawing.Size(1184, 675)
        Me.Font = New System.Drawing.Font("Georgia", 8.0!)
        Me.MaximumSize = New System.Drawing.Size(1200, 714)
        Me.MinimumSize = New System.Drawing.Size(1200, 714)
        Me.Name = "PartesContenidores"
        Me.Text = "Partes y Contenidores"

    End Sub

End Class
