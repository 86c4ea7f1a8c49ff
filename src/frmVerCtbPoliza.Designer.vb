<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVerCtbPoliza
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
        Me.LblEmpresa = New System.Windows.Forms.Label()
        Me.CmbEmpresa = New System.Windows.Forms.ComboBox()
        Me.LblPoliza = New System.Windows.Forms.Label()
        Me.TxtPoliza = New System.Windows.Forms.TextBox()
        Me.TxtAccion = New System.Windows.Forms.TextBox()
        Me.LblFecha = New System.Windows.Forms.Label()
        Me.LblConcepto = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.LblTotales = New System.Windows.Forms.Label()
        Me.CmdCerrar = New System.Windows.Forms.Button()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblEmpresa
        '
        Me.LblEmpresa.AutoSize = True
        Me.LblEmpresa.Location = New System.Drawing.Point(12, 15)
        Me.LblEmpresa.Name = "LblEmpresa"
        Me.LblEmpresa.Size = New System.Drawing.Size(51, 13)
        Me.LblEmpresa.TabIndex = 0
        Me.LblEmpresa.Text = "Empresa:"
        '
        'CmbEmpresa
        '
        Me.CmbEmpresa.Enabled = False
        Me.CmbEmpresa.Location = New System.Drawing.Point(70, 12)
        Me.CmbEmpresa.Name = "CmbEmpresa"
        Me.CmbEmpresa.Size = New System.Drawing.Size(120, 21)
        Me.CmbEmpresa.TabIndex = 1
        '
        'LblPoliza
        '
        Me.LblPoliza.AutoSize = True
        Me.LblPoliza.Location = New System.Drawing.Point(205, 15)
        Me.LblPoliza.Name = "LblPoliza"
        Me.LblPoliza.Size = New System.Drawing.Size(38, 13)
        Me.LblPoliza.TabIndex = 2
        Me.LblPoliza.Text = "Poliza:"
        '
        'TxtPoliza
        '
        Me.TxtPoliza.Location = New System.Drawing.Point(250, 12)
        Me.TxtPoliza.Name = "TxtPoliza"
        Me.TxtPoliza.ReadOnly = True
        Me.TxtPoliza.Size = New System.Drawing.Size(140, 20)
        Me.TxtPoliza.TabIndex = 3
        '
        'TxtAccion
        '
        Me.TxtAccion.Location = New System.Drawing.Point(400, 12)
        Me.TxtAccion.Name = "TxtAccion"
        Me.TxtAccion.ReadOnly = True
        Me.TxtAccion.Size = New System.Drawing.Size(90, 20)
        Me.TxtAccion.TabIndex = 4
        Me.TxtAccion.TabStop = False
        '
        'LblFecha
        '
        Me.LblFecha.AutoSize = True
        Me.LblFecha.Location = New System.Drawing.Point(12, 42)
        Me.LblFecha.Name = "LblFecha"
        Me.LblFecha.Size = New System.Drawing.Size(40, 13)
        Me.LblFecha.TabIndex = 5
        Me.LblFecha.Text = "Fecha:"
        '
        'LblConcepto
        '
        Me.LblConcepto.AutoSize = True
        Me.LblConcepto.Location = New System.Drawing.Point(205, 42)
        Me.LblConcepto.Name = "LblConcepto"
        Me.LblConcepto.Size = New System.Drawing.Size(56, 13)
        Me.LblConcepto.TabIndex = 6
        Me.LblConcepto.Text = "Concepto:"
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.Grid.Location = New System.Drawing.Point(12, 64)
        Me.Grid.Name = "Grid"
        Me.Grid.ReadOnly = True
        Me.Grid.RowHeadersVisible = False
        Me.Grid.Size = New System.Drawing.Size(620, 300)
        Me.Grid.TabIndex = 7
        '
        'LblTotales
        '
        Me.LblTotales.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblTotales.AutoSize = True
        Me.LblTotales.Location = New System.Drawing.Point(12, 380)
        Me.LblTotales.Name = "LblTotales"
        Me.LblTotales.Size = New System.Drawing.Size(48, 13)
        Me.LblTotales.TabIndex = 8
        Me.LblTotales.Text = "Totales:"
        '
        'CmdCerrar
        '
        Me.CmdCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCerrar.Location = New System.Drawing.Point(552, 375)
        Me.CmdCerrar.Name = "CmdCerrar"
        Me.CmdCerrar.Size = New System.Drawing.Size(80, 23)
        Me.CmdCerrar.TabIndex = 9
        Me.CmdCerrar.Text = "Cerrar"
        Me.CmdCerrar.UseVisualStyleBackColor = True
        '
        'frmVerCtbPoliza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCerrar
        Me.ClientSize = New System.Drawing.Size(644, 410)
        Me.Controls.Add(Me.CmdCerrar)
        Me.Controls.Add(Me.LblTotales)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.LblConcepto)
        Me.Controls.Add(Me.LblFecha)
        Me.Controls.Add(Me.TxtAccion)
        Me.Controls.Add(Me.TxtPoliza)
        Me.Controls.Add(Me.LblPoliza)
        Me.Controls.Add(Me.CmbEmpresa)
        Me.Controls.Add(Me.LblEmpresa)
        Me.MinimizeBox = False
        Me.Name = "frmVerCtbPoliza"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Poliza Contable"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblEmpresa As System.Windows.Forms.Label
    Friend WithEvents CmbEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents LblPoliza As System.Windows.Forms.Label
    Friend WithEvents TxtPoliza As System.Windows.Forms.TextBox
    Friend WithEvents TxtAccion As System.Windows.Forms.TextBox
    Friend WithEvents LblFecha As System.Windows.Forms.Label
    Friend WithEvents LblConcepto As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents LblTotales As System.Windows.Forms.Label
    Friend WithEvents CmdCerrar As System.Windows.Forms.Button
End Class
