Imports System.Data.SqlClient

Partial Public Class FrmTraspasos

    ''' <summary>
    ''' Records the CFDI of transfer of the movement sMovimiento of the current company for the
    ''' customer sCliente; iCartaPorte 1 joins the Carta Porte captured for the movement
    ''' (FrmTrasladoCartaPorte). False, with the reason shown, when the movement is not posted,
    ''' already has one, or its Carta Porte is incomplete. On success the grid is read again with
    ''' the movement's row current, so GeneraXMLCP finds the new record in it.
    ''' </summary>
    Public Function CFDI_INSERTAR_TRASLADO(ByVal sCliente As String, ByVal sMovimiento As String, ByVal iCartaPorte As Integer, ByVal sTipo As String) As Boolean
        Dim Cmd As New SqlCommand("CFDI_INSERTAR_TRASLADO", Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@pCliente", Trim(sCliente))
        Cmd.Parameters.AddWithValue("@pMovimiento", Trim(sMovimiento))
        Cmd.Parameters.AddWithValue("@pCartaPorte", iCartaPorte)
        Cmd.Parameters.AddWithValue("@pTipo", Trim(sTipo))
        Cmd.Parameters.AddWithValue("@pUsuario", Glb_Usuario)
        Cmd.Parameters.Add("@iError", SqlDbType.Int).Direction = ParameterDirection.Output
        Cmd.Parameters.Add("@Msg", SqlDbType.NVarChar, 4000).Direction = ParameterDirection.Output
        Cmd.Parameters.Add("@pMovimiento_CFDI", SqlDbType.NVarChar, 20).Direction = ParameterDirection.Output
        Try
            Cmd.ExecuteNonQuery()
        Catch ex As SqlException
            MsgBox(ex.Message, vbCritical, "Error ( CFDI_INSERTAR_TRASLADO )")
            Return False
        End Try
        If Val(Cmd.Parameters("@iError").Value.ToString) <> 0 Then
            MsgBox(Cmd.Parameters("@Msg").Value.ToString, vbExclamation, "Error ( CFDI_INSERTAR_TRASLADO )")
            Return False
        End If
        RellenaGrid()
        For Each Fila As DataGridViewRow In GridEnviados.Rows
            If Fila.Cells("ColEMovimiento").Value.ToString = Trim(sMovimiento) Then GridEnviados.CurrentCell = Fila.Cells("ColEMovimiento")
        Next
        Return True
    End Function

End Class
