''' <summary>The start: Login, then MdiPrincipal with the current company.</summary>
<Collection("Pantallas")>
Public Class InicioTests

    ''' <summary>
    ''' Builds the handler that Pantalla runs on the login dialog. It types the user and password
    ''' and clicks Verificar. If the form's DialogResult is still None, Verificar did not close it,
    ''' so Salir is clicked to end the modal and let Acceder return.
    ''' </summary>
    Private Shared Function Entrar(ByVal Usuario As String, ByVal Password As String) As Action(Of Form)
        Return Sub(f)
                   Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = Usuario
                   Pantalla.Control(Of TextBox)(f, "txtPassword").Text = Password
                   Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
                   If f.DialogResult = DialogResult.None Then Pantalla.Control(Of Button)(f, "btnSalir").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub UnUsuarioCorrectoEntraAMdiPrincipalConLaEmpresa()
        Dim Acceso As Boolean
        Dim P As New Pantalla(Entrar("root", "A"))
        P.Correr(Sub() Acceso = Global.calvaTix.My.MyApplication.Acceder())
        Assert.True(Acceso)
        Assert.Empty(P.Mensajes)
        Assert.Equal("ROOT", Glb_Usuario)
        Assert.Equal("ADMINISTRADOR", Glb_PerfilUsuario)
        Dim Principal As New MdiPrincipal
        Principal.Show()
        Assert.Equal("EAGLE", Principal.CboEmpresas.Text)
        Assert.Equal("EAGLE", Glb_Id_Empresa)
        Principal.Close()
    End Sub

    <Fact>
    Public Sub UnaContrasenaIncorrectaOUnUsuarioVacioSeRechazan()
        ' The user is cleared first, so the final assertion shows that neither rejected attempt
        ' set it.
        Glb_Usuario = ""
        ' There is one handler for each Acceder call: first a wrong password for ROOT, then an
        ' empty user. The order of the expected messages relies on the handlers being used in that
        ' order.
        Dim P As New Pantalla(Entrar("ROOT", "B"), Entrar("", "A"))
        Dim Acceso As Boolean = True
        P.Correr(Sub() Acceso = Global.calvaTix.My.MyApplication.Acceder())
        ' The first call overwrites the initial True. Or-ing the second result keeps Acceso False
        ' only when both attempts are refused.
        P.Correr(Sub() Acceso = Acceso Or Global.calvaTix.My.MyApplication.Acceder())
        Assert.False(Acceso)
        Assert.Equal({"Usuario o contraseña incorrectos", "Capture el usuario"}, P.Mensajes)
        Assert.Equal("", Glb_Usuario)
    End Sub

End Class
