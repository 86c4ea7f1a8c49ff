Imports calvaTix.RegistroReparto.Factura

Namespace RegistroReparto.Optimizacion
''' <summary>
''' The deliveries of a daily route-optimisation request (regrep.solicitudes): the configuration
''' of each delivery.
''' </summary>
Public Class OptimizacionController
    ''' <summary>
    ''' One command object serves every method of this controller, and each method calls CreaSp
    ''' before adding its parameters, so calls on one instance should not overlap.
    ''' </summary>
    Private ReadOnly _conexion As New CreacionCartaPorte.ConexionesCartaPorte

    ''' <summary>
    ''' Delivery entrega of the request idSolicitud with every active skill (Activo: the delivery
    ''' needs it) and the invoice's articles. A delivery that does not exist raises an error.
    ''' </summary>
    Public Function SolicitudDiariaCargaConfiguracion(idSolicitud As String, entrega As Integer) As FacturaRepartoConfiguracion
        _conexion.CreaSp("regrep.SolicitudDiariaCargaConfiguracion")
        _conexion.Cm.Parameters.AddWithValue("@ParCadIdSolicitud", idSolicitud)
        _conexion.Cm.Parameters.AddWithValue("@ParIntEntrega", entrega)
        Dim ds As DataSet = _conexion.ObtenDataSet()
        ' The procedure answers with three result sets in order: the delivery's row, its skills
        ' (read by ListaSkills) and its articles. Rows(0) of an empty first set raises the error
        ' for a missing delivery.
        Dim r As DataRow = ds.Tables(0).Rows(0)
        Dim f As New FacturaRepartoConfiguracion With {.IdSolicitud = r("idsolicitud"), .Entrega = r("entrega"), .NombreCliente = r("nombrecliente"),
                                                       .Direccion = r("direccion"), .Service = r("service"), .Setup = r("setup"),
                                                       .EsEntregaParcial = r("esentregaparcial"), .Necesidades = ListaSkills(ds.Tables(1))}
        ' Each article row becomes one EntregaParcial. When there are no article rows, Articulos
        ' stays empty.
        For Each a As DataRow In ds.Tables(2).Rows
            f.Articulos.Add(New EntregaParcial With {.IdMovimiento = a("idmovimiento"), .RenglonArticulo = a("renglonarticulo"), .Articulo = a("articulo"),
                                                     .Nombre = a("nombre"), .Unidad = a("unidad"), .CantidadDisponible = a("cantidaddisponible"),
                                                     .CantidadProgramada = a("cantidadprogramada")})
        Next
        Return f
    End Function

    ''' <summary>Stores a delivery's minutes, skills and partial quantities.</summary>
    Public Function SolicitudDiariaConfiguracionActualiza(factura As FacturaRepartoConfiguracion, ByRef mensaje As String) As Boolean
        ' Of each article, only the invoice-line key (idmovimiento, renglonarticulo) and the
        ' quantity this delivery takes are sent, so CantidadDisponible, Nombre and Unidad never
        ' reach the procedure. A DataTable parameter is matched to its table type by column
        ' position, so this column order counts.
        Dim articulos As New DataTable
        articulos.Columns.Add("idmovimiento", GetType(String))
        articulos.Columns.Add("renglonarticulo", GetType(Integer))
        articulos.Columns.Add("cantidadprogramada", GetType(Decimal))
        For Each a As EntregaParcial In factura.Articulos
            articulos.Rows.Add(a.IdMovimiento, a.RenglonArticulo, a.CantidadProgramada)
        Next
        _conexion.CreaSp("regrep.SolicitudDiariaConfiguracionActualiza")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParCadIdSolicitud", factura.IdSolicitud)
            .AddWithValue("@ParIntEntrega", factura.Entrega)
            .AddWithValue("@ParIntService", factura.Service)
            .AddWithValue("@ParIntSetup", factura.Setup)
            .AddWithValue("@ParBitEntregaParcial", factura.EsEntregaParcial)
            .AddWithValue("@ParCadUsuario", NetVariables.Glb_Usuario)
            ' TablaSkills sends only renglon and activo of each skill, so a skill's name is not
            ' stored here.
            .AddWithValue("@ParTabNecesidades", TablaSkills(factura.Necesidades))
            .AddWithValue("@ParTabArticulos", articulos)
        End With
        ' EjecutaOperacion adds the output parameters, runs the procedure and returns what
        ' ObtenSalida reads from them, with the procedure's text left in mensaje.
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

End Class
End Namespace
