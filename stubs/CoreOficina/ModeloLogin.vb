' Stand-in for the maker's CoreOficina library (not to be had): the base form of the login
' window. It gives Login its behaviour: Entrar checks the user and the password against the
' users of the database (Gob_Usuarios) through the program's connection, Salir ends the program.
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Namespace CoreOficina

    Public Class ModeloLogin
        Inherits Form

        ''' <summary>The program's connection, handed in by the program before the login opens.</summary>
        Public Shared Property Conexion As Func(Of IDbConnection)

        ''' <summary>The user that logged in.</summary>
        Public Property Usuario As String = ""

        Public Sub New()
            StartPosition = FormStartPosition.CenterScreen
            BackColor = Color.FromArgb(74, 84, 89)
        End Sub

        Public Sub CentrarContenedor(ByVal Contenedor As Form)
            Dim Area As Rectangle = Screen.PrimaryScreen.WorkingArea
            Contenedor.StartPosition = FormStartPosition.Manual
            Contenedor.Location = New Point(Area.Left + (Area.Width - Contenedor.Width) \ 2, Area.Top + (Area.Height - Contenedor.Height) \ 2)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            AddHandler Control("btnVerificar").Click, AddressOf Entrar
            AddHandler Control("btnSalir").Click, AddressOf Salir
            AcceptButton = CType(Control("btnVerificar"), IButtonControl)
        End Sub

        Private Function Control(ByVal Nombre As String) As Control
            Return Controls.Find(Nombre, True)(0)
        End Function

        Private Sub Entrar(ByVal sender As Object, ByVal e As EventArgs)
            Dim sUsuario As String = Control("txtUsuario").Text.Trim
            If sUsuario.Length = 0 Then
                MessageBox.Show("Capture el usuario", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Control("txtUsuario").Focus()
                Exit Sub
            End If
            Dim Cmd As IDbCommand = Conexion.Invoke().CreateCommand()
            Cmd.CommandText = "Select Count(*) From Gob_Usuarios Where Usuario = @Usuario And Password = @Password And Estatus = 'ACTIVO'"
            AgregaParametro(Cmd, "@Usuario", sUsuario)
            AgregaParametro(Cmd, "@Password", Control("txtPassword").Text)
            If CInt(Cmd.ExecuteScalar()) = 0 Then
                MessageBox.Show("Usuario o contraseña incorrectos", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Control("txtPassword").Focus()
                Exit Sub
            End If
            Usuario = sUsuario
            DialogResult = DialogResult.OK
        End Sub

        Private Shared Sub AgregaParametro(ByVal Cmd As IDbCommand, ByVal Nombre As String, ByVal Valor As String)
            Dim P As IDbDataParameter = Cmd.CreateParameter()
            P.ParameterName = Nombre
            P.DbType = DbType.String
            P.Value = Valor
            Cmd.Parameters.Add(P)
        End Sub

        Private Sub Salir(ByVal sender As Object, ByVal e As EventArgs)
            DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
