<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmModal_CambioOdometro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmModal_CambioOdometro))
        Me.pnlBase = New System.Windows.Forms.Panel()
        Me.lbl_nota = New System.Windows.Forms.Label()
        Me.txtOdoNuevo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtOdoAnterior = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLitros = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtEmpleado = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Vehiculos = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.dgvAfectados = New System.Windows.Forms.DataGridView()
        Me.CmdCancela = New System.Windows.Forms.Button()
        Me.CmdAceptar = New System.Windows.Forms.Button()
        Me.lblPedido = New System.Windows.Forms.Label()
        Me.chkFijar = New System.Windows.Forms.CheckBox()
        Me.pnlBase.SuspendLayout()
        CType(Me.dgvAfectados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBase
        '
        Me.pnlBase.AutoScroll = True
        Me.pnlBase.AutoScrollMinSize = New System.Drawing.Size(740, 344)
        Me.pnlBase.BackColor = System.Drawing.Color.White
        Me.pnlBase.Controls.Add(Me.chkFijar)
        Me.pnlBase.Controls.Add(Me.lbl_nota)
        Me.pnlBase.Controls.Add(Me.txtOdoNuevo)
        Me.pnlBase.Controls.Add(Me.Label7)
        Me.pnlBase.Controls.Add(Me.Label8)
        Me.pnlBase.Controls.Add(Me.txtOdoAnterior)
        Me.pnlBase.Controls.Add(Me.Label5)
        Me.pnlBase.Controls.Add(Me.Label6)
        Me.pnlBase.Controls.Add(Me.txtLitros)
        Me.pnlBase.Controls.Add(Me.Label3)
        Me.pnlBase.Controls.Add(Me.Label4)
        Me.pnlBase.Controls.Add(Me.txtEmpleado)
        Me.pnlBase.Controls.Add(Me.Label1)
        Me.pnlBase.Controls.Add(Me.Label2)
        Me.pnlBase.Controls.Add(Me.txt_Vehiculos)
        Me.pnlBase.Controls.Add(Me.Label24)
        Me.pnlBase.Controls.Add(Me.Label25)
        Me.pnlBase.Controls.Add(Me.dgvAfectados)
        Me.pnlBase.Controls.Add(Me.CmdCancela)
        Me.pnlBase.Controls.Add(Me.CmdAceptar)
        Me.pnlBase.Controls.Add(Me.lblPedido)
        Me.pnlBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBase.Location = New System.Drawing.Point(0, 0)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(741, 365)
        Me.pnlBase.TabIndex = 0
        '
        'lbl_nota
        '
        Me.lbl_nota.AutoSize = True
        Me.lbl_nota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_nota.Location = New System.Drawing.Point(12, 162)
        Me.lbl_nota.Name = "lbl_nota"
        Me.lbl_nota.Size = New System.Drawing.Size(152, 16)
        Me.lbl_nota.TabIndex = 580
        Me.lbl_nota.Text = "Pedidos posteriores:"
        '
        'txtOdoNuevo
        '
        Me.txtOdoNuevo.BackColor = System.Drawing.Color.White
        Me.txtOdoNuevo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOdoNuevo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOdoNuevo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtOdoNuevo.Location = New System.Drawing.Point(510, 119)
        Me.txtOdoNuevo.Name = "txtOdoNuevo"
        Me.txtOdoNuevo.Size = New System.Drawing.Size(163, 18)
        Me.txtOdoNuevo.TabIndex = 577
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(504, 99)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 17)
        Me.Label7.TabIndex = 578
        Me.Label7.Text = "Nuevo Kilometraje: *"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(504, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(175, 13)
        Me.Label8.TabIndex = 579
        Me.Label8.Text = "____________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtOdoAnterior
        '
        Me.txtOdoAnterior.BackColor = System.Drawing.Color.White
        Me.txtOdoAnterior.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOdoAnterior.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOdoAnterior.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtOdoAnterior.Location = New System.Drawing.Point(510, 63)
        Me.txtOdoAnterior.Name = "txtOdoAnterior"
        Me.txtOdoAnterior.Size = New System.Drawing.Size(163, 18)
        Me.txtOdoAnterior.TabIndex = 574
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(504, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(134, 17)
        Me.Label5.TabIndex = 575
        Me.Label5.Text = "Kilometraje Anterior"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(504, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(175, 13)
        Me.Label6.TabIndex = 576
        Me.Label6.Text = "____________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtLitros
        '
        Me.txtLitros.BackColor = System.Drawing.Color.White
        Me.txtLitros.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLitros.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLitros.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtLitros.Location = New System.Drawing.Point(94, 114)
        Me.txtLitros.Name = "txtLitros"
        Me.txtLitros.ReadOnly = True
        Me.txtLitros.Size = New System.Drawing.Size(373, 18)
        Me.txtLitros.TabIndex = 571
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 17)
        Me.Label3.TabIndex = 572
        Me.Label3.Text = "Litros: "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(88, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(385, 13)
        Me.Label4.TabIndex = 573
        Me.Label4.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtEmpleado
        '
        Me.txtEmpleado.BackColor = System.Drawing.Color.White
        Me.txtEmpleado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEmpleado.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmpleado.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtEmpleado.Location = New System.Drawing.Point(94, 78)
        Me.txtEmpleado.Name = "txtEmpleado"
        Me.txtEmpleado.ReadOnly = True
        Me.txtEmpleado.Size = New System.Drawing.Size(373, 18)
        Me.txtEmpleado.TabIndex = 568
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 17)
        Me.Label1.TabIndex = 569
        Me.Label1.Text = "Empleado:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(88, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(385, 13)
        Me.Label2.TabIndex = 570
        Me.Label2.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txt_Vehiculos
        '
        Me.txt_Vehiculos.BackColor = System.Drawing.Color.White
        Me.txt_Vehiculos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Vehiculos.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vehiculos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_Vehiculos.Location = New System.Drawing.Point(94, 41)
        Me.txt_Vehiculos.Name = "txt_Vehiculos"
        Me.txt_Vehiculos.ReadOnly = True
        Me.txt_Vehiculos.Size = New System.Drawing.Size(373, 18)
        Me.txt_Vehiculos.TabIndex = 565
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(12, 42)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(66, 17)
        Me.Label24.TabIndex = 566
        Me.Label24.Text = "Vehículo:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(88, 52)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(385, 13)
        Me.Label25.TabIndex = 567
        Me.Label25.Text = "_______________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'dgvAfectados
        '
        Me.dgvAfectados.AllowUserToAddRows = False
        Me.dgvAfectados.AllowUserToDeleteRows = False
        Me.dgvAfectados.AllowUserToResizeRows = False
        Me.dgvAfectados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAfectados.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvAfectados.BackgroundColor = System.Drawing.Color.White
        Me.dgvAfectados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAfectados.GridColor = System.Drawing.Color.White
        Me.dgvAfectados.Location = New System.Drawing.Point(12, 181)
        Me.dgvAfectados.MultiSelect = False
        Me.dgvAfectados.Name = "dgvAfectados"
        Me.dgvAfectados.RowHeadersVisible = False
        Me.dgvAfectados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvAfectados.Size = New System.Drawing.Size(717, 135)
        Me.dgvAfectados.TabIndex = 564
        '
        'CmdCancela
        '
        Me.CmdCancela.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancela.BackColor = System.Drawing.Color.White
        Me.CmdCancela.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdCancela.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdCancela.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancela.ForeColor = System.Drawing.Color.Black
        Me.CmdCancela.Image = CType(resources.GetObject("CmdCancela.Image"), System.Drawing.Image)
        Me.CmdCancela.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdCancela.Location = New System.Drawing.Point(665, 321)
        Me.CmdCancela.Name = "CmdCancela"
        Me.CmdCancela.Size = New System.Drawing.Size(64, 38)
        Me.CmdCancela.TabIndex = 563
        Me.CmdCancela.Text = "Cancelar"
        Me.CmdCancela.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdCancela.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdCancela.UseVisualStyleBackColor = False
        '
        'CmdAceptar
        '
        Me.CmdAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAceptar.BackColor = System.Drawing.Color.White
        Me.CmdAceptar.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdAceptar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAceptar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAceptar.ForeColor = System.Drawing.Color.Black
        Me.CmdAceptar.Image = CType(resources.GetObject("CmdAceptar.Image"), System.Drawing.Image)
        Me.CmdAceptar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdAceptar.Location = New System.Drawing.Point(595, 321)
        Me.CmdAceptar.Name = "CmdAceptar"
        Me.CmdAceptar.Size = New System.Drawing.Size(64, 38)
        Me.CmdAceptar.TabIndex = 562
        Me.CmdAceptar.Text = "Aceptar"
        Me.CmdAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdAceptar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CmdAceptar.UseVisualStyleBackColor = False
        '
        'lblPedido
        '
        Me.lblPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPedido.AutoSize = True
        Me.lblPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPedido.Location = New System.Drawing.Point(542, 7)
        Me.lblPedido.Name = "lblPedido"
        Me.lblPedido.Size = New System.Drawing.Size(61, 16)
        Me.lblPedido.TabIndex = 0
        Me.lblPedido.Text = "Pedido:"
        '
        'chkFijar
        '
        Me.chkFijar.AutoSize = True
        Me.chkFijar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFijar.Location = New System.Drawing.Point(507, 146)
        Me.chkFijar.Name = "chkFijar"
        Me.chkFijar.Size = New System.Drawing.Size(162, 20)
        Me.chkFijar.TabIndex = 581
        Me.chkFijar.Text = "Fijar Kilometraje Actual"
        Me.chkFijar.UseVisualStyleBackColor = True
        '
        'FrmModal_CambioOdometro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(741, 365)
        Me.Controls.Add(Me.pnlBase)
        Me.Name = "FrmModal_CambioOdometro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cambiar Kilometraje"
        Me.pnlBase.ResumeLayout(False)
        Me.pnlBase.PerformLayout()
        CType(Me.dgvAfectados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBase As Panel
    Friend WithEvents lblPedido As Label
    Private WithEvents CmdCancela As Button
    Private WithEvents CmdAceptar As Button
    Friend WithEvents dgvAfectados As DataGridView
    Friend WithEvents txtOdoNuevo As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtOdoAnterior As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtLitros As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtEmpleado As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txt_Vehiculos As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents lbl_nota As Label
    Friend WithEvents chkFijar As CheckBox
End Class
