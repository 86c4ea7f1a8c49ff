' Shared base for the stored-procedure wrappers: CreaSp builds Cm and subclasses add parameters.
' Then either ObtenDataSet fills a new DataSet, or AnadeParametrosSalida and ExecuteNonQuery run
' and ObtenSalida reads the success flag and message. Cm, dS and sqlAdapt are public fields
' replaced on each call, so an instance handles one command at a time.
Imports System.Data
Imports System.Data.SqlClient

Namespace CreacionCartaPorte
Public Class ConexionesCartaPorte
    Public Cm As SqlCommand
    Public dS As DataSet
    Public sqlAdapt As SqlDataAdapter
    Public Function ObtenConexion() As SqlConnection
        Return Conexiones.Glb_cnnServer()
    End Function

    ''' <summary>
    ''' Valid only after AnadeParametrosSalida and execution. A NULL success flag makes CBool throw.
    ''' </summary>
    Public Function ObtenSalida(ByRef msgSalida As String) As Boolean
        msgSalida = Cm.Parameters("@ParCadMsg").Value.ToString
        Return CBool(Cm.Parameters("@ParBitOpExitosa").Value)
    End Function

    Public Function ObtenDataSet() As DataSet
        dS = New DataSet
        sqlAdapt = New SqlDataAdapter(Cm)
        sqlAdapt.Fill(dS)
        Return dS
    End Function

    Public Sub CreaSp(ByRef nombre As String)
        Cm = New SqlCommand(nombre, ObtenConexion)
        Cm.CommandType = CommandType.StoredProcedure
    End Sub

    Public Sub AnadeParametrosSalida()
        Cm.Parameters.Add("@ParBitOpExitosa", SqlDbType.Bit, 1)
        Cm.Parameters("@ParBitOpExitosa").Direction = ParameterDirection.Output
        Cm.Parameters.Add("@ParCadMsg", SqlDbType.NVarChar, 6000)
        Cm.Parameters("@ParCadMsg").Direction = ParameterDirection.Output
    End Sub
End Class
End Namespace
