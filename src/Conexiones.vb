Imports System.Configuration
Imports System.Data.SqlClient

''' <summary>
''' The database access that every screen shares.
''' </summary>
Public Module Conexiones

    Private cnnServer As SqlConnection

    ''' <summary>
    ''' The one connection of the program: the same instance on every call, open, and opened
    ''' again after a Dispose(). Its connection string is the setting "calvaTix" of app.config.
    ''' </summary>
    Public ReadOnly Property Glb_cnnServer() As SqlConnection
        Get
            If cnnServer Is Nothing Then cnnServer = New SqlConnection
            If cnnServer.State <> ConnectionState.Open Then
                cnnServer.ConnectionString = ConfigurationManager.ConnectionStrings("calvaTix").ConnectionString
                cnnServer.Open()
            End If
            Return cnnServer
        End Get
    End Property

    ''' <summary>
    ''' Sets the globals of the user that logged in.
    ''' </summary>
    Public Sub CargaDatosUsuario(ByVal sUsuario As String)
        Dim Cmd As New SqlCommand("Select Id, Usuario, Grupo, Perfil, TipoPerfil From Gob_Usuarios Where Usuario = @Usuario", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Usuario", sUsuario)
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            Dr.Read()
            Glb_Id_Usuario = Dr("Id")
            Glb_Usuario = Dr("Usuario").ToString.Trim
            Glb_GrupoUsuario = Dr("Grupo")
            Glb_PerfilUsuario = Dr("Perfil").ToString.Trim
            Glb_TipoPerfil = Dr("TipoPerfil").ToString.Trim
        End Using
    End Sub

End Module
