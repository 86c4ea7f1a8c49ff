' Runs the delivery report stored procedures on the shared Conexiones.Glb_cnnServer connection,
' and for the cost report turns each returned row into a display object with totals and ratios.
' ObtenDatos calls ObtenDatosDataSet, takes the first result table and maps every row. Contiene
' supplies the text columns and Decimal.Parse supplies the numeric ones, and then the total cost,
' cost per unit and cost per km are worked out. The other query methods hand their filled DataSet
' straight back to the caller. The second namespace holds configuration records that only store
' values, where Medida and Skill decide equality by Renglon alone.
Imports System.Data.SqlClient

Namespace RegistroReparto.Reporte
''' <summary>
''' Holds no state of its own: every query method builds its command on the single shared connection
''' object. None of the methods assigns to its ByRef parameters, so callers' variables come back
''' exactly as they were passed.
''' </summary>
Public Class RegistroRepartoConexiones
    ''' <summary>
    ''' Builds one ReporteRepartoDisplay per row of the first result table of regrep.ReporteCostos,
    ''' passing all filter arguments through unchanged. Missing text columns become empty strings.
    ''' The numeric columns are read with Item and Decimal.Parse, so a missing numeric column
    ''' throws, and parsing follows the current culture's number format. An empty result table gives
    ''' an empty list.
    ''' </summary>
    Public Function ObtenDatos(opcion As Integer, ByRef dtRegion As DataTable, ByRef dtZona As DataTable, ByRef dtSucursal As DataTable, ByRef empresa As String, ByRef fechaInicio As Date, ByRef fechaFin As Date, Optional ByRef sucursal As String = "", Optional ByRef salida As String = "", Optional ByRef movimiento As String = "") As List(Of ReporteRepartoDisplay)
        ' Tables(0) needs the procedure to return at least one result set; Fill adds no table when
        ' none comes back, and this index then throws.
        Dim dt As DataTable = ObtenDatosDataSet(opcion, dtRegion, dtZona, dtSucursal, empresa, fechaInicio, fechaFin, sucursal, salida, movimiento).Tables(0)
        Dim dr As DataRow = Nothing
        Dim lstResultados As New List(Of ReporteRepartoDisplay)
        Dim reporteDisplay As ReporteRepartoDisplay = Nothing
        ' Rows are visited in the order the result table holds them and the list keeps that order;
        ' nothing is sorted, grouped or filtered here.
        For i As Integer = 0 To dt.Rows.Count - 1
            dr = dt.Rows(i)
            reporteDisplay = New ReporteRepartoDisplay
            ' When the result has no column of this name, the property is set to an empty string
            ' instead of failing, so these five identity values never throw on absence.
            reporteDisplay.IdZona = Contiene(dt, dr, "idZona")
            reporteDisplay.Zona = Contiene(dt, dr, "Zona")
            reporteDisplay.Sucursal = Contiene(dt, dr, "sucursal")
            reporteDisplay.IdSalida = Contiene(dt, dr, "idSalida")
            ' Fecha is the column value's ToString, so its text follows the current culture and
            ' the column's type rather than a fixed pattern.
            reporteDisplay.Fecha = Contiene(dt, dr, "fechaSalida")
            ' A DBNull in any of these parsed columns makes the row conversion throw, so every
            ' numeric column must hold a value in every row for the list to be built.
            reporteDisplay.TotalOtrosGastos = Decimal.Parse(dr.Item("totalOtrosGastos"))
            reporteDisplay.TotalGasolina = Decimal.Parse(dr.Item("totalGasolina"))
            reporteDisplay.UnidadesEntregadas = Decimal.Parse(dr.Item("totalEntregadas"))
            reporteDisplay.KmRecorridos = Decimal.Parse(dr.Item("totalDistanciaRecorrida"))
            reporteDisplay.TotalSalarios = Decimal.Parse(dr.Item("totalSalarios"))
            ' Only fuel, salaries and other costs make up the total; units and km do not enter the
            ' sum. The value is stored, not computed by the property.
            reporteDisplay.TotalGasto = reporteDisplay.TotalOtrosGastos + reporteDisplay.TotalGasolina + reporteDisplay.TotalSalarios
            ' Decimal division, done only when delivered units are not zero; otherwise the row
            ' keeps a cost per unit of 0. The divisor is the Integer property, not the
            ' parsed column, so a fractional count has already been rounded. Example: 100 other
            ' costs + 250.50 fuel + 649.50 salaries = 1000, over 40 units gives 25.
            If reporteDisplay.UnidadesEntregadas <> 0 Then
                reporteDisplay.CostoPorUnidad = reporteDisplay.TotalGasto / reporteDisplay.UnidadesEntregadas
            End If
            ' These two are Integer properties, so the parsed decimal is rounded on assignment
            ' with round-half-to-even: 2.5 becomes 2 and 3.5 becomes 4. They are stored beside
            ' UnidadesEntregadas and are not added into it here.
            reporteDisplay.UnidadesEagle = Decimal.Parse(dr.Item("piezasEagle"))
            reporteDisplay.UnidadesLincoln = Decimal.Parse(dr.Item("piezasLincoln"))
            ' Done only when km travelled is not zero; otherwise 0. Example:
            ' a total of 1000 over 200 km gives 5 per km.
            If reporteDisplay.KmRecorridos <> 0 Then
                reporteDisplay.CostoPorKm = reporteDisplay.TotalGasto / reporteDisplay.KmRecorridos
            End If

            lstResultados.Add(reporteDisplay)
        Next

        Return lstResultados
    End Function

    ''' <summary>
    ''' Runs regrep.ReporteCostos and returns its DataSet unmapped; ObtenDatos depends on it for the
    ''' rows it converts. The seven leading arguments are always sent. The three optional strings
    ''' are sent only when they hold non-whitespace text, so an empty, Nothing or blank value leaves
    ''' that parameter out of the call rather than passing an empty string.
    ''' </summary>
    Public Function ObtenDatosDataSet(opcion As Integer, ByRef dtRegion As DataTable, ByRef dtZona As DataTable, ByRef dtSucursal As DataTable, ByRef empresa As String, ByRef fechaInicio As Date, ByRef fechaFin As Date, Optional ByRef sucursal As String = "", Optional ByRef salida As String = "", Optional ByRef movimiento As String = "") As DataSet
        Dim cmd As SqlCommand = Nothing
        Conexiones.Glb_cnnServer.Dispose()

        cmd = New SqlCommand("regrep.ReporteCostos", Conexiones.Glb_cnnServer)
        cmd.CommandType = CommandType.StoredProcedure

        ' Setting Direction to Input restates the SqlParameter default; each parameter is looked
        ' up again by name right after being added, so names must be unique within a command.
        cmd.Parameters.AddWithValue("@ParIntOpcion", opcion)
        cmd.Parameters.Item("@ParIntOpcion").Direction = ParameterDirection.Input

        ' AddWithValue with a DataTable gives a table-valued (Structured) parameter, whose columns
        ' go to the procedure's table type by position, so their order and types must line up with
        ' it.
        cmd.Parameters.AddWithValue("@ParTabRegion", dtRegion)
        cmd.Parameters.Item("@ParTabRegion").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParTabZona", dtZona)
        cmd.Parameters.Item("@ParTabZona").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParTabSucursal", dtSucursal)
        cmd.Parameters.Item("@ParTabSucursal").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        cmd.Parameters.Item("@ParCadEmpresa").Direction = ParameterDirection.Input

        ' Dates go as DateTime values, so any time part the caller includes reaches the procedure
        ' unchanged.
        cmd.Parameters.AddWithValue("@ParDatFechaInicio", fechaInicio)
        cmd.Parameters.Item("@ParDatFechaInicio").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParDatFechaFin", fechaFin)
        cmd.Parameters.Item("@ParDatFechaFin").Direction = ParameterDirection.Input


        ' Example: sucursal = "   " is whitespace only, so no @ParCadSucursal parameter is added
        ' at all.
        If Not String.IsNullOrWhiteSpace(sucursal) Then
            cmd.Parameters.AddWithValue("@ParCadSucursal", sucursal)
            cmd.Parameters.Item("@ParCadSucursal").Direction = ParameterDirection.Input
        End If
        If Not String.IsNullOrWhiteSpace(salida) Then
            cmd.Parameters.AddWithValue("@ParCadSalida", salida)
            cmd.Parameters.Item("@ParCadSalida").Direction = ParameterDirection.Input
        End If
        If Not String.IsNullOrWhiteSpace(movimiento) Then
            ' The movement filter goes as an integer. Text Int32.Parse can't read, such as "A1",
            ' throws FormatException before any query runs, while " 12 " with surrounding spaces
            ' parses to 12.
            cmd.Parameters.AddWithValue("@ParIntMovimiento", Int32.Parse(movimiento))
            cmd.Parameters.Item("@ParIntMovimiento").Direction = ParameterDirection.Input
        End If

        ' Fill opens the connection if it is closed and returns it to that state afterwards, and
        ' adds one DataTable per result set, which is why no explicit Open or Close appears.
        Dim da As New SqlDataAdapter(cmd)
        Dim ds As New DataSet
        da.Fill(ds)

        Return ds
    End Function
    ''' <summary>
    ''' Same call pattern as ObtenDatosDataSet, but against regrep.ReporteEntregasTiempoForma and
    ''' with only the branch filter optional; the filled DataSet is returned without row mapping, so
    ''' callers read its tables and column names directly.
    ''' </summary>
    Public Function ObtenDatosPeriodo(opcion As Integer, ByRef dtRegion As DataTable, ByRef dtZona As DataTable, ByRef dtSucursal As DataTable, ByRef empresa As String, ByRef fechaInicio As Date, ByRef fechaFin As Date, Optional ByRef sucursal As String = "") As DataSet
        Dim cmd As SqlCommand = Nothing
        Conexiones.Glb_cnnServer.Dispose()
        cmd = New SqlCommand("regrep.ReporteEntregasTiempoForma", Conexiones.Glb_cnnServer)
        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@ParIntOpcion", opcion)
        cmd.Parameters.Item("@ParIntOpcion").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParTabRegion", dtRegion)
        cmd.Parameters.Item("@ParTabRegion").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParTabZona", dtZona)
        cmd.Parameters.Item("@ParTabZona").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParTabSucursal", dtSucursal)
        cmd.Parameters.Item("@ParTabSucursal").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        cmd.Parameters.Item("@ParCadEmpresa").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParDatFechaInicio", fechaInicio)
        cmd.Parameters.Item("@ParDatFechaInicio").Direction = ParameterDirection.Input

        cmd.Parameters.AddWithValue("@ParDatFechaFin", fechaFin)
        cmd.Parameters.Item("@ParDatFechaFin").Direction = ParameterDirection.Input


        ' Blank or Nothing branch text is left out of the call entirely, just as in
        ' ObtenDatosDataSet.
        If Not String.IsNullOrWhiteSpace(sucursal) Then
            cmd.Parameters.AddWithValue("@ParCadSucursal", sucursal)
            cmd.Parameters.Item("@ParCadSucursal").Direction = ParameterDirection.Input
        End If

        Dim da As New SqlDataAdapter(cmd)
        Dim ds As New DataSet
        da.Fill(ds)

        Return ds
    End Function

    ''' <summary>
    ''' Returns the row's value as text when the table has a column of that name, else an empty
    ''' string. The check is on the table, not the row, so a present column holding DBNull gives
    ''' DBNull's ToString, which is also an empty string.
    ''' </summary>
    Private Function Contiene(ByRef dt As DataTable, ByRef dr As DataRow, ByRef nombre As String) As String
        If dt.Columns.Contains(nombre) Then
            Return dr.Item(nombre).ToString()
        End If
        Return String.Empty
    End Function

    Public Function ReporteCostosCorregido(ByRef fechaInicio As Date, ByRef fechaFin As Date, idOpcion As Integer,
                                           ByRef dtZonas As DataTable, ByRef dtSucursal As DataTable, Optional ByRef zonaEspecifica As String = "",
                                           Optional ByRef sucursalEspecifica As String = "", Optional ByRef salidaEspecifica As String = "",
                                           Optional movimientoEspecifico As Integer = Nothing) As DataSet

        Dim Comando As SqlClient.SqlCommand = Nothing
        Conexiones.Glb_cnnServer.Dispose()
        Comando = New SqlCommand("regrep.ReporteCostosReparto", Conexiones.Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure

        Comando.Parameters.AddWithValue("@ParIntOpcion", idOpcion)
        Comando.Parameters.Item("@ParIntOpcion").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParTabZona", dtZonas)
        Comando.Parameters.Item("@ParTabZona").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParTabSucursal", dtSucursal)
        Comando.Parameters.Item("@ParTabSucursal").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParCadZonaEspecifica", zonaEspecifica)
        Comando.Parameters.Item("@ParCadZonaEspecifica").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParCadSucursalEspecifica", sucursalEspecifica)
        Comando.Parameters.Item("@ParCadSucursalEspecifica").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParCadSalidaEspecifica", salidaEspecifica)
        Comando.Parameters.Item("@ParCadSalidaEspecifica").Direction = ParameterDirection.Input

        ' movimientoEspecifico defaults to Nothing, which for an Integer is 0, so an omitted
        ' movement is sent as 0 rather than left out.
        Comando.Parameters.AddWithValue("@ParIntMovimientoEspecifico", movimientoEspecifico)
        Comando.Parameters.Item("@ParIntMovimientoEspecifico").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParDateFechaInicio", fechaInicio)
        Comando.Parameters.Item("@ParDateFechaInicio").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParDateFechaFin", fechaFin)
        Comando.Parameters.Item("@ParDateFechaFin").Direction = ParameterDirection.Input

        ' The returned DataSet holds one table per result set in the order the procedure emits
        ' them; no columns are read or checked here.
        Dim Da = New SqlClient.SqlDataAdapter(Comando)
        Dim Ds = New Data.DataSet
        Da.Fill(Ds)
        Return Ds

    End Function

    Public Function ReportePeriodosRepartoCorregido(opcion As Integer, ByRef fechaInicio As Date, ByRef fechaFin As Date, ByRef zonas As DataTable,
                                                    ByRef sucursales As DataTable, Optional ByRef zonaEspecifica As String = "",
                                                    Optional ByRef sucursalEspecifica As String = "") As DataSet

        Dim Comando As SqlClient.SqlCommand = Nothing
        Conexiones.Glb_cnnServer.Dispose()
        Comando = New SqlCommand("regrep.ReportePeriodosRepartoCorregido", Conexiones.Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure

        Comando.Parameters.AddWithValue("@ParIntOpcion", opcion)
        Comando.Parameters.Item("@ParIntOpcion").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParDatFechaInicio", fechaInicio)
        Comando.Parameters.Item("@ParDatFechaInicio").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParDatFechaFin", fechaFin)
        Comando.Parameters.Item("@ParDatFechaFin").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParTabZonas", zonas)
        Comando.Parameters.Item("@ParTabZonas").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParTabSucursales", sucursales)
        Comando.Parameters.Item("@ParTabSucursales").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParCadZonaEspecifica", zonaEspecifica)
        Comando.Parameters.Item("@ParCadZonaEspecifica").Direction = ParameterDirection.Input

        Comando.Parameters.AddWithValue("@ParCadSucursalEspecifica", sucursalEspecifica)
        Comando.Parameters.Item("@ParCadSucursalEspecifica").Direction = ParameterDirection.Input

        Dim Da = New SqlClient.SqlDataAdapter(Comando)
        Dim Ds = New Data.DataSet
        Da.Fill(Ds)
        Return Ds

    End Function

End Class

''' <summary>
''' One row of the cost report as built by ObtenDatos: identity text, the three cost parts and their
''' stored sum, unit and distance counts, and the two ratios. Properties are plain stores with no
''' checks, so nothing keeps TotalGasto, CostoPorUnidad or CostoPorKm in step if a part changes
''' after ObtenDatos fills the object.
''' </summary>
Public Class ReporteRepartoDisplay

    Private _idZona, _idSalida, _zona, _sucursal As String
    Private _totalOtrosGastos, _totalGasolina, _totalSalarios, _totalGasto As Decimal
    ''' <summary>
    ''' Unit counts are Integer while KmRecorridos is Decimal, so only the distance keeps fractions.
    ''' </summary>
    Private _unidadesEagle, _unidadesLincoln, _unidadesEntregadas As Integer
    Private _costoPorUnidad As Decimal
    Private _kmRecorridos As Decimal
    Private _costoPorKm As Decimal
    Private _fecha As String
    ''' <summary>
    ''' Sets every String field to empty and several amounts to 0. The fields it does not list (the
    ''' total, the Eagle and Lincoln units, the cost per km) are numeric and start at 0 anyway, so
    ''' every number reads 0 and no text reads Nothing until assigned.
    ''' </summary>
    Public Sub New()
        _idSalida = String.Empty
        _idZona = String.Empty
        _zona = String.Empty
        _sucursal = String.Empty
        _totalOtrosGastos = 0
        _totalGasolina = 0
        _totalSalarios = 0
        _totalGasolina = 0
        _unidadesEntregadas = 0
        _costoPorUnidad = 0
        _kmRecorridos = 0
        _fecha = String.Empty
    End Sub
    Public Property IdZona() As String
        Get
            Return _idZona
        End Get
        Set(value As String)
            _idZona = value
        End Set
    End Property
    Public Property Zona() As String
        Get
            Return _zona
        End Get
        Set(value As String)
            _zona = value
        End Set
    End Property
    Public Property Sucursal() As String
        Get
            Return _sucursal
        End Get
        Set(value As String)
            _sucursal = value
        End Set
    End Property
    Public Property TotalOtrosGastos() As Decimal
        Get
            Return _totalOtrosGastos
        End Get
        Set(value As Decimal)
            _totalOtrosGastos = value
        End Set
    End Property
    Public Property TotalGasolina() As Decimal
        Get
            Return _totalGasolina
        End Get
        Set(value As Decimal)
            _totalGasolina = value
        End Set
    End Property
    Public Property TotalSalarios() As Decimal
        Get
            Return _totalSalarios
        End Get
        Set(value As Decimal)
            _totalSalarios = value
        End Set
    End Property
    Public Property TotalGasto() As Decimal
        Get
            Return _totalGasto
        End Get
        Set(value As Decimal)
            _totalGasto = value
        End Set
    End Property
    Public Property UnidadesEntregadas() As Integer
        Get
            Return _unidadesEntregadas
        End Get
        Set(value As Integer)
            _unidadesEntregadas = value
        End Set
    End Property
    ''' <summary>
    ''' A row whose delivered units were 0 keeps 0 here, so a 0 can mean either no cost or no units.
    ''' </summary>
    Public Property CostoPorUnidad() As Decimal
        Get
            Return _costoPorUnidad
        End Get
        Set(value As Decimal)
            _costoPorUnidad = value
        End Set
    End Property
    Public Property IdSalida() As String
        Get
            Return _idSalida
        End Get
        Set(value As String)
            _idSalida = value
        End Set
    End Property
    Public Property KmRecorridos() As Decimal
        Get
            Return _kmRecorridos
        End Get
        Set(value As Decimal)
            _kmRecorridos = value
        End Set
    End Property
    ''' <summary>
    ''' Fecha holds text, so sorting or comparing it orders by characters, not by date.
    ''' </summary>
    Public Property Fecha() As String
        Get
            Return _fecha
        End Get
        Set(value As String)
            _fecha = value
        End Set
    End Property

    Public Property UnidadesEagle() As Integer
        Get
            Return _unidadesEagle
        End Get
        Set(value As Integer)
            _unidadesEagle = value
        End Set
    End Property
    Public Property UnidadesLincoln() As Integer
        Get
            Return _unidadesLincoln
        End Get
        Set(value As Integer)
            _unidadesLincoln = value
        End Set
    End Property
    Public Property CostoPorKm() As Decimal
        Get
            Return _costoPorKm
        End Get
        Set(value As Decimal)
            _costoPorKm = value
        End Set
    End Property

End Class
End Namespace

Namespace RegistroReparto.Configuracion
''' <summary>
''' Address record that only stores values. IdDomicilio starts at -1, the Integer and Boolean fields
''' at 0 and False, every String field at Nothing rather than empty, and Fum at DateTime.MinValue,
''' so text fields read Nothing until set.
''' </summary>
Public Class Domicilio
    Private _idDomicilio As Long = -1
    ''' <summary>
    ''' Codes such as CodigoPostal and IdColonia are strings, so leading zeros stay as written.
    ''' </summary>
    Private _versionSat, _pais, _estado, _municipio,
            _codigoPostal, _idColonia, _calle, _numero, _numeroInterior, _rfc As String
    ''' <summary>
    ''' The Sin... flags are stored apart from Numero and NumeroInterior; nothing here clears a
    ''' number when its flag is set, or the reverse.
    ''' </summary>
    Private _esDomicilioConocido, _sinNumero, _sinNumeroInterior, _esCliente, _esPersonalizado As Boolean
    Private _nombre, _descripcion, _entreCalle, _entreCalleY, _idEmpresa, _sucursal, _usuario As String
    Private _clavePk, _idCliente As Integer
    Private _Externo As Boolean
    ''' <summary>
    ''' Coordinates are kept as text, so no number format or range is checked.
    ''' </summary>
    Private _latitud, _longitud As String
    Private _fum As DateTime

    Public Property IdDomicilio() As Long
        Get
            Return _idDomicilio
        End Get
        Set(ByVal value As Long)
            _idDomicilio = value
        End Set
    End Property

    Public Property VersionSat() As String
        Get
            Return _versionSat
        End Get
        Set(ByVal value As String)
            _versionSat = value
        End Set
    End Property

    Public Property Pais() As String
        Get
            Return _pais
        End Get
        Set(ByVal value As String)
            _pais = value
        End Set
    End Property

    Public Property Estado() As String
        Get
            Return _estado
        End Get
        Set(ByVal value As String)
            _estado = value
        End Set
    End Property

    Public Property Municipio() As String
        Get
            Return _municipio
        End Get
        Set(ByVal value As String)
            _municipio = value
        End Set
    End Property

    Public Property CodigoPostal() As String
        Get
            Return _codigoPostal
        End Get
        Set(ByVal value As String)
            _codigoPostal = value
        End Set
    End Property

    Public Property EsDomicilioConocido() As Boolean
        Get
            Return _esDomicilioConocido
        End Get
        Set(ByVal value As Boolean)
            _esDomicilioConocido = value
        End Set
    End Property

    Public Property IdColonia() As String
        Get
            Return _idColonia
        End Get
        Set(ByVal value As String)
            _idColonia = value
        End Set
    End Property

    Public Property Calle() As String
        Get
            Return _calle
        End Get
        Set(ByVal value As String)
            _calle = value
        End Set
    End Property

    Public Property Numero() As String
        Get
            Return _numero
        End Get
        Set(ByVal value As String)
            _numero = value
        End Set
    End Property

    Public Property SinNumero() As Boolean
        Get
            Return _sinNumero
        End Get
        Set(ByVal value As Boolean)
            _sinNumero = value
        End Set
    End Property

    Public Property NumeroInterior() As String
        Get
            Return _numeroInterior
        End Get
        Set(ByVal value As String)
            _numeroInterior = value
        End Set
    End Property

    Public Property SinNumeroInterior() As Boolean
        Get
            Return _sinNumeroInterior
        End Get
        Set(ByVal value As Boolean)
            _sinNumeroInterior = value
        End Set
    End Property

    Public Property EsCliente() As Boolean
        Get
            Return _esCliente
        End Get
        Set(ByVal value As Boolean)
            _esCliente = value
        End Set
    End Property

    Public Property EsPersonalizado() As Boolean
        Get
            Return _esPersonalizado
        End Get
        Set(ByVal value As Boolean)
            _esPersonalizado = value
        End Set
    End Property

    Public Property Rfc() As String
        Get
            Return _rfc
        End Get
        Set(ByVal value As String)
            _rfc = value
        End Set
    End Property

    Public Property Nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            _nombre = value
        End Set
    End Property

    Public Property Descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            _descripcion = value
        End Set
    End Property

    Public Property EntreCalle() As String
        Get
            Return _entreCalle
        End Get
        Set(ByVal value As String)
            _entreCalle = value
        End Set
    End Property

    Public Property EntreCalleY() As String
        Get
            Return _entreCalleY
        End Get
        Set(ByVal value As String)
            _entreCalleY = value
        End Set
    End Property

    Public Property IdEmpresa() As String
        Get
            Return _idEmpresa
        End Get
        Set(ByVal value As String)
            _idEmpresa = value
        End Set
    End Property

    Public Property Sucursal() As String
        Get
            Return _sucursal
        End Get
        Set(ByVal value As String)
            _sucursal = value
        End Set
    End Property

    Public Property Usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            _usuario = value
        End Set
    End Property

    Public Property ClavePk() As Integer
        Get
            Return _clavePk
        End Get
        Set(ByVal value As Integer)
            _clavePk = value
        End Set
    End Property

    Public Property Externo() As Boolean
        Get
            Return _Externo
        End Get
        Set(ByVal value As Boolean)
            _Externo = value
        End Set
    End Property

    Public Property IdCliente() As Integer
        Get
            Return _idCliente
        End Get
        Set(ByVal value As Integer)
            _idCliente = value
        End Set
    End Property

    Public Property Latitud() As String
        Get
            Return _latitud
        End Get
        Set(ByVal value As String)
            _latitud = value
        End Set
    End Property

    Public Property Longitud() As String
        Get
            Return _longitud
        End Get
        Set(ByVal value As String)
            _longitud = value
        End Set
    End Property

    Public Property Fum() As DateTime
        Get
            Return _fum
        End Get
        Set(ByVal value As DateTime)
            _fum = value
        End Set
    End Property
End Class

''' <summary>
''' Measure catalog entry identified by Renglon, which is -1 after the parameterless constructor.
''' Fum takes DateTime.Now when the instance is created unless a constructor or setter replaces it.
''' Activo and Modificable start True, Eliminado and IncluirSiempre False.
''' </summary>
Public Class Medida
    Private _renglon As Integer = -1
    Private _nombre As String = String.Empty
    Private _descripcion As String = String.Empty
    Private _activo As Boolean = True
    Private _eliminado As Boolean = False
    Private _usuario As String = String.Empty
    Private _Fum As Date = DateTime.Now
    Private _incluirSiempre As Boolean = False
    Private _modificable As Boolean = True
    Private _valorMaximo As Decimal = CDec(0)
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Sets ValorMaximo to 0 explicitly, so this form always starts with no maximum value
    ''' regardless of later defaults.
    ''' </summary>
    Public Sub New(ByVal renglon As Integer, ByVal nombre As String, ByVal descripcion As String, ByVal activo As Boolean, ByVal eliminado As Boolean, ByVal usuario As String, ByVal fum As Date, ByVal incluirSiempre As Boolean, ByVal modificable As Boolean)
        _renglon = renglon
        _nombre = nombre
        _descripcion = descripcion
        _activo = activo
        _eliminado = eliminado
        _usuario = usuario
        _Fum = fum
        _incluirSiempre = incluirSiempre
        _modificable = modificable
        _valorMaximo = 0
    End Sub
    ''' <summary>
    ''' Unlike the nine-argument form, this one leaves Modificable at its initializer True and
    ''' ValorMaximo at its initializer 0.
    ''' </summary>
    Public Sub New(ByVal renglon As Integer, ByVal nombre As String, ByVal descripcion As String, ByVal activo As Boolean, ByVal eliminado As Boolean, ByVal usuario As String, ByVal fum As Date, ByVal incluirSiempre As Boolean)
        _renglon = renglon
        _nombre = nombre
        _descripcion = descripcion
        _activo = activo
        _eliminado = eliminado
        _usuario = usuario
        _Fum = fum
        _incluirSiempre = incluirSiempre
    End Sub

    Public Property Renglon() As Integer
        Get
            Return _renglon
        End Get
        Set(ByVal value As Integer)
            _renglon = value
        End Set
    End Property
    Public Property Nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            _nombre = value
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            _descripcion = value
        End Set
    End Property
    Public Property Activo() As Boolean
        Get
            Return _activo
        End Get
        Set(ByVal value As Boolean)
            _activo = value
        End Set
    End Property
    Public Property Eliminado() As Boolean
        Get
            Return _eliminado
        End Get
        Set(ByVal value As Boolean)
            _eliminado = value
        End Set
    End Property
    Public Property Usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            _usuario = value
        End Set
    End Property
    Public Property Fum() As Date
        Get
            Return _Fum
        End Get
        Set(ByVal value As Date)
            _Fum = value
        End Set
    End Property
    Public Property IncluirSiempre() As Boolean
        Get
            Return _incluirSiempre
        End Get
        Set(ByVal value As Boolean)
            _incluirSiempre = value
        End Set
    End Property
    Public Property Modificable() As Boolean
        Get
            Return _modificable
        End Get
        Set(ByVal value As Boolean)
            _modificable = value
        End Set
    End Property
    Public Property ValorMaximo() As Decimal
        Get
            Return _valorMaximo
        End Get
        Set(value As Decimal)
            _valorMaximo = value
        End Set
    End Property
    ''' <summary>
    ''' No initializer and no constructor sets this field, so PuedeConversion is False until
    ''' assigned.
    ''' </summary>
    Private _puedeConversion As Boolean
    Public Property PuedeConversion() As Boolean
        Get
            Return _puedeConversion
        End Get
        Set(value As Boolean)
            _puedeConversion = value
        End Set
    End Property

    ''' <summary>
    ''' Equality depends only on Renglon: two entries with the same Renglon but different names
    ''' compare equal, and List(Of Medida).Contains or IndexOf match on it. CType throws
    ''' InvalidCastException for an argument of another type, and a Nothing argument leads to a
    ''' NullReferenceException on otraMedida.Renglon.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim otraMedida As Medida = CType(obj, Medida)
        Return otraMedida.Renglon.Equals(_renglon)
    End Function
End Class

Public Class MotivoEntregaUrgente
    Private _id As Integer
    Private _descripcion As String
    Private _fum As DateTime
    Private _usuario As String
    Private _activo As Boolean

    ''' <summary>
    ''' Defaults: id -1, empty description and user, the current time, and active.
    ''' </summary>
    Public Sub New()
        _id = -1
        _descripcion = String.Empty
        _fum = DateTime.Now
        _usuario = String.Empty
        _activo = True
    End Sub

    ''' <summary>
    ''' Sets only id and description, so here Fum is DateTime.MinValue, Usuario is Nothing and
    ''' Activo is False, unlike the parameterless form.
    ''' </summary>
    Public Sub New(id As Integer, descripcion As String)
        Me._id = id
        Me._descripcion = descripcion
    End Sub
    Public Property Id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            _descripcion = value
        End Set
    End Property
    Public Property Fum() As DateTime
        Get
            Return _fum
        End Get
        Set(ByVal value As DateTime)
            _fum = value
        End Set
    End Property
    Public Property Usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            _usuario = value
        End Set
    End Property
    Public Property Activo() As Boolean
        Get
            Return _activo
        End Get
        Set(ByVal value As Boolean)
            _activo = value
        End Set
    End Property
End Class
''' <summary>
''' Hour count per company and branch. Its only constructor takes every value, so an instance can't
''' be created empty. CantidadHoras accepts any Integer, including 0 or negatives.
''' </summary>
Public Class PeriodoEntrega
    Private _idEmpresa As String
    Private _idSucursal As String
    Private _cantidadHoras As Integer
    Private _usuario As String
    Private _fum As DateTime

    Public Sub New(idEmpresa As String, idSucursal As String, cantidadHoras As Integer, usuario As String, fum As DateTime)
        Me._idEmpresa = idEmpresa
        Me._idSucursal = idSucursal
        Me._cantidadHoras = cantidadHoras
        Me._usuario = usuario
        Me._fum = fum
    End Sub

    Public Property IdEmpresa() As String
        Get
            Return _idEmpresa
        End Get
        Set(ByVal value As String)
            _idEmpresa = value
        End Set
    End Property
    Public Property IdSucursal() As String
        Get
            Return _idSucursal
        End Get
        Set(ByVal value As String)
            _idSucursal = value
        End Set
    End Property
    Public Property CantidadHoras() As Integer
        Get
            Return _cantidadHoras
        End Get
        Set(ByVal value As Integer)
            _cantidadHoras = value
        End Set
    End Property
    Public Property Usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            _usuario = value
        End Set
    End Property
    Public Property Fum() As DateTime
        Get
            Return _fum
        End Get
        Set(ByVal value As DateTime)
            _fum = value
        End Set
    End Property
End Class


''' <summary>
''' Same catalog shape as Medida without the limit, conversion and inclusion flags. Renglon starts
''' at -1 and Fum at the creation time.
''' </summary>
Public Class Skill
    Private _renglon As Integer = -1
    Private _nombre As String = String.Empty
    Private _descripcion As String = String.Empty
    Private _usuario As String = String.Empty
    Private _Fum As Date = DateTime.Now
    Private _activo As Boolean = True
    Private _eliminado As Boolean = False
    Public Sub New()

    End Sub
    Public Sub New(ByVal renglon As Integer, ByVal nombre As String, ByVal descripcion As String, ByVal usuario As String, ByVal fum As Date, ByVal activo As Boolean, ByVal eliminado As Boolean)
        _renglon = renglon
        _nombre = nombre
        _descripcion = descripcion
        _usuario = usuario
        _Fum = fum
        _activo = activo
        _eliminado = eliminado
    End Sub

    Public Property Renglon() As Integer
        Get
            Return _renglon
        End Get
        Set(ByVal value As Integer)
            _renglon = value
        End Set
    End Property
    Public Property Nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            _nombre = value
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            _descripcion = value
        End Set
    End Property
    Public Property Usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            _usuario = value
        End Set
    End Property
    Public Property Fum() As Date
        Get
            Return _Fum
        End Get
        Set(ByVal value As Date)
            _Fum = value
        End Set
    End Property
    Public Property Activo() As Boolean
        Get
            Return _activo
        End Get
        Set(ByVal value As Boolean)
            _activo = value
        End Set
    End Property
    Public Property Eliminado() As Boolean
        Get
            Return _eliminado
        End Get
        Set(ByVal value As Boolean)
            _eliminado = value
        End Set
    End Property

    ''' <summary>
    ''' As with Medida, only Renglon decides equality. An argument of another type throws
    ''' InvalidCastException, and Nothing throws NullReferenceException.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim otroSkill As Skill = CType(obj, Skill)
        Return otroSkill.Renglon.Equals(_renglon)
    End Function
End Class
End Namespace
