<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapa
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstPuntos = New System.Windows.Forms.ListBox()
        Me.pnlMapa = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'lstPuntos
        '
        Me.lstPuntos.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstPuntos.Name = "lstPuntos"
        Me.lstPuntos.Size = New System.Drawing.Size(300, 400)
        Me.lstPuntos.TabIndex = 0
        '
        'pnlMapa
        '
        Me.pnlMapa.BackColor = System.Drawing.Color.White
        Me.pnlMapa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMapa.Name = "pnlMapa"
        Me.pnlMapa.TabIndex = 1
        '
        'frmMapa
        '
        Me.ClientSize = New System.Drawing.Size(700, 400)
        Me.Controls.Add(Me.pnlMapa)
        Me.Controls.Add(Me.lstPuntos)
        Me.Name = "frmMapa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mapa de la salida"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstPuntos As System.Windows.Forms.ListBox
    Friend WithEvents pnlMapa As System.Windows.Forms.Panel
End Class
