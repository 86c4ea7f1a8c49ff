<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ModArtRegalo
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
        Me.LblFactura = New System.Windows.Forms.Label()
        Me.TxtFactura = New System.Windows.Forms.TextBox()
        Me.LblArticulo = New System.Windows.Forms.Label()
        Me.TxtArticulo = New System.Windows.Forms.TextBox()
        Me.LblNomArticulo = New System.Windows.Forms.Label()
        Me.TxtNomArticulo = New System.Windows.Forms.TextBox()
        Me.LblCantidad = New System.Windows.Forms.Label()
        Me.TxtCantidad = New System.Windows.Forms.TextBox()
        Me.LblCanEntregada = New System.Windows.Forms.Label()
        Me.TxtCanEntregada = New System.Windows.Forms.TextBox()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblFactura
        '
        Me.LblFactura.AutoSize = True
        Me.LblFactura.Location = New System.Drawing.Point(12, 15)
        Me.LblFactura.Name = "LblFactura"
        Me.LblFactura.Size = New System.Drawing.Size(60, 13)
        Me.LblFactura.TabIndex = 0
        Me.LblFactura.Text = "Factura:"
        '
        'TxtFactura
        '
        Me.TxtFactura.Location = New System.Drawing.Point(90, 12)
        Me.TxtFactura.Name = "TxtFactura"
        Me.TxtFactura.ReadOnly = True
        Me.TxtFactura.Size = New System.Drawing.Size(120, 20)
        Me.TxtFactura.TabIndex = 1
        Me.TxtFactura.TabStop = False
        '
        'LblArticulo
        '
        Me.LblArticulo.AutoSize = True
        Me.LblArticulo.Location = New System.Drawing.Point(12, 41)
        Me.LblArticulo.Name = "LblArticulo"
        Me.LblArticulo.Size = New System.Drawing.Size(60, 13)
        Me.LblArticulo.TabIndex = 2
        Me.LblArticulo.Text = "Articulo:"
        '
        'TxtArticulo
        '
        Me.TxtArticulo.Location = New System.Drawing.Point(90, 38)
        Me.TxtArticulo.Name = "TxtArticulo"
        Me.TxtArticulo.ReadOnly = True
        Me.TxtArticulo.Size = New System.Drawing.Size(120, 20)
        Me.TxtArticulo.TabIndex = 3
        Me.TxtArticulo.TabStop = False
        '
        'LblNomArticulo
        '
        Me.LblNomArticulo.AutoSize = True
        Me.LblNomArticulo.Location = New System.Drawing.Point(12, 67)
        Me.LblNomArticulo.Name = "LblNomArticulo"
        Me.LblNomArticulo.Size = New System.Drawing.Size(60, 13)
        Me.LblNomArticulo.TabIndex = 4
        Me.LblNomArticulo.Text = "Nombre:"
        '
        'TxtNomArticulo
        '
        Me.TxtNomArticulo.Location = New System.Drawing.Point(90, 64)
        Me.TxtNomArticulo.Name = "TxtNomArticulo"
        Me.TxtNomArticulo.ReadOnly = True
        Me.TxtNomArticulo.Size = New System.Drawing.Size(300, 20)
        Me.TxtNomArticulo.TabIndex = 5
        Me.TxtNomArticulo.TabStop = False
        '
        'LblCantidad
        '
        Me.LblCantidad.AutoSize = True
        Me.LblCantidad.Location = New System.Drawing.Point(12, 93)
        Me.LblCantidad.Name = "LblCantidad"
        Me.LblCantidad.Size = New System.Drawing.Size(60, 13)
        Me.LblCantidad.TabIndex = 6
        Me.LblCantidad.Text = "Cantidad:"
        '
        'TxtCantidad
        '
        Me.TxtCantidad.Location = New System.Drawing.Point(90, 90)
        Me.TxtCantidad.Name = "TxtCantidad"
        Me.TxtCantidad.ReadOnly = True
        Me.TxtCantidad.Size = New System.Drawing.Size(120, 20)
        Me.TxtCantidad.TabIndex = 7
        Me.TxtCantidad.TabStop = False
        '
        'LblCanEntregada
        '
        Me.LblCanEntregada.AutoSize = True
        Me.LblCanEntregada.Location = New System.Drawing.Point(12, 119)
        Me.LblCanEntregada.Name = "LblCanEntregada"
        Me.LblCanEntregada.Size = New System.Drawing.Size(60, 13)
        Me.LblCanEntregada.TabIndex = 8
        Me.LblCanEntregada.Text = "Entregada:"
        '
        'TxtCanEntregada
        '
        Me.TxtCanEntregada.Location = New System.Drawing.Point(90, 116)
        Me.TxtCanEntregada.Name = "TxtCanEntregada"
        Me.TxtCanEntregada.Size = New System.Drawing.Size(120, 20)
        Me.TxtCanEntregada.TabIndex = 9
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Location = New System.Drawing.Point(234, 150)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(75, 23)
        Me.CmdAceptar.TabIndex = 10
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancelar
        '
        Me.CmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancelar.Location = New System.Drawing.Point(315, 150)
        Me.CmdCancelar.Name = "CmdCancelar"
        Me.CmdCancelar.Size = New System.Drawing.Size(75, 23)
        Me.CmdCancelar.TabIndex = 11
        Me.CmdCancelar.Text = "Cancelar"
        Me.CmdCancelar.UseVisualStyleBackColor = True
        '
        'Frm_ModArtRegalo
        '
        Me.AcceptButton = Me.CmdAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancelar
        Me.ClientSize = New System.Drawing.Size(404, 185)
        Me.Controls.Add(Me.CmdCancelar)
        Me.Controls.Add(Me.CmdAceptar)
        Me.Controls.Add(Me.TxtCanEntregada)
        Me.Controls.Add(Me.LblCanEntregada)
        Me.Controls.Add(Me.TxtCantidad)
        Me.Controls.Add(Me.LblCantidad)
        Me.Controls.Add(Me.TxtNomArticulo)
        Me.Controls.Add(Me.LblNomArticulo)
        Me.Controls.Add(Me.TxtArticulo)
        Me.Controls.Add(Me.LblArticulo)
        Me.Controls.Add(Me.TxtFactura)
        Me.Controls.Add(Me.LblFactura)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_ModArtRegalo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Entrega de Articulo de Regalo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblFactura As System.Windows.Forms.Label
    Friend WithEvents TxtFactura As System.Windows.Forms.TextBox
    Friend WithEvents LblArticulo As System.Windows.Forms.Label
    Friend WithEvents TxtArticulo As System.Windows.Forms.TextBox
    Friend WithEvents LblNomArticulo As System.Windows.Forms.Label
    Friend WithEvents TxtNomArticulo As System.Windows.Forms.TextBox
    Friend WithEvents LblCantidad As System.Windows.Forms.Label
    Friend WithEvents TxtCantidad As System.Windows.Forms.TextBox
    Friend WithEvents LblCanEntregada As System.Windows.Forms.Label
    Friend WithEvents TxtCanEntregada As System.Windows.Forms.TextBox
    Friend WithEvents CmdAceptar As System.Windows.Forms.Button
    Friend WithEvents CmdCancelar As System.Windows.Forms.Button
End Class
