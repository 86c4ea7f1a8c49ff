Imports System.Data.SqlClient

''' <summary>
''' The rights of the user's profile over the buttons of the screens.
''' </summary>
Public Module VOficina

    ''' <summary>
    ''' Enables each of the four action buttons of the form sForma (a button passed as Nothing is
    ''' skipped) only when the user's profile holds that action for the form in
    ''' Gob_PerfilesAcciones. The screens call it for the INCLUYENTE profiles alone.
    ''' </summary>
    Public Sub EvaluarAcciones(ByVal sForma As String, ByVal BtnNuevo As Button, ByVal BtnModificar As Button, ByVal BtnConsultar As Button, ByVal BtnEliminar As Button)
        Dim Permisos() As Boolean = PermisosForma(sForma)
        If BtnNuevo IsNot Nothing Then BtnNuevo.Enabled = Permisos(0)
        If BtnModificar IsNot Nothing Then BtnModificar.Enabled = Permisos(1)
        If BtnConsultar IsNot Nothing Then BtnConsultar.Enabled = Permisos(2)
        If BtnEliminar IsNot Nothing Then BtnEliminar.Enabled = Permisos(3)
    End Sub

    ''' <summary>
    ''' Shows the button that lists the screen's records (its refresh button) only to the
    ''' profiles that may consult that screen: every profile but an INCLUYENTE one without the
    ''' consult action for the form in Gob_PerfilesAcciones.
    ''' </summary>
    Public Sub btnMostrar(ByVal Boton As Button)
        Boton.Visible = UCase(Trim(Glb_TipoPerfil)) <> "INCLUYENTE" OrElse PermisosForma(Boton.FindForm().Name)(2)
    End Sub

    ''' <summary>New, modify, consult and delete rights of the user's profile over a form.</summary>
    Private Function PermisosForma(ByVal sForma As String) As Boolean()
        Dim Permisos(3) As Boolean
        Dim Cmd As New SqlCommand("Select Nuevo, Modificar, Consultar, Eliminar From Gob_PerfilesAcciones Where Perfil = @Perfil And Forma = @Forma", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Perfil", Trim(Glb_PerfilUsuario))
        Cmd.Parameters.AddWithValue("@Forma", Trim(sForma))
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            If Dr.Read() Then
                For i As Integer = 0 To 3
                    Permisos(i) = CInt(Dr(i)) = 1
                Next
            End If
        End Using
        Return Permisos
    End Function

End Module
