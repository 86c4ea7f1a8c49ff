Imports System.Data.SqlClient

''' <summary>
''' The physical counts (frmInvFisicos, frmInvFisicoMasivo): the calls to their procedures.
''' </summary>
Partial Public Module Conexiones

    ''' <summary>
    ''' Fills a combo with the active users: value Gob_Usuarios.Id (the responsible of a count),
    ''' text the user. bTodos puts a first "TODOS" entry of value 0.
    ''' </summary>
    Public Sub pubRellenarCboUsuarios(ByVal Cbo As ComboBox, ByVal bTodos As Boolean)
        CargaUsuarios(Cbo, bTodos, "Id")
    End Sub

    ''' <summary>
    ''' The counts of the current company for the list: branch ("0": every one), year and month
    ''' ("0": any). The caller reads and closes the reader.
    ''' </summary>
    Public Function ALM_SP_InvFisicos(ByVal sSucursal As String, ByVal sEjercicio As String, ByVal sPeriodo As String) As SqlDataReader
        Dim Cmd As New SqlCommand("ALM_SP_InvFisicos", Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Sucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@Ejercicio", CInt(Val(sEjercicio)))
        Cmd.Parameters.AddWithValue("@Periodo", CInt(Val(sPeriodo)))
        Return Cmd.ExecuteReader()
    End Function

    ''' <summary>The status of a count (0 open, 1 closed); "" when there is no such count.</summary>
    Public Function DameEstatusInvFisico(ByVal sMovimiento As String) As String
        Dim Cmd As New SqlCommand("Select Coalesce(Estatus, 0) From InvFisicos Where Movimiento = @Movimiento", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(sMovimiento))
        Dim Valor As Object = Cmd.ExecuteScalar()
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), "", Valor.ToString.Trim)
    End Function

    ''' <summary>
    ''' A new count from the live stock. V: company, branch, year, month, responsible (user id).
    ''' Gives (0) its movement, (1) "0" when created and (2) why not otherwise.
    ''' </summary>
    Public Function SP_InsertaInvFisico(ByVal V() As String) As String()
        Return InsertaInvFisico("SP_InsertaInvFisico", V)
    End Function

    ''' <summary>As SP_InsertaInvFisico, with the system stock of the snapshot V(5).</summary>
    Public Function SP_InsertaInvFisico_Snapshot(ByVal V() As String) As String()
        Return InsertaInvFisico("SP_InsertaInvFisico_Snapshot", V)
    End Function

    Private Function InsertaInvFisico(ByVal sProcedimiento As String, ByVal V() As String) As String()
        Dim Cmd As New SqlCommand(sProcedimiento, Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(V(0)))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(V(1)))
        Cmd.Parameters.AddWithValue("@Ejercicio", CInt(Val(V(2))))
        Cmd.Parameters.AddWithValue("@Periodo", CInt(Val(V(3))))
        Cmd.Parameters.AddWithValue("@Responsable", CInt(Val(V(4))))
        Cmd.Parameters.AddWithValue("@Id_Usuario", Glb_Id_Usuario)
        If V(5) IsNot Nothing Then Cmd.Parameters.AddWithValue("@Id_Snapshot", CInt(Val(V(5))))
        Dim Movimiento As SqlParameter = SalidaInvFisico(Cmd, "@Movimiento")
        Dim Resultado() As String = EjecutaInvFisico(Cmd)
        Return {Movimiento.Value.ToString, Resultado(0), Resultado(1)}
    End Function

    ''' <summary>
    ''' The counts of the snapshot's period for every active branch of the current company that
    ''' has none. Gives (0) how many were made, (1) "0" when done and (2) the message for the user.
    ''' </summary>
    Public Function SP_InsertaInvFisico_Snapshot_Masivo(ByVal iSnapshot As Integer, ByVal iUsuario As Integer) As String()
        Dim Cmd As New SqlCommand("SP_InsertaInvFisico_Snapshot_Masivo", Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.AddWithValue("@Id_Snapshot", iSnapshot)
        Cmd.Parameters.AddWithValue("@Id_Usuario", iUsuario)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Dim Creados As SqlParameter = SalidaInvFisico(Cmd, "@Creados")
        Dim Resultado() As String = EjecutaInvFisico(Cmd)
        Return {Creados.Value.ToString, Resultado(0), Resultado(1)}
    End Function

    ''' <summary>
    ''' Capture by article: V is movement, article, counted stock, arancel, option (3: add the
    ''' article, or set its count). Gives (0) "0" when done, (1) the article and (2) why not.
    ''' </summary>
    Public Function SP_UpdateInventFisicosDetXArticulo(ByVal V() As String) As String()
        Dim Cmd As New SqlCommand("SP_UpdateInventFisicosDetXArticulo", Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(V(0)))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(V(1)))
        Cmd.Parameters.AddWithValue("@ExistenciaFisica", Trim(V(2)))
        Cmd.Parameters.AddWithValue("@Arancel", Trim(V(3)))
        Cmd.Parameters.AddWithValue("@Opcion", CInt(Val(V(4))))
        Dim Resultado() As String = EjecutaInvFisico(Cmd)
        Return {Resultado(0), Trim(V(1)), Resultado(1)}
    End Function

    ''' <summary>
    ''' Saves the lines of the count screen (dtDetalleInvFisico: counted stock, arancel, and the
    ''' missing, damaged, obsolete and surplus units). True when saved.
    ''' </summary>
    Public Function SP_UpdateInventFisicosDet(ByVal dtDetalle As DataTable) As Boolean
        Dim Cmd As New SqlCommand("SP_UpdateInventFisicosDet", Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.AddWithValue("@Detalle", dtDetalle)
        Return CBool(Cmd.ExecuteScalar())
    End Function

    ''' <summary>Deletes an open count. Gives (0) "0" when deleted and (1) why not otherwise.</summary>
    Public Function SP_Elimina_InventFisicos(ByVal sMovimiento As String) As String()
        Dim Cmd As New SqlCommand("SP_Elimina_InventFisicos", Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(sMovimiento))
        Return EjecutaInvFisico(Cmd)
    End Function

    ''' <summary>An output parameter of a count procedure.</summary>
    Private Function SalidaInvFisico(ByVal Cmd As SqlCommand, ByVal sNombre As String) As SqlParameter
        Return Cmd.Parameters.Add(New SqlParameter(sNombre, SqlDbType.NVarChar, 4000) With {.Direction = ParameterDirection.Output})
    End Function

    ''' <summary>Runs a count procedure: its @iError and @Msg as text.</summary>
    Private Function EjecutaInvFisico(ByVal Cmd As SqlCommand) As String()
        Dim iError As SqlParameter = SalidaInvFisico(Cmd, "@iError")
        Dim Msg As SqlParameter = SalidaInvFisico(Cmd, "@Msg")
        Cmd.ExecuteNonQuery()
        Return {iError.Value.ToString, Msg.Value.ToString}
    End Function

End Module
