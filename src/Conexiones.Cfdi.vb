Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' The CFDI of transfer of a posted transfer (FrmTraspasos): its record and its XML.
''' </summary>
Partial Module Conexiones

    ''' <summary>
    ''' Records the CFDI of transfer of the movement sMovimiento of the current company for the
    ''' customer sCliente; iCartaPorte 1 joins the Carta Porte captured for the movement. False
    ''' (with the reason shown) when the movement is not posted, already has one, or its Carta
    ''' Porte is incomplete.
    ''' </summary>
    Public Function CFDI_INSERTAR_TRASLADO(ByVal sCliente As String, ByVal sMovimiento As String, ByVal iCartaPorte As Integer, ByVal sTipo As String) As Boolean
        Dim Cmd As SqlCommand = Procedimiento("CFDI_INSERTAR_TRASLADO")
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@pCliente", Trim(sCliente))
        Cmd.Parameters.AddWithValue("@pMovimiento", Trim(sMovimiento))
        Cmd.Parameters.AddWithValue("@pCartaPorte", iCartaPorte)
        Cmd.Parameters.AddWithValue("@pTipo", Trim(sTipo))
        Cmd.Parameters.AddWithValue("@pUsuario", Glb_Usuario)
        Cmd.Parameters.Add("@pMovimiento_CFDI", SqlDbType.NVarChar, 20).Direction = ParameterDirection.Output
        Return Resultado(Ejecuta(Cmd), "Error ( CFDI_INSERTAR_TRASLADO )")
    End Function

    ''' <summary>
    ''' Builds the XML of the CFDI of transfer sMovimientoCfdi (with its Carta Porte when it has
    ''' one) and keeps it with the record; it is not stamped.
    ''' </summary>
    Public Sub CFDI_CREAR_XML_TCP(ByVal sMovimientoCfdi As String)
        Dim Cmd As SqlCommand = Procedimiento("CFDI_CREAR_XML_TCP")
        Cmd.Parameters.AddWithValue("@pMovimiento_CFDI", Trim(sMovimientoCfdi))
        Resultado(Ejecuta(Cmd), "Error ( CFDI_CREAR_XML_TCP )")
    End Sub

End Module
