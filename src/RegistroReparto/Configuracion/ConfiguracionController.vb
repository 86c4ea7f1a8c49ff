Namespace RegistroReparto.Configuracion
''' <summary>
''' The delivery configuration: measures and skills, delivery periods per branch, urgent-delivery
''' reasons and rental vehicles (the regrep procedures of the same names). The operations answer
''' True or False with the procedure's message in mensaje.
''' </summary>
Public Class ConfiguracionController
    ''' <summary>
    ''' Every method reuses this one wrapper: each starts its procedure with CreaSp and fills
    ''' Cm.Parameters. Two calls on the same instance therefore share one command and must not run
    ''' at the same time.
    ''' </summary>
    Private ReadOnly _conexion As New CreacionCartaPorte.ConexionesCartaPorte

    ''' <summary>
    ''' These are the tipo values by which the regrep procedures tell measures from skills.
    ''' </summary>
    Private Const MEDIDA As String = "MEDIDA"
    Private Const SKILL As String = "SKILL"

#Region "Medidas y skills"

    ''' <summary>
    ''' The measures (tipo "MEDIDA") or skills ("SKILL") whose name holds nombre, the inactive ones
    ''' too when mostrarInactivos. Columns: renglon, nombre, activo, incluirSiempre,
    ''' puedeConversion, descripcion, usuario, Fum.
    ''' </summary>
    Public Function AbcSkillsMedidas(tipo As String, nombre As String, mostrarInactivos As Boolean) As DataTable
        ' The list passes renglon "0", where MedidaCarga and SkillCarga pass the row number they
        ' load.
        Return SkillsMedidas(tipo, nombre, mostrarInactivos, "0")
    End Function

    Private Function SkillsMedidas(tipo As String, nombre As String, mostrarInactivos As Boolean, renglon As String) As DataTable
        _conexion.CreaSp("regrep.AbcSkillsMedidas")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParCadTipo", tipo)
            .AddWithValue("@ParCadNombre", nombre)
            .AddWithValue("@ParBitInactivos", mostrarInactivos)
            .AddWithValue("@ParIntRenglon", renglon)
        End With
        Return _conexion.ObtenDataSet().Tables(0)
    End Function

    Public Function MedidaCarga(renglon As String) As Medida
        ' An empty name and inactive rows included let a deactivated measure still load. When the
        ' row is not found, Rows(0) throws.
        Dim r As DataRow = SkillsMedidas(MEDIDA, String.Empty, True, renglon).Rows(0)
        ' Each Object value is converted to the property's type as it is assigned. A DBNull in any
        ' of these columns raises an invalid cast.
        Return New Medida With {.Renglon = r("renglon"), .Nombre = r("nombre"), .Descripcion = r("descripcion"),
                                .IncluirSiempre = r("incluirSiempre"), .PuedeConversion = r("puedeConversion")}
    End Function

    Public Function SkillCarga(renglon As String) As Skill
        Dim r As DataRow = SkillsMedidas(SKILL, String.Empty, True, renglon).Rows(0)
        ' Skills carry Activo but no always-include or conversion flags.
        Return New Skill With {.Renglon = r("renglon"), .Nombre = r("nombre"), .Descripcion = r("descripcion"), .Activo = r("activo")}
    End Function

    ''' <summary>Adds (Renglon -1) or changes a measure.</summary>
    Public Function MedidaGuarda(m As Medida, ByRef mensaje As String) As Boolean
        ' The result and mensaje come from EjecutaOperacion, as in every write of this class.
        Return SkillMedidaGuarda(MEDIDA, m.Renglon, m.Nombre, m.Descripcion, m.IncluirSiempre, m.PuedeConversion, mensaje)
    End Function

    ''' <summary>Adds (Renglon -1) or changes a skill.</summary>
    Public Function SkillGuarda(s As Skill, ByRef mensaje As String) As Boolean
        ' Skills have no always-include or conversion flags, so False is sent for both.
        Return SkillMedidaGuarda(SKILL, s.Renglon, s.Nombre, s.Descripcion, False, False, mensaje)
    End Function

    Private Function SkillMedidaGuarda(tipo As String, renglon As Integer, nombre As String, descripcion As String, incluirSiempre As Boolean, puedeConversion As Boolean, ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.SkillMedidaGuarda")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParCadTipo", tipo)
            .AddWithValue("@ParIntRenglon", renglon)
            .AddWithValue("@ParCadNombre", nombre)
            .AddWithValue("@ParCadDescripcion", descripcion)
            .AddWithValue("@ParBitIncluirSiempre", incluirSiempre)
            .AddWithValue("@ParBitPuedeConversion", puedeConversion)
            ' The writer is always the session user, while the status changes below take the user
            ' from the caller.
            .AddWithValue("@ParCadUsuario", NetVariables.Glb_Usuario)
        End With
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

    Public Function MedidaActivaDesactiva(renglon As String, usuario As String, activo As Boolean, ByRef mensaje As String) As Boolean
        ' activo True sends opcion 1 and False sends 2. For example, unticking a measure calls
        ' this with opcion 2.
        Return SkillMedidaEstatus(MEDIDA, renglon, usuario, If(activo, 1, 2), mensaje)
    End Function

    Public Function SkillActivaDesactiva(renglon As String, usuario As String, activo As Boolean, ByRef mensaje As String) As Boolean
        Return SkillMedidaEstatus(SKILL, renglon, usuario, If(activo, 1, 2), mensaje)
    End Function

    Public Function MedidaElimina(renglon As String, usuario As String, ByRef mensaje As String) As Boolean
        ' Deleting uses the same procedure as activating, with opcion 3.
        Return SkillMedidaEstatus(MEDIDA, renglon, usuario, 3, mensaje)
    End Function

    Public Function SkillElimina(renglon As String, usuario As String, ByRef mensaje As String) As Boolean
        Return SkillMedidaEstatus(SKILL, renglon, usuario, 3, mensaje)
    End Function

    ''' <summary>opcion 1 activates, 2 deactivates, 3 deletes.</summary>
    Private Function SkillMedidaEstatus(tipo As String, renglon As String, usuario As String, opcion As Integer, ByRef mensaje As String) As Boolean
        ' One procedure serves measures and skills: tipo picks the catalogue and opcion the
        ' change.
        _conexion.CreaSp("regrep.SkillMedidaEstatus")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParCadTipo", tipo)
            .AddWithValue("@ParIntRenglon", renglon)
            .AddWithValue("@ParCadUsuario", usuario)
            .AddWithValue("@ParIntOpcion", opcion)
        End With
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

#End Region

#Region "Periodos de entrega"

    ''' <summary>Every branch of the company with its delivery period (0 hours when it has none).</summary>
    Public Function PeriodosEntrega(empresa As String, usuario As String) As List(Of PeriodoEntrega)
        _conexion.CreaSp("regrep.PeriodosEntrega")
        _conexion.Cm.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        _conexion.Cm.Parameters.AddWithValue("@ParCadUsuario", usuario)
        Dim lista As New List(Of PeriodoEntrega)
        ' A branch without a saved period comes back with a null fum, which becomes Nothing here.
        For Each r As DataRow In _conexion.ObtenDataSet().Tables(0).Rows
            lista.Add(New PeriodoEntrega(r("id_empresa"), r("id_sucursal"), r("cantidadhoras"), r("usuario"), If(IsDBNull(r("fum")), Nothing, r("fum"))))
        Next
        Return lista
    End Function

    Public Function PeriodosEntregaGuarda(periodos As List(Of PeriodoEntrega), ByRef mensaje As String) As Boolean
        ' The table's columns, in this order and with these types, are what the procedure receives
        ' as @ParTabPeriodos. Every period of the list is sent in one call, and an empty list
        ' sends an empty table.
        Dim tabla As New DataTable
        tabla.Columns.Add("id_empresa", GetType(String))
        tabla.Columns.Add("id_sucursal", GetType(String))
        tabla.Columns.Add("cantidadhoras", GetType(Integer))
        tabla.Columns.Add("usuario", GetType(String))
        For Each p As PeriodoEntrega In periodos
            tabla.Rows.Add(p.IdEmpresa, p.IdSucursal, p.CantidadHoras, p.Usuario)
        Next
        _conexion.CreaSp("regrep.PeriodosEntregaGuarda")
        ' A DataTable value makes AddWithValue send a table-valued parameter.
        _conexion.Cm.Parameters.AddWithValue("@ParTabPeriodos", tabla)
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

#End Region

#Region "Motivos de entrega urgente"

    Public Function MotivosEntrega(soloActivos As Boolean) As List(Of MotivoEntregaUrgente)
        _conexion.CreaSp("regrep.MotivosEntrega")
        _conexion.Cm.Parameters.AddWithValue("@ParBitSoloActivos", soloActivos)
        Dim lista As New List(Of MotivoEntregaUrgente)
        For Each r As DataRow In _conexion.ObtenDataSet().Tables(0).Rows
            ' fum is converted without a null check, unlike in PeriodosEntrega, so a reason whose
            ' fum is null raises an invalid cast.
            lista.Add(New MotivoEntregaUrgente With {.Id = r("id"), .Descripcion = r("descripcion"), .Activo = r("activo"), .Usuario = r("usuario"), .Fum = r("fum")})
        Next
        Return lista
    End Function

    ''' <summary>Adds (Id -1) or changes a reason, its text and whether it is active.</summary>
    Public Function MotivoEntregaGuarda(motivo As MotivoEntregaUrgente, ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.MotivoEntregaGuarda")
        With _conexion.Cm.Parameters
            ' An Id of -1 asks for a new reason.
            .AddWithValue("@ParIntId", motivo.Id)
            .AddWithValue("@ParCadDescripcion", motivo.Descripcion)
            .AddWithValue("@ParBitActivo", motivo.Activo)
            .AddWithValue("@ParCadUsuario", NetVariables.Glb_Usuario)
        End With
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

#End Region

#Region "Vehículos de renta"

    ''' <summary>
    ''' The lists of the vehicle screens: Tables(0) the company's branches, Tables(1) the active
    ''' skills, Tables(2) the active measures after the no-selection row "-01".
    ''' </summary>
    Public Function VehiculoRentaFiltros(usuario As String, empresa As String) As DataSet
        _conexion.CreaSp("regrep.VehiculoRentaFiltros")
        _conexion.Cm.Parameters.AddWithValue("@ParCadUsuario", usuario)
        _conexion.Cm.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        ' The three tables are returned as they are. The screens read them by position.
        Return _conexion.ObtenDataSet()
    End Function

    ''' <summary>
    ''' A vehicle with every active skill and measure (not yet set: inactive, value 0) and its
    ''' rentals, the latest first.
    ''' </summary>
    Public Function VehiculoRentaCarga(id As Integer) As VehiculoRenta
        _conexion.CreaSp("regrep.VehiculoRentaCarga")
        _conexion.Cm.Parameters.AddWithValue("@ParIntId", id)
        Dim ds As DataSet = _conexion.ObtenDataSet()
        ' Tables(0) must hold the vehicle's row; an unknown id throws here. Tables(1) to (3) are
        ' its skills, measures and rentals.
        Dim r As DataRow = ds.Tables(0).Rows(0)
        Dim v As New VehiculoRenta With {.Id = r("id"), .Sucursal = r("sucursal"), .Placas = r("placas"), .IdProveedor = r("id_proveedor"),
                                         .IdEmpleado = r("id_empleado"), .Activo = r("activo"), .Skills = ListaSkills(ds.Tables(1))}
        For Each m As DataRow In ds.Tables(2).Rows
            ' Only the measure's row, name and maximum value are filled here; the other Medida
            ' fields keep their defaults.
            v.Medidas.Add(New Medida With {.Renglon = m("renglon"), .Nombre = m("nombre"), .ValorMaximo = m("valormaximo")})
        Next
        For Each p As DataRow In ds.Tables(3).Rows
            ' A null end date becomes an empty Date?, which marks a rental that is still open.
            v.Rentas.Add(New VehiculoRentaPeriodo With {.IdRenta = p("idrenta"), .IdVehiculo = v.Id, .FechaInicioRenta = p("fechainicio"),
                                                        .FechaFinRenta = If(IsDBNull(p("fechafin")), CType(Nothing, Date?), CDate(p("fechafin"))),
                                                        .OrdenCompra = p("ordencompra")})
        Next
        Return v
    End Function

    ''' <summary>
    ''' Adds (Id 0) or changes a vehicle with its skills and measure values; id gets its Id.
    ''' </summary>
    Public Function VehiculoRentaInsertaActualiza(vehiculo As VehiculoRenta, ByRef id As Integer, ByRef mensaje As String) As Boolean
        ' Each measure sends only its row and maximum value, and the procedure matches them by
        ' renglon.
        Dim medidas As New DataTable
        medidas.Columns.Add("renglon", GetType(Integer))
        medidas.Columns.Add("valormaximo", GetType(Decimal))
        For Each m As Medida In vehiculo.Medidas
            medidas.Rows.Add(m.Renglon, m.ValorMaximo)
        Next
        _conexion.CreaSp("regrep.VehiculoRentaInsertaActualiza")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParIntId", vehiculo.Id)
            .AddWithValue("@ParCadSucursal", vehiculo.Sucursal)
            .AddWithValue("@ParCadPlacas", vehiculo.Placas)
            .AddWithValue("@ParIntProveedor", vehiculo.IdProveedor)
            .AddWithValue("@ParCadEmpleado", vehiculo.IdEmpleado)
            .AddWithValue("@ParCadUsuario", NetVariables.Glb_Usuario)
            .AddWithValue("@ParTabSkills", TablaSkills(vehiculo.Skills))
            .AddWithValue("@ParTabMedidas", medidas)
            ' The output parameter receives the vehicle's Id, whether it is new or was changed.
            .Add("@ParIntIdGenerado", SqlDbType.Int).Direction = ParameterDirection.Output
        End With
        Dim ok As Boolean = EjecutaOperacion(_conexion, mensaje)
        ' When the operation fails, id is left as the caller passed it.
        If ok Then id = CInt(_conexion.Cm.Parameters("@ParIntIdGenerado").Value)
        Return ok
    End Function

    ''' <summary>
    ''' opcion 1 starts a rental of periodo.IdVehiculo on FechaInicioRenta (the vehicle becomes
    ''' active); 2 closes the rental periodo.IdRenta with its end date and purchase order (the
    ''' vehicle becomes inactive); 3 changes a rental's dates and purchase order.
    ''' </summary>
    Public Function VehiculoRentaPeriodoGuarda(opcion As Integer, periodo As VehiculoRentaPeriodo, ByRef mensaje As String) As Boolean
        _conexion.CreaSp("regrep.VehiculoRentaPeriodoGuarda")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParIntOpcion", opcion)
            .AddWithValue("@ParIntIdVehiculo", periodo.IdVehiculo)
            .AddWithValue("@ParIntIdRenta", periodo.IdRenta)
            ' .Date drops the time part, so a rental starting at 15:30 is saved as starting that
            ' day.
            .AddWithValue("@ParDatFechaInicio", periodo.FechaInicioRenta.Date)
            ' CObj gives both branches the type Object, so DBNull.Value can be sent when there is
            ' no end date, as when a rental starts with opcion 1.
            .AddWithValue("@ParDatFechaFin", If(periodo.FechaFinRenta.HasValue, CObj(periodo.FechaFinRenta.Value.Date), DBNull.Value))
            .AddWithValue("@ParCadOrdenCompra", periodo.OrdenCompra)
            .AddWithValue("@ParCadUsuario", NetVariables.Glb_Usuario)
        End With
        Return EjecutaOperacion(_conexion, mensaje)
    End Function

#End Region

End Class
End Namespace
