Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' The XML of the CFDI of transfer of a posted transfer (FrmTraspasos).
''' </summary>
Partial Module Conexiones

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
