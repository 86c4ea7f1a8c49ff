Namespace RegistroReparto.Salida
''' <summary>
''' The exits of the day (regrep.salidas): their lists, load, departure and return, the sellers'
''' pick-ups, the invoices' problems and the travel expenses.
''' </summary>
Public Class SalidaController
    ''' <summary>
    ''' One command object serves every method of this controller, and each method calls CreaSp
    ''' before adding its parameters, so calls on one instance should not overlap.
    ''' </summary>
    Private ReadOnly _conexion As New CreacionCartaPorte.ConexionesCartaPorte

    ''' <summary>The tables of Filtros: branches and operators.</summary>
    Public ReadOnly INDICE_SUCURSALES As Integer = 0
    ''' <summary>
    ''' These two fields give the positions of the branches table and the operators table in the
    ''' DataSet that Filtros returns.
    ''' </summary>
    Public ReadOnly INDICE_OPERADORES As Integer = 1

    ''' <summary>
    ''' The whole DataSet is returned so that the caller can pick its tables by INDICE_SUCURSALES
    ''' and INDICE_OPERADORES. Here usuario comes from the caller rather than from Glb_Usuario.
    ''' </summary>
    Public Function Filtros(empresa As String, usuario As String) As DataSet
        _conexion.CreaSp("regrep.SalidaFiltros")
        _conexion.Cm.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        _conexion.Cm.Parameters.AddWithValue("@ParCadUsuario", usuario)
        Return _conexion.ObtenDataSet()
    End Function

    ''' <summary>The exits of a company and day.</summary>
    Public Function SalidasIndice(empresa As String, fecha As Date) As DataTable
        _conexion.CreaSp("regrep.SalidasIndice")
        _conexion.Cm.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        ' fecha.Date drops the time of day, so any moment of a day selects the same exits.
        _conexion.Cm.Parameters.AddWithValue("@ParDatFecha", fecha.Date)
        Return _conexion.ObtenDataSet().Tables(0)
    End Function

    ''' <summary>An exit with its invoices and travel expenses; one that does not exist raises an error.</summary>
    Public Function SalidaCarga(idSalida As String) As Salida
        _conexion.CreaSp("regrep.SalidaCarga")
        _conexion.Cm.Parameters.AddWithValue("@ParCadIdSalida", idSalida)
        Dim ds As DataSet = _conexion.ObtenDataSet()
        ' Three result sets come back in order: the exit's row (Rows(0) of an empty set raises the
        ' error), its invoices (kept whole as DtInfo), and its expense rows.
        Dim r As DataRow = ds.Tables(0).Rows(0)
        Dim s As New Salida With {.IdSalida = r("idsalida"), .Sucursal = r("sucursal"), .IdEmpleado = r("id_empleado"),
                                  .KmPrevio = r("kmprevio"), .KmFinal = r("kmfinal"), .FechaSalida = r("fechasalida"),
                                  .FechaLlegada = r("fechallegada"), .HoraSalida = r("horasalida"), .HoraLlegada = r("horallegada"),
                                  .UsoPedidoGasolina = r("usopedidogasolina"), .Pedido = r("pedido"), .OcurreSalida = r("ocurresalida"),
                                  .OcurreRetorno = r("ocurreretorno"), .DtInfo = ds.Tables(1)}
        For Each g As DataRow In ds.Tables(2).Rows
            ' Rows go straight into Gastos rather than through GastoAnade, so each row is kept as
            ' it comes.
            s.Gastos.Add(Gasto(g))
        Next
        Return s
    End Function

    ''' <summary>
    ''' Departure and return share Registra and differ only in the opcion they pass, which the
    ''' procedure uses to tell the two steps apart.
    ''' </summary>
    Public Function RegistraOcurrioSalida(salida As Salida, usuario As String, ByRef mensaje As String) As Boolean
        Return Registra(1, salida, usuario, mensaje)
    End Function

    Public Function RegistraOcurrioRetorno(salida As Salida, usuario As String, ByRef mensaje As String) As Boolean
        Return Registra(2, salida, usuario, mensaje)
    End Function

    ''' <summary>Departure (1) or return (2) of an exit, with its fuel order and travel expenses.</summary>
    Private Function Registra(opcion As Integer, salida As Salida, usuario As String, ByRef mensaje As String) As Boolean
        ' Both steps send the same fields. Of the dates, only FechaLlegada's day is sent, while
        ' the departure goes by HoraSalida alone.
        _conexion.CreaSp("regrep.SalidaRegistra")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParOpcion", opcion)
            .AddWithValue("@ParCadIdSalida", salida.IdSalida)
            .AddWithValue("@ParNumKmPrevio", salida.KmPrevio)
            .AddWithValue("@ParNumKmFinal", salida.KmFinal)
            .AddWithValue("@ParCadHoraSalida", salida.HoraSalida)
            .AddWithValue("@ParDatFechaLlegada", salida.FechaLlegada.Date)
            .AddWithValue("@ParCadHoraLlegada", salida.HoraLlegada)
            .AddWithValue("@ParBitUsoPedidoGasolina", salida.UsoPedidoGasolina)
            .AddWithValue("@ParCadPedido", salida.Pedido)
            ' Expenses go only as their IdSolicitud keys, in a one-column table. An exit with no
            ' expenses sends an empty table.
            .AddWithValue("@ParTabGastos", TablaClaves(salida.Gastos.Select(Function(g) g.IdSolicitud)))
            ' Unlike most methods here, the user comes from the caller rather than from
            ' Glb_Usuario.
            .AddWithValue("@ParCadUsuario", usuario)
        End With
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

    ''' <summary>Adds (idSalida "") or changes an exit not yet departed.</summary>
    Public Function SalidaGuarda(idSalida As String, sucursal As String, empleado As String, fecha As Date, facturas As IEnumerable(Of String), ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.SalidaGuarda")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParCadIdSalida", idSalida)
            .AddWithValue("@ParCadEmpresa", Glb_Id_Empresa)
            .AddWithValue("@ParCadSucursal", sucursal)
            .AddWithValue("@ParCadEmpleado", empleado)
            .AddWithValue("@ParDatFecha", fecha.Date)
            ' TablaClaves turns the invoices into one row per key, in the order given.
            .AddWithValue("@ParTabFacturas", TablaClaves(facturas))
            .AddWithValue("@ParCadUsuario", Glb_Usuario)
            ' The output parameter is given a size because a variable-length output needs room for
            ' the key the procedure returns.
            .Add("@ParCadIdGenerado", SqlDbType.NVarChar, 50).Direction = ParameterDirection.Output
        End With
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

    Public Function SalidaReabre(idSalida As String, ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.SalidaReabre")
        _conexion.Cm.Parameters.AddWithValue("@ParCadIdSalida", idSalida)
        _conexion.Cm.Parameters.AddWithValue("@ParCadUsuario", Glb_Usuario)
        ' Only the exit's key and the current user are sent. Success and the text come back
        ' through EjecutaOperacion.
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

    ''' <summary>An exit of today for the deliveries of a request.</summary>
    Public Function SalidaSolicitudCrea(idSolicitud As String, ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.SalidaSolicitudCrea")
        _conexion.Cm.Parameters.AddWithValue("@ParCadIdSolicitud", idSolicitud)
        _conexion.Cm.Parameters.AddWithValue("@ParCadUsuario", Glb_Usuario)
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

    ''' <summary>The seller pick-ups of a branch and day not yet in an exit.</summary>
    Public Function EntregaVendedorCarga(sucursal As String, fecha As Date) As DataTable
        _conexion.CreaSp("regrep.EntregaVendedorCarga")
        _conexion.Cm.Parameters.AddWithValue("@ParCadSucursal", sucursal)
        _conexion.Cm.Parameters.AddWithValue("@ParDatFecha", fecha.Date)
        ' Only the first result set is returned.
        Return _conexion.ObtenDataSet().Tables(0)
    End Function

    ''' <summary>An exit of today for a seller's movements.</summary>
    Public Function SalidaVendedorCrea(sucursal As String, vendedor As String, movimientos As IEnumerable(Of String), ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.SalidaVendedorCrea")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParCadEmpresa", Glb_Id_Empresa)
            .AddWithValue("@ParCadSucursal", sucursal)
            .AddWithValue("@ParCadVendedor", vendedor)
            ' The seller's movements go as a key table, one row per movement.
            .AddWithValue("@ParTabMovimientos", TablaClaves(movimientos))
            .AddWithValue("@ParCadUsuario", Glb_Usuario)
        End With
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

    ''' <summary>An invoice of an exit on the road not delivered (opcion 1), or why it was late (2).</summary>
    Public Function FacturaReporta(opcion As Integer, factura As String, operador As String, motivo As String, ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.SalidaFacturaReporta")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParOpcion", opcion)
            .AddWithValue("@ParCadFactura", factura)
            .AddWithValue("@ParCadOperador", operador)
            ' The same procedure serves both reports, and opcion tells it which one motivo belongs
            ' to.
            .AddWithValue("@ParCadMotivo", motivo)
            .AddWithValue("@ParCadUsuario", Glb_Usuario)
        End With
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

    ''' <summary>The exit's invoices with a place, as a GeoJSON FeatureCollection of points.</summary>
    Public Function SalidaGeoJson(idSalida As String) As String
        _conexion.CreaSp("regrep.SalidaGeoJson")
        _conexion.Cm.Parameters.AddWithValue("@ParCadIdSalida", idSalida)
        ' The procedure builds the GeoJSON text itself. ExecuteScalar takes the first column of
        ' the first row it returns.
        Return CStr(_conexion.Cm.ExecuteScalar())
    End Function

    ''' <summary>The travel-expense requests whose concept holds the text.</summary>
    Public Function GastosBusca(concepto As String) As DataTable
        _conexion.CreaSp("regrep.GastosBusca")
        ' The search is limited to the current company, Glb_Id_Empresa.
        _conexion.Cm.Parameters.AddWithValue("@ParCadEmpresa", Glb_Id_Empresa)
        _conexion.Cm.Parameters.AddWithValue("@ParCadConcepto", concepto)
        Return _conexion.ObtenDataSet().Tables(0)
    End Function

    ''' <summary>A travel-expense request; one that does not exist raises an error.</summary>
    Public Function GastoCarga(idGasto As String) As SalidaGasto
        _conexion.CreaSp("regrep.GastoCarga")
        _conexion.Cm.Parameters.AddWithValue("@ParCadIdGasto", idGasto)
        ' Rows(0) of an empty result raises the error for a missing request. The row then goes
        ' through the same mapping that SalidaCarga uses.
        Return Gasto(_conexion.ObtenDataSet().Tables(0).Rows(0))
    End Function

    ''' <summary>
    ''' ToString turns a null solicita or concepto into "", and a null fecha becomes Date.MinValue,
    ''' so a request with no date still loads. idsolicitud is assigned without conversion.
    ''' </summary>
    Private Shared Function Gasto(r As DataRow) As SalidaGasto
        Return New SalidaGasto With {.IdSolicitud = r("idsolicitud"), .Solicita = r("solicita").ToString(), .Concepto = r("concepto").ToString(),
                                     .Fecha = If(IsDBNull(r("fecha")), Date.MinValue, r("fecha"))}
    End Function

    ''' <summary>Keys as the table-valued parameter regrep.t_clave.</summary>
    Private Shared Function TablaClaves(claves As IEnumerable(Of String)) As DataTable
        ' The single column "clave" feeds the regrep.t_clave parameter. Each key becomes one row
        ' in input order, including duplicates and empty strings, and no keys give an empty table.
        Dim tabla As New DataTable
        tabla.Columns.Add("clave", GetType(String))
        For Each c As String In claves
            tabla.Rows.Add(c)
        Next
        Return tabla
    End Function
End Class
End Namespace
