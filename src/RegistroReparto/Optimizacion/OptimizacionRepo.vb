Namespace RegistroReparto.Optimizacion
''' <summary>
''' The route-optimisation requests (regrep.solicitudes) of a branch and day. The optimiser is an
''' outside service: it takes the requests sent to it from the database.
''' </summary>
Public Class OptimizacionRepo
    Private ReadOnly _conexion As New CreacionCartaPorte.ConexionesCartaPorte

    ''' <summary>A new request of a branch for a day and time (HH:mm) of departure.</summary>
    Public Function SolicitudOptimizacionCrea(empresa As String, sucursal As String, fecha As Date, hora As String, ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.SolicitudOptimizacionCrea")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParCadEmpresa", empresa)
            .AddWithValue("@ParCadSucursal", sucursal)
            .AddWithValue("@ParDatFecha", fecha.Date)
            .AddWithValue("@ParCadHora", hora)
            .AddWithValue("@ParCadUsuario", Glb_Usuario)
        End With
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

    ''' <summary>The request of a branch for a day (no rows when it has none) and its deliveries.</summary>
    Public Function SolicitudDiariaCarga(empresa As String, sucursal As String, fecha As Date) As DataSet
        _conexion.CreaSp("regrep.SolicitudDiariaCarga")
        _conexion.Cm.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        _conexion.Cm.Parameters.AddWithValue("@ParCadSucursal", sucursal)
        _conexion.Cm.Parameters.AddWithValue("@ParDatFecha", fecha.Date)
        Return _conexion.ObtenDataSet()
    End Function

    ''' <summary>Hands a request to the route optimiser.</summary>
    Public Function SolicitudOptimizacionEnvia(idSolicitud As String, ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.SolicitudOptimizacionEnvia")
        _conexion.Cm.Parameters.AddWithValue("@ParCadIdSolicitud", idSolicitud)
        _conexion.Cm.Parameters.AddWithValue("@ParCadUsuario", Glb_Usuario)
        Return EjecutaOperacion(_conexion, mensaje)
    End Function
End Class
End Namespace
