<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits CoreOficina.ModeloLogin

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgIdiomas = New System.Windows.Forms.ImageList(Me.components)
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblLeyendo = New System.Windows.Forms.Label()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.btnVerificar = New System.Windows.Forms.Button()
        Me.lblUsuario = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.ToolStripMenuItem3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem3.Text = "         Ingles"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.ToolStripMenuItem4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem4.Text = "         Español"
        '
        'imgIdiomas
        '
        Me.imgIdiomas.ImageStream = CType(resources.GetObject("imgIdiomas.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIdiomas.TransparentColor = System.Drawing.Color.Transparent
        Me.imgIdiomas.Images.SetKeyName(0, "esp.png")
        Me.imgIdiomas.Images.SetKeyName(1, "usa.png")
        '
        'txtUsuario
        '
        Me.txtUsuario.Font = New System.Drawing.Font("Georgia", 9.0!)
        Me.txtUsuario.Location = New System.Drawing.Point(184, 12)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(116, 26)
        Me.txtUsuario.TabIndex = 1
        Me.txtUsuario.Text = ""
        Me.txtUsuario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("Georgia", 9.0!)
        Me.txtPassword.Location = New System.Drawing.Point(184, 44)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(116, 26)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Text = ""
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLeyendo
        '
        Me.lblLeyendo.Font = New System.Drawing.Font("Georgia", 9.0!)
        Me.lblLeyendo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblLeyendo.Location = New System.Drawing.Point(60, 84)
        Me.lblLeyendo.Name = "lblLeyendo"
        Me.lblLeyendo.Size = New System.Drawing.Size(304, 18)
        Me.lblLeyendo.TabIndex = 4
        Me.lblLeyendo.Text = "Leyendo"
        Me.lblLeyendo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLeyendo.Visible = False
        '
        'btnSalir
        '
        Me.btnSalir.BackColor = System.Drawing.Color.DimGray
        Me.btnSalir.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnSalir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalir.Font = New System.Drawing.Font("Georgia", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSalir.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnSalir.Location = New System.Drawing.Point(310, 111)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(122, 40)
        Me.btnSalir.TabIndex = 11
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = False
        '
        'btnVerificar
        '
        Me.btnVerificar.BackColor = System.Drawing.Color.DimGray
        Me.btnVerificar.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnVerificar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVerificar.Font = New System.Drawing.Font("Georgia", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnVerificar.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnVerificar.Location = New System.Drawing.Point(184, 111)
        Me.btnVerificar.Name = "btnVerificar"
        Me.btnVerificar.Size = New System.Drawing.Size(122, 40)
        Me.btnVerificar.TabIndex = 3
        Me.btnVerificar.Text = "Entrar"
        Me.btnVerificar.UseVisualStyleBackColor = False
        '
        'lblUsuario
        '
        Me.lblUsuario.Font = New System.Drawing.Font("Georgia", 9.0!)
        Me.lblUsuario.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblUsuario.Location = New System.Drawing.Point(60, 12)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Size = New System.Drawing.Size(123, 26)
        Me.lblUsuario.TabIndex = 41
        Me.lblUsuario.Text = "Usuario"
        Me.lblUsuario.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPassword
        '
        Me.lblPassword.Font = New System.Drawing.Font("Georgia", 9.0!)
        Me.lblPassword.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblPassword.Location = New System.Drawing.Point(60, 44)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(123, 26)
        Me.lblPassword.TabIndex = 42
        Me.lblPassword.Text = "Password"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Login
        '
        Me.ClientSize = New System.Drawing.Size(448, 158)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUsuario)
        Me.Controls.Add(Me.btnVerificar)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.lblLeyendo)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUsuario)
        Me.Font = New System.Drawing.Font("Georgia", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Login"
        Me.ShowInTaskbar = False
        Me.Text = "Login"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imgIdiomas As System.Windows.Forms.ImageList
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblLeyendo As System.Windows.Forms.Label
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnVerificar As System.Windows.Forms.Button
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label

End Class
