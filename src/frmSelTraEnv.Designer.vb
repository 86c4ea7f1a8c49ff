<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelTraEnv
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
        Me.LblOrigen = New System.Windows.Forms.Label()
        Me.Txt_Id_Sucursal_Ori = New System.Windows.Forms.TextBox()
        Me.LblDestino = New System.Windows.Forms.Label()
        Me.Txt_Id_Sucursal_Des = New System.Windows.Forms.TextBox()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.CmdCancelar = New System.Windows.Forms.Button()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblOrigen
        '
        Me.LblOrigen.AutoSize = True
        Me.LblOrigen.Location = New System.Drawing.Point(12, 15)
        Me.LblOrigen.Name = "LblOrigen"
        Me.LblOrigen.Size = New System.Drawing.Size(43, 13)
        Me.LblOrigen.TabIndex = 0
        Me.LblOrigen.Text = "Origen:"
        '
        'Txt_Id_Sucursal_Ori
        '
        Me.Txt_Id_Sucursal_Ori.Location = New System.Drawing.Point(70, 12)
        Me.Txt_Id_Sucursal_Ori.Name = "Txt_Id_Sucursal_Ori"
        Me.Txt_Id_Sucursal_Ori.ReadOnly = True
        Me.Txt_Id_Sucursal_Ori.Size = New System.Drawing.Size(120, 20)
        Me.Txt_Id_Sucursal_Ori.TabIndex = 1
        '
        'LblDestino
        '
        Me.LblDestino.AutoSize = True
        Me.LblDestino.Location = New System.Drawing.Point(210, 15)
        Me.LblDestino.Name = "LblDestino"
        Me.LblDestino.Size = New System.Drawing.Size(46, 13)
        Me.LblDestino.TabIndex = 2
        Me.LblDestino.Text = "Destino:"
        '
        'Txt_Id_Sucursal_Des
        '
        Me.Txt_Id_Sucursal_Des.Location = New System.Drawing.Point(270, 12)
        Me.Txt_Id_Sucursal_Des.Name = "Txt_Id_Sucursal_Des"
        Me.Txt_Id_Sucursal_Des.ReadOnly = True
        Me.Txt_Id_Sucursal_Des.Size = New System.Drawing.Size(120, 20)
        Me.Txt_Id_Sucursal_Des.TabIndex = 3
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.Grid.Location = New System.Drawing.Point(12, 40)
        Me.Grid.MultiSelect = False
        Me.Grid.Name = "Grid"
        Me.Grid.ReadOnly = True
        Me.Grid.RowHeadersVisible = False
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(620, 330)
        Me.Grid.TabIndex = 4
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAceptar.Location = New System.Drawing.Point(471, 380)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(80, 23)
        Me.CmdAceptar.TabIndex = 5
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.UseVisualStyleBackColor = True
        '
        'CmdCancelar
        '
        Me.CmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancelar.Location = New System.Drawing.Point(552, 380)
        Me.CmdCancelar.Name = "CmdCancelar"
        Me.CmdCancelar.Size = New System.Drawing.Size(80, 23)
        Me.CmdCancelar.TabIndex = 6
        Me.CmdCancelar.Text = "Cancelar"
        Me.CmdCancelar.UseVisualStyleBackColor = True
        '
        'frmSelTraEnv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancelar
        Me.ClientSize = New System.Drawing.Size(644, 415)
        Me.Controls.Add(Me.CmdCancelar)
        Me.Controls.Add(Me.CmdAceptar)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Txt_Id_Sucursal_Des)
        Me.Controls.Add(Me.LblDestino)
        Me.Controls.Add(Me.Txt_Id_Sucursal_Ori)
        Me.Controls.Add(Me.LblOrigen)
        Me.MinimizeBox = False
        Me.Name = "frmSelTraEnv"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seleccion de Traspaso Enviado"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblOrigen As System.Windows.Forms.Label
    Friend WithEvents Txt_Id_Sucursal_Ori As System.Windows.Forms.TextBox
    Friend WithEvents LblDestino As System.Windows.Forms.Label
    Friend WithEvents Txt_Id_Sucursal_Des As System.Windows.Forms.TextBox
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents CmdAceptar As System.Windows.Forms.Button
    Friend WithEvents CmdCancelar As System.Windows.Forms.Button
End Class
