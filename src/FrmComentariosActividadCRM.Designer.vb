<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmComentariosActividadCRM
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
        Me.LblIdActividad = New System.Windows.Forms.Label()
        Me.TxtIdActividad = New System.Windows.Forms.TextBox()
        Me.GridComentarios = New System.Windows.Forms.DataGridView()
        Me.LblComentario = New System.Windows.Forms.Label()
        Me.TxtComentario = New System.Windows.Forms.TextBox()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancelar = New System.Windows.Forms.Button()
        CType(Me.GridComentarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblIdActividad
        '
        Me.LblIdActividad.AutoSize = True
        Me.LblIdActividad.Location = New System.Drawing.Point(12, 15)
        Me.LblIdActividad.Name = "LblIdActividad"
        Me.LblIdActividad.Size = New System.Drawing.Size(54, 13)
        Me.LblIdActividad.TabIndex = 0
        Me.LblIdActividad.Text = "Actividad:"
        '
        'TxtIdActividad
        '
        Me.TxtIdActividad.Location = New System.Drawing.Point(90, 12)
        Me.TxtIdActividad.Name = "TxtIdActividad"
        Me.TxtIdActividad.ReadOnly = True
        Me.TxtIdActividad.Size = New System.Drawing.Size(80, 20)
        Me.TxtIdActividad.TabIndex = 1
        Me.TxtIdActividad.TabStop = False
        '
        'GridComentarios
        '
        Me.GridComentarios.AllowUserToAddRows = False
        Me.GridComentarios.AllowUserToDeleteRows = False
        Me.GridComentarios.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GridComentarios.Location = New System.Drawing.Point(12, 40)
        Me.GridComentarios.Name = "GridComentarios"
        Me.GridComentarios.ReadOnly = True
        Me.GridComentarios.Size = New System.Drawing.Size(520, 180)
        Me.GridComentarios.TabIndex = 2
        '
        'LblComentario
        '
        Me.LblComentario.AutoSize = True
        Me.LblComentario.Location = New System.Drawing.Point(12, 230)
        Me.LblComentario.Name = "LblComentario"
        Me.LblComentario.Size = New System.Drawing.Size(63, 13)
        Me.LblComentario.TabIndex = 3
        Me.LblComentario.Text = "Comentario:"
        '
        'TxtComentario
        '
        Me.TxtComentario.Location = New System.Drawing.Point(12, 248)
        Me.TxtComentario.MaxLength = 500
        Me.TxtComentario.Multiline = True
        Me.TxtComentario.Name = "TxtComentario"
        Me.TxtComentario.Size = New System.Drawing.Size(520, 60)
        Me.TxtComentario.TabIndex = 4
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(376, 318)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(75, 23)
        Me.CmdAceptar.TabIndex = 5
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancelar
        '
        Me.CmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancelar.Location = New System.Drawing.Point(457, 318)
        Me.CmdCancelar.Name = "CmdCancelar"
        Me.CmdCancelar.Size = New System.Drawing.Size(75, 23)
        Me.CmdCancelar.TabIndex = 6
        Me.CmdCancelar.Text = "Cancelar"
        Me.CmdCancelar.UseVisualStyleBackColor = True
        '
        'FrmComentariosActividadCRM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancelar
        Me.ClientSize = New System.Drawing.Size(544, 353)
        Me.Controls.Add(Me.CmdCancelar)
        Me.Controls.Add(Me.CmdAceptar)
        Me.Controls.Add(Me.TxtComentario)
        Me.Controls.Add(Me.LblComentario)
        Me.Controls.Add(Me.GridComentarios)
        Me.Controls.Add(Me.TxtIdActividad)
        Me.Controls.Add(Me.LblIdActividad)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmComentariosActividadCRM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Comentarios de la Actividad"
        CType(Me.GridComentarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblIdActividad As System.Windows.Forms.Label
    Friend WithEvents TxtIdActividad As System.Windows.Forms.TextBox
    Friend WithEvents GridComentarios As System.Windows.Forms.DataGridView
    Friend WithEvents LblComentario As System.Windows.Forms.Label
    Friend WithEvents TxtComentario As System.Windows.Forms.TextBox
    Friend WithEvents CmdAceptar As System.Windows.Forms.Button
    Friend WithEvents CmdCancelar As System.Windows.Forms.Button
End Class
