Namespace My

    ''' <summary>
    ''' The start: Login first; a good login opens MdiPrincipal; closing MdiPrincipal ends the program.
    ''' </summary>
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Function OnStartup(ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
            Return Acceder() AndAlso MyBase.OnStartup(e)
        End Function

        ''' <summary>Shows Login; after a good login the user's globals are set.</summary>
        Friend Shared Function Acceder() As Boolean
            CoreOficina.ModeloLogin.Conexion = Function() Glb_cnnServer
            Using Acceso As New Login
                If Acceso.ShowDialog() <> DialogResult.OK Then Return False
                CargaDatosUsuario(Acceso.Usuario)
            End Using
            Return True
        End Function

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.calvaTix.MdiPrincipal
        End Sub

    End Class

End Namespace
