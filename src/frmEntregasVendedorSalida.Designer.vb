<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntregasVendedorSalida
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
        Me.lblResumen = New System.Windows.Forms.Label()
        Me.lstMovimientos = New System.Windows.Forms.ListBox()
        Me.btnCrear = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblResumen
        '
        Me.lblResumen.Location = New System.Drawing.Point(12, 9)
        Me.lblResumen.Name = "lblResumen"
        Me.lblResumen.Size = New System.Drawing.Size(360, 20)
        Me.lblResumen.TabIndex = 0
        Me.lblResumen.Text = "Sucursal  Vendedor"
        '
        'lstMovimientos
        '
        Me.lstMovimientos.Location = New System.Drawing.Point(12, 32)
        Me.lstMovimientos.Name = "lstMovimientos"
        Me.lstMovimientos.Size = New System.Drawing.Size(360, 160)
        Me.lstMovimientos.TabIndex = 1
        '
        'btnCrear
        '
        Me.btnCrear.Location = New System.Drawing.Point(216, 200)
        Me.btnCrear.Name = "btnCrear"
        Me.btnCrear.Size = New System.Drawing.Size(75, 26)
        Me.btnCrear.TabIndex = 2
        Me.btnCrear.Text = "Crear salida"
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(297, 200)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 26)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "Cancelar"
        '
        'frmEntregasVendedorSalida
        '
        Me.ClientSize = New System.Drawing.Size(384, 236)
        Me.Controls.Add(Me.lblResumen)
        Me.Controls.Add(Me.lstMovimientos)
        Me.Controls.Add(Me.btnCrear)
        Me.Controls.Add(Me.btnCancelar)
        Me.Name = "frmEntregasVendedorSalida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Crear salida vendedor"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblResumen As System.Windows.Forms.Label
    Friend WithEvents lstMovimientos As System.Windows.Forms.ListBox
    Friend WithEvents btnCrear As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
