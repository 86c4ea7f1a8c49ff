<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAplicacionArtMaq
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblArticulo = New System.Windows.Forms.Label()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.ColId_Aplicacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColId_Maquinaria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMarca = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColModelo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSerie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CmdAgregar = New System.Windows.Forms.Button()
        Me.CmdQuitar = New System.Windows.Forms.Button()
        Me.CmdCerrar = New System.Windows.Forms.Button()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Articulo :"
        '
        'lblArticulo
        '
        Me.lblArticulo.AutoSize = True
        Me.lblArticulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblArticulo.Location = New System.Drawing.Point(80, 12)
        Me.lblArticulo.Name = "lblArticulo"
        Me.lblArticulo.Size = New System.Drawing.Size(100, 13)
        Me.lblArticulo.TabIndex = 1
        Me.lblArticulo.Text = ""
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDescripcion.Location = New System.Drawing.Point(190, 12)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(300, 13)
        Me.lblDescripcion.TabIndex = 2
        Me.lblDescripcion.Text = ""
        '
        'Grid
        '
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColId_Aplicacion, Me.ColId_Maquinaria, Me.ColTipo, Me.ColMarca, Me.ColModelo, Me.ColSerie})
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Location = New System.Drawing.Point(12, 34)
        Me.Grid.MultiSelect = False
        Me.Grid.Name = "Grid"
        Me.Grid.ReadOnly = True
        Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Grid.Size = New System.Drawing.Size(603, 240)
        Me.Grid.TabIndex = 3
        '
        'ColId_Aplicacion
        '
        Me.ColId_Aplicacion.DataPropertyName = "Id_Aplicacion"
        Me.ColId_Aplicacion.HeaderText = "Id"
        Me.ColId_Aplicacion.Name = "ColId_Aplicacion"
        Me.ColId_Aplicacion.Width = 50
        '
        'ColId_Maquinaria
        '
        Me.ColId_Maquinaria.DataPropertyName = "Id_Maquinaria"
        Me.ColId_Maquinaria.HeaderText = "Maquinaria"
        Me.ColId_Maquinaria.Name = "ColId_Maquinaria"
        Me.ColId_Maquinaria.Width = 70
        '
        'ColTipo
        '
        Me.ColTipo.DataPropertyName = "TipoMaquinaria"
        Me.ColTipo.HeaderText = "Tipo"
        Me.ColTipo.Name = "ColTipo"
        Me.ColTipo.Width = 120
        '
        'ColMarca
        '
        Me.ColMarca.DataPropertyName = "Marca"
        Me.ColMarca.HeaderText = "Marca"
        Me.ColMarca.Name = "ColMarca"
        Me.ColMarca.Width = 110
        '
        'ColModelo
        '
        Me.ColModelo.DataPropertyName = "Modelo"
        Me.ColModelo.HeaderText = "Modelo"
        Me.ColModelo.Name = "ColModelo"
        Me.ColModelo.Width = 110
        '
        'ColSerie
        '
        Me.ColSerie.DataPropertyName = "Serie"
        Me.ColSerie.HeaderText = "Serie"
        Me.ColSerie.Name = "ColSerie"
        Me.ColSerie.Width = 100
        '
        'CmdAgregar
        '
        Me.CmdAgregar.Location = New System.Drawing.Point(12, 282)
        Me.CmdAgregar.Name = "CmdAgregar"
        Me.CmdAgregar.Size = New System.Drawing.Size(75, 23)
        Me.CmdAgregar.TabIndex = 4
        Me.CmdAgregar.Text = "&Agregar"
        Me.CmdAgregar.UseVisualStyleBackColor = True
        '
        'CmdQuitar
        '
        Me.CmdQuitar.Location = New System.Drawing.Point(93, 282)
        Me.CmdQuitar.Name = "CmdQuitar"
        Me.CmdQuitar.Size = New System.Drawing.Size(75, 23)
        Me.CmdQuitar.TabIndex = 5
        Me.CmdQuitar.Text = "&Quitar"
        Me.CmdQuitar.UseVisualStyleBackColor = True
        '
        'CmdCerrar
        '
        Me.CmdCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCerrar.Location = New System.Drawing.Point(540, 282)
        Me.CmdCerrar.Name = "CmdCerrar"
        Me.CmdCerrar.Size = New System.Drawing.Size(75, 23)
        Me.CmdCerrar.TabIndex = 6
        Me.CmdCerrar.Text = "&Cerrar"
        Me.CmdCerrar.UseVisualStyleBackColor = True
        '
        'frmAplicacionArtMaq
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCerrar
        Me.ClientSize = New System.Drawing.Size(627, 317)
        Me.Controls.Add(Me.CmdCerrar)
        Me.Controls.Add(Me.CmdQuitar)
        Me.Controls.Add(Me.CmdAgregar)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.lblArticulo)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAplicacionArtMaq"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Aplicaciones del Articulo en Maquinaria"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblArticulo As System.Windows.Forms.Label
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents Grid As System.Windows.Forms.DataGridView
    Friend WithEvents ColId_Aplicacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColId_Maquinaria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColMarca As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColModelo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSerie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CmdAgregar As System.Windows.Forms.Button
    Friend WithEvents CmdQuitar As System.Windows.Forms.Button
    Friend WithEvents CmdCerrar As System.Windows.Forms.Button
End Class
