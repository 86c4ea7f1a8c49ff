Imports System.Data.SqlClient

''' <summary>
''' The workshop service orders that the warehouse serves (PedidosTaller, PedidosTallerDet) and the
''' machinery catalogues of their filters, for FrmPedidosServicioTaller.
''' </summary>
Partial Module Conexiones

    ''' <summary>
    ''' Fills a combo with the machinery types (value: Id_TipoMaquinaria, text: TipoMaquinaria).
    ''' bTodos puts a first "TODOS" entry of value 0.
    ''' </summary>
    Public Sub CargaTiposMaquinaria(ByVal Cbo As ComboBox, ByVal bTodos As Boolean)
        Dim Cmd As New SqlCommand("Select Id_TipoMaquinaria As Valor, TipoMaquinaria As Texto From TipoMaquinaria Order By TipoMaquinaria", Glb_cnnServer)
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>
    ''' Fills a combo with the machinery models (value: Id_Modelo, text: Modelo) of a type and a
    ''' brand; a type or brand that is Nothing, "" or "0" (the TODOS entry) does not filter. bTodos
    ''' puts a first "TODOS" entry of value 0.
    ''' </summary>
    Public Sub CargaModelosMaquinaria(ByVal Cbo As ComboBox, ByVal sTipo As String, ByVal sMarca As String, ByVal bTodos As Boolean)
        Dim Cmd As New SqlCommand("Select Id_Modelo As Valor, Modelo As Texto From ModeloMaquinaria Where 1 = 1", Glb_cnnServer)
        If Val(sTipo) <> 0 Then
            Cmd.CommandText &= " And Id_TipoMaquinaria = @Tipo"
            Cmd.Parameters.AddWithValue("@Tipo", CInt(Val(sTipo)))
        End If
        If Val(sMarca) <> 0 Then
            Cmd.CommandText &= " And Id_Marca = @Marca"
            Cmd.Parameters.AddWithValue("@Marca", CInt(Val(sMarca)))
        End If
        Cmd.CommandText &= " Order By Modelo"
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>
    ''' One column (named by sCampo, e.g. "Estatus" or "Confirmo") of a workshop order; "" when
    ''' there is no such order or the value is NULL.
    ''' </summary>
    Public Function DameValorPedidoTaller(ByVal sPedido As String, ByVal sCampo As String) As String
        Dim Cmd As New SqlCommand("Select " & Identificador(sCampo) & " From PedidosTaller Where Pedido = @Pedido", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Pedido", Trim(sPedido))
        Dim Valor As Object = Cmd.ExecuteScalar()
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), "", Valor.ToString.Trim)
    End Function

    ''' <summary>
    ''' Posts a workshop order (procedure sp_ActualizaPedidosTaller): its lines with nothing ordered
    ''' are removed and it becomes ACTUALIZAD. False, after telling the user why, when the
    ''' procedure refuses it.
    ''' </summary>
    Public Function sp_ActualizaPedidosTaller(ByVal sPedido As String) As Boolean
        Dim Cmd As SqlCommand = ProcedimientoTaller("sp_ActualizaPedidosTaller", sPedido)
        Return EjecutaProcedimientoTaller(Cmd, "sp_ActualizaPedidosTaller")
    End Function

    ''' <summary>
    ''' Unposts a workshop order (procedure sp_DesactualizaPedidosTaller), recording the permission,
    ''' the supervisor who authorised it, the reason, the table and the form. When it is done,
    ''' EstatusPedidoNew holds the order's status again and RefrescaEstatusPedidoNew is True.
    ''' </summary>
    Public Function sp_DesactualizaPedidosTaller(ByVal sPedido As String, ByVal sTipoPermiso As String, ByVal sSupervisor As String,
                                                 ByVal sRazon As String, ByVal sTabla As String, ByVal sForma As String) As Boolean
        Dim Cmd As SqlCommand = ProcedimientoTaller("sp_DesactualizaPedidosTaller", sPedido)
        Cmd.Parameters.AddWithValue("@TipoPermiso", Trim(sTipoPermiso))
        Cmd.Parameters.AddWithValue("@Supervisor", Trim(sSupervisor))
        Cmd.Parameters.AddWithValue("@Razon", Trim(sRazon))
        Cmd.Parameters.AddWithValue("@Tabla", Trim(sTabla))
        Cmd.Parameters.AddWithValue("@Forma", Trim(sForma))
        If Not EjecutaProcedimientoTaller(Cmd, "sp_DesactualizaPedidosTaller") Then Return False
        EstatusPedidoNew = DameValorPedidoTaller(sPedido, "Estatus")
        RefrescaEstatusPedidoNew = True
        Return True
    End Function

    ''' <summary>Marks a workshop order as printed. False when there is no such order.</summary>
    Public Function ActualizaEstatusImpresionPedido(ByVal sPedido As String) As Boolean
        Dim Cmd As New SqlCommand("Update PedidosTaller Set EstatusImpresion = 'IMPRESO' Where Pedido = @Pedido", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Pedido", Trim(sPedido))
        Return Cmd.ExecuteNonQuery() > 0
    End Function

    ''' <summary>A workshop-order procedure with the order, the user and the outputs @iError and @msg.</summary>
    Private Function ProcedimientoTaller(ByVal sProcedimiento As String, ByVal sPedido As String) As SqlCommand
        Dim Cmd As New SqlCommand(sProcedimiento, Glb_cnnServer)
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.AddWithValue("@Pedido", Trim(sPedido))
        Cmd.Parameters.AddWithValue("@Id_Usuario", Trim(Glb_Usuario))
        Cmd.Parameters.Add("@iError", SqlDbType.Int).Direction = ParameterDirection.Output
        Cmd.Parameters.Add("@msg", SqlDbType.NVarChar, 300).Direction = ParameterDirection.Output
        Return Cmd
    End Function

    ''' <summary>Runs the procedure; on a refusal (@iError not 0) shows @msg and gives False.</summary>
    Private Function EjecutaProcedimientoTaller(ByVal Cmd As SqlCommand, ByVal sTitulo As String) As Boolean
        Cmd.ExecuteNonQuery()
        If CInt(Cmd.Parameters("@iError").Value) <> 0 Then
            MsgBox(Cmd.Parameters("@msg").Value.ToString, MsgBoxStyle.Exclamation, "Error ( " & sTitulo & " )")
            Return False
        End If
        Return True
    End Function

End Module
