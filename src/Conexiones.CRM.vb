Imports System.Data.SqlClient

''' <summary>
''' The CRM activities (CrmActividades) and their comments (CrmActividadesDet), for
''' frmActividadesUsuario, FrmComentariosActividadCRM and frmResponderActividadCRM.
''' </summary>
Partial Module Conexiones

    ''' <summary>The status of an activity; "" when there is no such activity.</summary>
    Public Function DameEstatusActividadCRM(ByVal sId_Actividad As String) As String
        Return TraerDetallesActividadCRM(sId_Actividad, "Estatus")
    End Function

    ''' <summary>
    ''' One column of an activity (named by sCampo, e.g. "TituloActividad"); "" when there is no
    ''' such activity or the value is NULL.
    ''' </summary>
    Public Function TraerDetallesActividadCRM(ByVal sId_Actividad As String, ByVal sCampo As String) As String
        Dim Cmd As New SqlCommand("Select " & Identificador(sCampo) & " From CrmActividades Where Id_Actividad = @Id_Actividad", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Actividad", CLng(Val(Trim(sId_Actividad))))
        Dim Valor As Object = Cmd.ExecuteScalar()
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), "", Valor.ToString.Trim)
    End Function

    ''' <summary>The id of the activity when it exists, else 0.</summary>
    Public Function ExisteActividadCRM(ByVal sId_Actividad As String) As Long
        Dim Cmd As New SqlCommand("Select Id_Actividad From CrmActividades Where Id_Actividad = @Id_Actividad", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Actividad", CLng(Val(Trim(sId_Actividad))))
        Dim Valor As Object = Cmd.ExecuteScalar()
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), 0, CLng(Valor))
    End Function

    ''' <summary>
    ''' Sets the status of an activity inside the caller's transaction. True when the activity
    ''' was changed; then EstatusActividadNew holds the new status and RefrescaEstatusActividadNew
    ''' is True, so that the screen repaints its row.
    ''' </summary>
    Public Function CambiaEstatusActividadCRM(ByVal sId_Actividad As String, ByVal sEstatus As String, ByVal Tran As SqlTransaction) As Boolean
        Try
            Dim Cmd As New SqlCommand("Update CrmActividades Set Estatus = @Estatus, Fum = GetDate() Where Id_Actividad = @Id_Actividad", Glb_cnnServer, Tran)
            Cmd.Parameters.AddWithValue("@Estatus", Trim(sEstatus))
            Cmd.Parameters.AddWithValue("@Id_Actividad", CLng(Val(Trim(sId_Actividad))))
            If Cmd.ExecuteNonQuery() <= 0 Then
                MsgBox("No se Localizo la Actividad : " & Trim(sId_Actividad), MsgBoxStyle.Critical, "Error ( CambiaEstatusActividadCRM )")
                Return False
            End If
            EstatusActividadNew = Trim(sEstatus)
            RefrescaEstatusActividadNew = True
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error ( CambiaEstatusActividadCRM )")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Records a comment of an activity (CrmActividadesDet, PENDIENTE to be read), inside Tran when given.
    ''' </summary>
    Public Sub AgregaComentarioActividadCRM(ByVal sId_Actividad As String, ByVal sComentario As String, Optional ByVal Tran As SqlTransaction = Nothing)
        Dim Cmd As New SqlCommand("Insert Into CrmActividadesDet (Id_Actividad, Comentario, Estatus, Id_Usuario, Fum) Values (@Id_Actividad, @Comentario, 'PENDIENTE', @Id_Usuario, GetDate())", Glb_cnnServer, Tran)
        Cmd.Parameters.AddWithValue("@Id_Actividad", CLng(Val(sId_Actividad)))
        Cmd.Parameters.AddWithValue("@Comentario", Trim(sComentario))
        Cmd.Parameters.AddWithValue("@Id_Usuario", Trim(Glb_Usuario))
        Cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' The comment counters of an activity of GridActividades (ComActTot, ComActLeidos,
    ''' ComActNOLeidos), counted as that grid's query counts them.
    ''' </summary>
    Public Sub DameDetallesComentariosActividadesCRM(ByVal sId_Actividad As String)
        Dim Cuentas() As Integer = CuentaComentariosCRM(sId_Actividad, " And A.AsignadoA = (Select Id From Gob_Usuarios Where Usuario = A.Id_Usuario)")
        ComActTot = Cuentas(0)
        ComActLeidos = Cuentas(1)
        ComActNOLeidos = Cuentas(2)
    End Sub

    ''' <summary>
    ''' The comment counters of an assignment of GridEncargos (ComEncTot, ComEncLeidos,
    ''' ComEncNOLeidos), counted as that grid's query counts them.
    ''' </summary>
    Public Sub DameDetallesComentariosEncargosCRM(ByVal sId_Actividad As String)
        Dim Cuentas() As Integer = CuentaComentariosCRM(sId_Actividad, "")
        ComEncTot = Cuentas(0)
        ComEncLeidos = Cuentas(1)
        ComEncNOLeidos = Cuentas(2)
    End Sub

    ''' <summary>
    ''' All the comments of an activity, and those LEIDO and PENDIENTE written by someone other
    ''' than its requester (with the extra condition sCondicion on the activity A).
    ''' </summary>
    Private Function CuentaComentariosCRM(ByVal sId_Actividad As String, ByVal sCondicion As String) As Integer()
        Dim Cmd As New SqlCommand("Select Count(D.Id_Actividad)," &
                                  " Count(Case When D.Estatus = 'LEIDO' And D.Id_Usuario <> A.Id_Usuario" & sCondicion & " Then 1 End)," &
                                  " Count(Case When D.Estatus = 'PENDIENTE' And D.Id_Usuario <> A.Id_Usuario" & sCondicion & " Then 1 End)" &
                                  " From CrmActividades A Left Join CrmActividadesDet D On D.Id_Actividad = A.Id_Actividad" &
                                  " Where A.Id_Actividad = @Id_Actividad", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Actividad", CLng(Val(Trim(sId_Actividad))))
        Dim Cuentas(2) As Integer
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            If Dr.Read() Then
                For i As Integer = 0 To 2
                    Cuentas(i) = CInt(Dr(i))
                Next
            End If
        End Using
        Return Cuentas
    End Function

    ''' <summary>
    ''' Fills a combo with the users to whom activities are assigned (value: Gob_Usuarios.Id, the
    ''' key of CrmActividades.AsignadoA; text: the name). bActivos keeps the active users alone;
    ''' sGrupo and sPerfil, when given, those of that group and profile.
    ''' </summary>
    Public Sub CargaEmpleados(ByVal Cbo As ComboBox, ByVal bActivos As Boolean, ByVal sGrupo As String, ByVal sPerfil As String)
        Dim Cmd As New SqlCommand("Select Id As Valor, Nombre As Texto From Gob_Usuarios Where 1 = 1", Glb_cnnServer)
        If bActivos Then Cmd.CommandText &= " And Estatus = 'ACTIVO'"
        If Trim(sGrupo) <> "" Then
            Cmd.CommandText &= " And Grupo = @Grupo"
            Cmd.Parameters.AddWithValue("@Grupo", CInt(Val(sGrupo)))
        End If
        If Trim(sPerfil) <> "" Then
            Cmd.CommandText &= " And Perfil = @Perfil"
            Cmd.Parameters.AddWithValue("@Perfil", Trim(sPerfil))
        End If
        Cmd.CommandText &= " Order By Nombre"
        LlenaCombo(Cbo, Cmd, "")
    End Sub

End Module
