Imports System.Data
Imports System.Data.SqlClient

Namespace CreacionCartaPorte
''' <summary>
''' The Carta Porte of a movement and its locations, operator and transport. Their fields travel as
''' rows (key, value) whose keys are those of the Identificadores classes.
''' </summary>
Public Class CartaPorteConexiones
    Inherits ConexionesCartaPorte

    ''' <summary>The key of the movement's Carta Porte, made on first use.</summary>
    Function LlaveCartaPorte(ByVal empresa As String, ByVal movimiento As String, ByVal tipo As String, ByVal cliente As String, ByVal usuario As String) As String
        ' The key comes back through an output parameter rather than a result set, so
        ' ExecuteNonQuery is enough to obtain it.
        CreaSp("ccp.CartaPorteObten")
        Cm.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        Cm.Parameters.AddWithValue("@ParCadMovimiento", movimiento)
        Cm.Parameters.AddWithValue("@ParCadTipo", tipo)
        Cm.Parameters.AddWithValue("@ParCadCliente", cliente)
        Cm.Parameters.AddWithValue("@ParCadUsuario", usuario)
        ' The size of 20 must be at least as long as any key the procedure can return.
        Cm.Parameters.Add("@ParCadLlave", SqlDbType.NVarChar, 20).Direction = ParameterDirection.Output
        Cm.ExecuteNonQuery()
        ' If the procedure leaves the output as DBNull, ToString gives an empty string instead of
        ' throwing.
        Return Cm.Parameters("@ParCadLlave").Value.ToString
    End Function

    ''' <summary>tipo is Origen or Destino.</summary>
    Function UbicacionGuarda(ByVal llave As String, ByVal tipo As String, ByVal campos As DataTable, ByRef msgSalida As String) As Boolean
        ' The whole campos table goes to the procedure as one table-valued parameter whose rows
        ' are the location's key/value pairs.
        CreaSp("ccp.UbicacionGuarda")
        Cm.Parameters.AddWithValue("@ParCadLlaveCartaPorte", llave)
        Cm.Parameters.AddWithValue("@ParCadTipo", tipo)
        Cm.Parameters.AddWithValue("@ParTabCampos", campos)
        ' Outputs are added before execution so that ObtenSalida, called after it, can report
        ' success and fill msgSalida by reference.
        AnadeParametrosSalida()
        Cm.ExecuteNonQuery()
        Return ObtenSalida(msgSalida)
    End Function

    Function OperadorGuarda(ByVal llave As String, ByVal campos As DataTable, ByRef msgSalida As String) As Boolean
        ' OperadorGuarda and TransporteGuarda differ only in the procedure they name, and neither
        ' sends a tipo.
        Return Guarda("ccp.OperadorGuarda", llave, campos, msgSalida)
    End Function

    Function TransporteGuarda(ByVal llave As String, ByVal campos As DataTable, ByRef msgSalida As String) As Boolean
        Return Guarda("ccp.TransporteGuarda", llave, campos, msgSalida)
    End Function

    Private Function Guarda(ByVal nombre As String, ByVal llave As String, ByVal campos As DataTable, ByRef msgSalida As String) As Boolean
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParCadLlaveCartaPorte", llave)
        Cm.Parameters.AddWithValue("@ParTabCampos", campos)
        AnadeParametrosSalida()
        Cm.ExecuteNonQuery()
        Return ObtenSalida(msgSalida)
    End Function
End Class
End Namespace
