<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBusquedaRegRep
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
        Me.lblFiltro1 = New System.Windows.Forms.Label()
        Me.filtro1 = New System.Windows.Forms.ComboBox()
        Me.lblFiltro2 = New System.Windows.Forms.Label()
        Me.filtro2 = New System.Windows.Forms.ComboBox()
        Me.lblFiltro3 = New System.Windows.Forms.Label()
        Me.filtro3 = New System.Windows.Forms.ComboBox()
        Me.lblSugerencia = New System.Windows.Forms.Label()
        Me.txtSugerencia = New System.Windows.Forms.TextBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFiltro1
        '
        Me.lblFiltro1.AutoSize = True
        Me.lblFiltro1.Location = New System.Drawing.Point(12, 15)
        Me.lblFiltro1.Name = "lblFiltro1"
        Me.lblFiltro1.Size = New System.Drawing.Size(35, 13)
        Me.lblFiltro1.TabIndex = 0
        Me.lblFiltro1.Text = "Filtro 1:"
        '
        'filtro1
        '
        Me.filtro1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.filtro1.FormattingEnabled = True
        Me.filtro1.Location = New System.Drawing.Point(130, 12)
        Me.filtro1.Name = "filtro1"
        Me.filtro1.Size = New System.Drawing.Size(250, 21)
        Me.filtro1.TabIndex = 1
        '
        'lblFiltro2
        '
        Me.lblFiltro2.AutoSize = True
        Me.lblFiltro2.Location = New System.Drawing.Point(12, 42)
        Me.lblFiltro2.Name = "lblFiltro2"
        Me.lblFiltro2.Size = New System.Drawing.Size(35, 13)
        Me.lblFiltro2.TabIndex = 2
        Me.lblFiltro2.Text = "Filtro 2:"
        '
        'filtro2
        '
        Me.filtro2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.filtro2.FormattingEnabled = True
        Me.filtro2.Location = New System.Drawing.Point(130, 39)
        Me.filtro2.Name = "filtro2"
        Me.filtro2.Size = New System.Drawing.Size(250, 21)
        Me.filtro2.TabIndex = 3
        '
        'lblFiltro3
        '
        Me.lblFiltro3.AutoSize = True
        Me.lblFiltro3.Location = New System.Drawing.Point(12, 69)
        Me.lblFiltro3.Name = "lblFiltro3"
        Me.lblFiltro3.Size = New System.Drawing.Size(35, 13)
        Me.lblFiltro3.TabIndex = 4
        Me.lblFiltro3.Text = "Filtro 3:"
        '
        'filtro3
        '
        Me.filtro3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.filtro3.FormattingEnabled = True
        Me.filtro3.Location = New System.Drawing.Point(130, 66)
        Me.filtro3.Name = "filtro3"
        Me.filtro3.Size = New System.Drawing.Size(250, 21)
        Me.filtro3.TabIndex = 5
        '
        'lblSugerencia
        '
        Me.lblSugerencia.AutoSize = True
        Me.lblSugerencia.Location = New System.Drawing.Point(12, 96)
        Me.lblSugerencia.Name = "lblSugerencia"
        Me.lblSugerencia.Size = New System.Drawing.Size(43, 13)
        Me.lblSugerencia.TabIndex = 6
        Me.lblSugerencia.Text = "Buscar:"
        '
        'txtSugerencia
        '
        Me.txtSugerencia.Location = New System.Drawing.Point(130, 93)
        Me.txtSugerencia.Name = "txtSugerencia"
        Me.txtSugerencia.Size = New System.Drawing.Size(250, 20)
        Me.txtSugerencia.TabIndex = 7
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(392, 91)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(80, 23)
        Me.btnBuscar.TabIndex = 8
        Me.btnBuscar.Text = "Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grid.Location = New System.Drawing.Point(12, 122)
        Me.grid.MultiSelect = False
        Me.grid.Name = "grid"
        Me.grid.ReadOnly = True
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(620, 260)
        Me.grid.TabIndex = 9
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(471, 392)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(80, 23)
        Me.btnAceptar.TabIndex = 10
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Location = New System.Drawing.Point(552, 392)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(80, 23)
        Me.btnCancelar.TabIndex = 11
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmBusquedaRegRep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(644, 427)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.txtSugerencia)
        Me.Controls.Add(Me.lblSugerencia)
        Me.Controls.Add(Me.filtro3)
        Me.Controls.Add(Me.lblFiltro3)
        Me.Controls.Add(Me.filtro2)
        Me.Controls.Add(Me.lblFiltro2)
        Me.Controls.Add(Me.filtro1)
        Me.Controls.Add(Me.lblFiltro1)
        Me.MinimizeBox = False
        Me.Name = "frmBusquedaRegRep"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Busqueda"
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblFiltro1 As System.Windows.Forms.Label
    Friend WithEvents filtro1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblFiltro2 As System.Windows.Forms.Label
    Friend WithEvents filtro2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblFiltro3 As System.Windows.Forms.Label
    Friend WithEvents filtro3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSugerencia As System.Windows.Forms.Label
    Friend WithEvents txtSugerencia As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
