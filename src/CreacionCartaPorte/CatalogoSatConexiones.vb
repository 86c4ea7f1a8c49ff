' Runs the SAT catalog stored procedures in the ccp schema and returns their rows or a single
' description. Each method calls the inherited CreaSp to build a new Cm command, adds its input
' parameters, then reads the result through ObtenDataSet or through an output parameter. Cm is one
' shared field that every call replaces, so an instance runs one lookup at a time.
Imports System.Data
Imports System.Data.SqlClient

Namespace CreacionCartaPorte
Public Class CatalogoSatConexiones
    Inherits ConexionesCartaPorte
    ''' <summary>
    ''' Returns the whole DataSet, not just its first table, so every result set the procedure
    ''' yields reaches the caller. The integer opcion is passed through unchanged, and the procedure
    ''' decides what it means.
    ''' </summary>
    Function CatalogoLugares(ByRef pais As String, ByRef estado As String, ByRef municipio As String, ByRef localidad As String, ByRef codigoPostal As String, ByRef opcion As Integer) As DataSet
        Dim nombre As String = "ccp.CatalogoSatUbicaciones"
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParCadPais", pais)
        Cm.Parameters("@ParCadPais").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadEstado", estado)
        Cm.Parameters("@ParCadEstado").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadMunicipio", municipio)
        Cm.Parameters("@ParCadMunicipio").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadLocalidad", localidad)
        Cm.Parameters("@ParCadLocalidad").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadCodigoPostal", codigoPostal)
        Cm.Parameters("@ParCadCodigoPostal").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParNumOpcion", opcion)
        Cm.Parameters("@ParNumOpcion").Direction = ParameterDirection.Input
        Return ObtenDataSet()
    End Function

    ''' <summary>
    ''' Takes Tables(0) of the filled DataSet. If the procedure returns no result set, that index
    ''' throws.
    ''' </summary>
    Public Function CatalogosSat(ByRef opcion As Integer, ByRef sugerencia As String) As DataTable
        Dim nombre As String = "ccp.CatalogosSat"
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParNumOpcion", opcion)
        Cm.Parameters("@ParNumOpcion").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadSugerencia", sugerencia)
        Cm.Parameters("@ParCadSugerencia").Direction = ParameterDirection.Input
        Return ObtenDataSet().Tables(0)
    End Function

    Public Function ParteTransporte() As DataTable
        Dim nombre As String = "ccp.ParteTransporteCatalogo"
        CreaSp(nombre)
        Return ObtenDataSet().Tables(0)
    End Function

    Public Function DescripcionItemCatalogo(ByRef clave As String, ByRef opcion As Integer) As String
        Dim nombre As String = "ccp.DescripcionesCatalogos"
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParCadClave", clave)
        Cm.Parameters("@ParCadClave").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParNumOpcion", opcion)
        Cm.Parameters("@ParNumOpcion").Direction = ParameterDirection.Input
        Cm.Parameters.Add("@ParCadDescripcion", SqlDbType.NVarChar, 4000)
        Cm.Parameters("@ParCadDescripcion").Direction = ParameterDirection.Output
        Cm.ExecuteNonQuery()
        Return Cm.Parameters("@ParCadDescripcion").Value.ToString
    End Function

    Public Function TiposFigura() As DataTable
        Dim nombre As String = "ccp.CatalogoFiguras"
        CreaSp(nombre)
        Return ObtenDataSet().Tables(0)
    End Function
End Class
End Namespace
