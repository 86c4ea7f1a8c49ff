' Edits one rented vehicle. It either loads the vehicle by id or starts a blank one, shows its
' skills and rental periods in read-only grids, and lets the user change skill flags and
' per-measure maximum values on the in-memory `_vehiculo`. `Guardar` sends that object through the
' configuration controller. `OnLoad` binds the branch and measure combos before `CargaVehiculo`
' fills the fields, so the `SelectedValue` assignments find their data. Activation, deactivation
' and rental detail open a modal capture form whose `OperacionExitosa` event reloads the vehicle.
' Provider and employee lookups reuse one search dialog wired through events, and typing an id
' fetches its description from the catalog.
Imports calvaTix.RegistroReparto
Imports System.ComponentModel
Imports System.Windows

Public Class frmVehiculosRentaDetalle
    ''' <summary>
    ''' A value of zero or less means a vehicle not yet saved; `CargaVehiculo` and `ActivarVehiculo`
    ''' branch on it, and a successful `Guardar` replaces it with the id returned by the save.
    ''' </summary>
    Private _id As Integer = -1
    ''' <summary>
    ''' Stays Nothing for a new vehicle until `Guardar` creates it; every load replaces it, so
    ''' unsaved skill or measure edits are lost on reload.
    ''' </summary>
    Private _vehiculo As Configuracion.VehiculoRenta
    Private _configuracion As Configuracion.ConfiguracionController
    Private _utils As Utils
    Private _catalogo As CatalogoController

    Public Sub New()
        Me.InitializeComponent()
        _configuracion = New Configuracion.ConfiguracionController()
        _utils = New Utils()
        _vehiculo = Nothing
        _catalogo = New CatalogoController()
    End Sub
    Public Sub New(idVeh As Integer)
        ' Chains to the default constructor so the controllers exist before the id is stored.
        Me.New()
        _id = idVeh
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' The combos must be bound here before `CargaVehiculo` assigns their `SelectedValue`.
        PreparaForma()
        CargaVehiculo()
    End Sub

    Private Sub PreparaForma()
        Dim filtros As DataSet = Nothing
        Try
            ' If this call throws, a warning is shown and the combos stay unbound, but `OnLoad`
            ' still goes on to `CargaVehiculo`.
            filtros = _configuracion.VehiculoRentaFiltros(NetVariables.Glb_Usuario, NetVariables.Glb_Id_Empresa)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Prepara forma)")
            Return
        End Try

        ' Only tables 0 (branches) and 2 (measures) of the returned set are used here.
        Dim sucursales As DataTable = filtros.Tables(0)
        Dim medidas As DataTable = filtros.Tables(2)

        _utils.BindCombobox(cbSucursal, sucursales)
        _utils.BindCombobox(cbMedida, medidas)

        ' The checkbox only displays the state; activation changes go through the capture form.
        cbxVehiculoActivo.Enabled = False
    End Sub



    Private Sub CargaVehiculo()
        ' New-vehicle mode: with no stored record, the skill, history and measure controls are
        ' disabled.
        If _id <= 0 Then

            lblVehiculo.Text = "Nuevo vehículo"

            btnActivar.Enabled = False
            btnDesactivar.Enabled = False
            btnDetalleHistorial.Enabled = False


            ' "-01" is the placeholder that `CargaMedida` and `GuardaMedida` treat as "no measure
            ' selected"; changing the selection raises `SelectedIndexChanged`, which clears and
            ' disables `txtValor`.
            cbMedida.SelectedValue = "-01"
            cbMedida.Enabled = False

            dgvSkills.Enabled = False
            dgvHistorial.Enabled = False
        Else
            'Carga el registro 
            _vehiculo = _configuracion.VehiculoRentaCarga(_id)

            lblVehiculo.Text = $"Vehículo {_vehiculo.Id} - Placas {_vehiculo.Placas}"
            cbSucursal.SelectedValue = _vehiculo.Sucursal
            ' Setting this text raises `TextChanged` and `ProveedorCarga`, which fills the
            ' provider description that `Guardar` requires.
            txtIdProveedor.Text = _vehiculo.IdProveedor
            txtPlacas.Text = _vehiculo.Placas
            cbxVehiculoActivo.Checked = _vehiculo.Activo
            cbxVehiculoActivo.Enabled = False

            dgvSkills.Enabled = True
            dgvHistorial.Enabled = True

            BindGridSkills()
            BindGridRentas()

            'Carga el empleado 
            txtIdEmpleado.Text = _vehiculo.IdEmpleado.ToString()

            ' Reset on every load so `txtValor` never shows a measure value from the previous
            ' record.
            cbMedida.SelectedValue = "-01"
            cbMedida.Enabled = True

            btnActivar.Enabled = True
            btnDesactivar.Enabled = True
            btnDetalleHistorial.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears `DataSource` before mapping `DataPropertyName`s, then rebinds over the vehicle's own
    ''' `Skills` list. It is called again after each toggle so the grid reflects the changed
    ''' `Activo` values. The three column names must match the designer columns.
    ''' </summary>
    Private Sub BindGridSkills()
        _utils.ConfiguraGrid(dgvSkills)
        _utils.ReadOnlyGrid(dgvSkills, True)
        dgvSkills.DataSource = Nothing
        dgvSkills.Columns("DgvSkillId").DataPropertyName = "Renglon"
        dgvSkills.Columns("DgvSkillDescripcion").DataPropertyName = "Nombre"
        dgvSkills.Columns("DgvSkillActivo").DataPropertyName = "Activo"
        Dim bl = New BindingList(Of Configuracion.Skill)(_vehiculo.Skills)
        Dim b = New BindingSource(bl, Nothing)
        dgvSkills.DataSource = b
    End Sub

    ''' <summary>
    ''' Same rebinding pattern as `BindGridSkills`, over the vehicle's rental periods.
    ''' </summary>
    Private Sub BindGridRentas()
        _utils.ConfiguraGrid(dgvHistorial)
        _utils.ReadOnlyGrid(dgvHistorial, True)
        dgvHistorial.DataSource = Nothing
        dgvHistorial.Columns("DgvHistId").DataPropertyName = "IdRenta"
        dgvHistorial.Columns("DgvHistFechaInicio").DataPropertyName = "FechaInicioRenta"
        dgvHistorial.Columns("DgvHistFechaFin").DataPropertyName = "FechaFinRenta"
        dgvHistorial.Columns("DgvHistOrdenCompra").DataPropertyName = "OrdenCompra"
        Dim bl = New BindingList(Of Configuracion.VehiculoRentaPeriodo)(_vehiculo.Rentas)
        Dim b = New BindingSource(bl, Nothing)
        dgvHistorial.DataSource = b
    End Sub

    ''' <summary>
    ''' The combo value is a string parsed to an integer and matched to `Medida.Renglon`; selecting
    ''' value "3" shows the `ValorMaximo` of the measure whose `Renglon` is 3.
    ''' </summary>
    Private Sub CargaMedida()
        Dim medida As String = _utils.ObtenValor(cbMedida)
        ' The placeholder or a new vehicle leaves the value box empty and disabled, because there
        ' is no measure list to read.
        If medida.Equals("-01") OrElse _vehiculo Is Nothing Then
            _utils.LimpiaDesactiva(txtValor)
        Else
            _utils.LimpiaActiva(txtValor)
            Dim m As Configuracion.Medida = _vehiculo.Medidas.FirstOrDefault(Function(x) x.Renglon.Equals(Integer.Parse(medida)))
            txtValor.Text = m.ValorMaximo
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves `txtValor` and writes only to the in-memory measure; nothing is
    ''' stored until `Guardar`.
    ''' </summary>
    Private Sub GuardaMedida()
        Dim medida As String = _utils.ObtenValor(cbMedida)
        If Not medida.Equals("-01") Then
            Dim m As Configuracion.Medida = _vehiculo.Medidas.FirstOrDefault(Function(x) x.Renglon.Equals(Integer.Parse(medida)))
            Dim sValor = _utils.ObtenValor(txtValor)
            Dim valor As Decimal = 0.0D
            ' `Decimal.TryParse` uses the current culture; "12.5" stores 12.5, while text such as
            ' "abc" shows a warning and stores 0.
            If Not Decimal.TryParse(sValor, valor) Then
                _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Registrar valor medida)")
                valor = 0.0D
            End If
            m.ValorMaximo = valor
        End If
    End Sub

    ''' <summary>
    ''' Reads the `Renglon` from the first selected row's `DgvSkillId` cell, sets `Activo` on the
    ''' matching skill in memory and rebinds the grid; the change is persisted only by `Guardar`.
    ''' </summary>
    Private Sub ActivarDesactivarSkill(activo As Boolean)
        If dgvSkills.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Activar/Desactivar habilidad)")
            Return
        End If

        Dim id As Integer = Integer.Parse(CStr(dgvSkills.SelectedRows(0).Cells("DgvSkillId").Value))

        Dim sk As Configuracion.Skill = _vehiculo.Skills.FirstOrDefault(Function(x) x.Renglon = id)
        sk.Activo = activo

        BindGridSkills()
    End Sub

    ''' <summary>
    ''' A provider description is present only when `ProveedorCarga` resolved the id in the catalog,
    ''' so an empty one blocks the save. The form fields are copied into the vehicle object, which
    ''' is created if this is the first save.
    ''' </summary>
    Public Sub Guardar()
        Dim prov = _utils.ObtenValor(txtDescripcionProveedor)
        If String.IsNullOrWhiteSpace(prov) Then
            _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Obtener proveedor)")
            Return
        End If
        If _vehiculo Is Nothing Then
            _vehiculo = New Configuracion.VehiculoRenta()
        End If

        _vehiculo.Sucursal = _utils.ObtenValor(cbSucursal)
        _vehiculo.Placas = _utils.ObtenValor(txtPlacas)
        _vehiculo.IdProveedor = Integer.Parse(_utils.ObtenValor(txtIdProveedor))
        _vehiculo.IdEmpleado = _utils.ObtenValor(txtIdEmpleado)


        Dim id As Integer = 0
        Dim mensaje As String = String.Empty
        Dim ok As Boolean = False

        Try
            ' `id` and `mensaje` are read back after the call; an exception shows a warning and
            ' leaves the form unchanged.
            ok = _configuracion.VehiculoRentaInsertaActualiza(_vehiculo, id, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia("Error: " & ex.Message, "Error (Guardar vehículo)")
            Return
        End Try

        ' The controller's message is shown for both success and failure.
        _utils.MuestraMensaje(mensaje, "Guardar vehículo", ok)

        ' On success the form switches to edit mode by taking the new id and reloading, which
        ' enables the grids and buttons.
        If ok Then
            _id = id
            CargaVehiculo()
        End If
    End Sub

    ''' <summary>
    ''' Only a saved vehicle that is not active can be activated; the capture form receives the
    ''' vehicle id in `Activar` mode.
    ''' </summary>
    Public Sub ActivarVehiculo()
        If _id <= 0 Then
            _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Activar vehículo)")
            Return
        End If
        If _vehiculo.Activo Then
            _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Activar vehículo)")
            Return
        End If
        Dim form = New frmVehiculosRentaCapturaOC(frmVehiculosRentaCapturaOC.OperacionesRenta.Activar, _configuracion, _id)
        AddHandler form.OperacionExitosa, AddressOf OperacionRentaExitosa
        form.ShowDialog()
    End Sub

    Public Sub DesactivarVehiculo()
        If Not _vehiculo.Activo Then
            _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Desactivar vehículo)")
            Return
        End If
        ' The first period with a blank purchase order is taken as the open rental and handed to
        ' the capture form in `Desactivar` mode.
        Dim renta As Configuracion.VehiculoRentaPeriodo = _vehiculo.Rentas.FirstOrDefault(Function(x) String.IsNullOrWhiteSpace(x.OrdenCompra))
        Dim form = New frmVehiculosRentaCapturaOC(frmVehiculosRentaCapturaOC.OperacionesRenta.Desactivar, renta, _configuracion)
        AddHandler form.OperacionExitosa, AddressOf OperacionRentaExitosa
        form.ShowDialog()
    End Sub

    Private Sub DetallesPeriodoRenta()
        If dgvHistorial.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Detalle renta)")
            Return
        End If

        ' The `IdRenta` in the selected history row identifies the period to open in
        ' `ActualizarInformacion` mode.
        Dim id As Integer = Integer.Parse(CStr(dgvHistorial.SelectedRows(0).Cells("DgvHistId").Value))
        Dim renta As Configuracion.VehiculoRentaPeriodo = _vehiculo.Rentas.FirstOrDefault(Function(x) x.IdRenta = id)


        Dim form = New frmVehiculosRentaCapturaOC(frmVehiculosRentaCapturaOC.OperacionesRenta.ActualizarInformacion, renta, _configuracion)
        AddHandler form.OperacionExitosa, AddressOf OperacionRentaExitosa
        form.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared handler for all three capture dialogs; reloading pulls the stored state, so the
    ''' history grid and the active checkbox update.
    ''' </summary>
    Private Sub OperacionRentaExitosa()
        CargaVehiculo()
    End Sub

    ''' <summary>
    ''' Also fires when `CargaVehiculo` sets the placeholder value.
    ''' </summary>
    Private Sub cbMedida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbMedida.SelectedIndexChanged
        CargaMedida()
    End Sub
    ''' <summary>
    ''' Clicking the combo takes focus first, so `Leave` stores the typed value under the previously
    ''' selected measure before the selection changes.
    ''' </summary>
    Private Sub txtValor_Leave(sender As Object, e As EventArgs) Handles txtValor.Leave
        GuardaMedida()
    End Sub

    ''' <summary>
    ''' These two buttons toggle the selected skill, not the vehicle itself.
    ''' </summary>
    Private Sub btnActivar_Click(sender As Object, e As EventArgs) Handles btnActivar.Click
        ActivarDesactivarSkill(True)
    End Sub

    Private Sub btnDesactivar_Click(sender As Object, e As EventArgs) Handles btnDesactivar.Click
        ActivarDesactivarSkill(False)
    End Sub

    Private Sub btnDetalleHistorial_Click(sender As Object, e As EventArgs) Handles btnDetalleHistorial.Click
        DetallesPeriodoRenta()
    End Sub

#Region "Proveedor"

    Private Sub btnBuscarProveedor_Click(sender As Object, e As EventArgs) Handles btnBuscarProveedor.Click
        AbreProveedores()
    End Sub

    ''' <summary>
    ''' Handlers are attached before `ShowDialog` so the dialog can raise `PersonalizaForma` as it
    ''' opens; `Using` disposes it once the modal loop returns.
    ''' </summary>
    Private Sub AbreProveedores()
        Using f As New frmBusquedaRegRep()
        AddHandler f.PersonalizaForma, AddressOf ProveedoresPersonalizaForma
        AddHandler f.Buscar, AddressOf ProveedoresBuscar
        AddHandler f.Aceptar, AddressOf ProveedoresAceptar
        AddHandler f.Cancelar, AddressOf ProveedoresCancelar
        AddHandler f.Cerrar, AddressOf ProveedoresCerrar
        f.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Hides the three combo filters so that only the name text filters the search.
    ''' </summary>
    Private Sub ProveedoresPersonalizaForma(ByRef grid As DataGridView, ByRef filtro1 As ComboBox, ByRef lblFiltro1 As Label, ByRef filtro2 As ComboBox, ByRef lblFiltro2 As Label, ByRef filtro3 As ComboBox, ByRef lblFiltro3 As Label, ByRef txtSugerencia As TextBox, ByRef lblSugerencia As Label)
        filtro1.Visible = False
        lblFiltro1.Visible = False

        filtro2.Visible = False
        lblFiltro2.Visible = False

        filtro3.Visible = False
        lblFiltro3.Visible = False

        _utils.LimpiaActiva(txtSugerencia)

        lblSugerencia.Text = "Nombre/Razón social:"
    End Sub

    Private Sub ProveedoresBuscar(ByRef filtro1 As ComboBox, ByRef filtro2 As ComboBox, ByRef filtro3 As ComboBox, ByRef txtSugerencia As TextBox, ByRef grid As DataGridView)

        Dim nombre As String = _utils.ObtenValor(txtSugerencia)
        ' Names longer than 100 characters are rejected before the catalog is queried.
        If nombre.Length > 100 Then
            _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Búsqueda)")
            Return
        End If

        Dim dt As DataTable = Nothing
        Try
            ' The three unused filters are passed as empty strings, and the typed name is the last
            ' argument.
            dt = _catalogo.Catalogo(NetVariables.Glb_Usuario, CatalogosRegistroReparto.Proveedores, String.Empty, String.Empty, String.Empty, nombre)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Búsqueda)")
            dt = Nothing
            Return
        End Try

        ' The grid is configured, then bound, then set read-only, matching the order used by the
        ' other grids.
        _utils.ConfiguraGrid(grid, True)
        grid.DataSource = dt
        _utils.ReadOnlyGrid(grid, True)
    End Sub

    Private Sub ProveedoresAceptar(ByRef grid As DataGridView, ByRef sender As frmBusquedaRegRep)
        If grid.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia("", "Error (Aceptar)")
            Return
        End If
        ' Cell 0 of the selected row is taken as the provider key; writing it into
        ' `txtIdProveedor` triggers the description lookup.
        Dim id As String = grid.SelectedRows(0).Cells(0).Value.ToString()

        txtIdProveedor.Text = id

        sender.Close()
    End Sub

    Private Sub ProveedoresCancelar(ByRef sender As frmBusquedaRegRep)
        sender.Close()
    End Sub

    ''' <summary>
    ''' Detaches all five handlers when the dialog closes, so it keeps no references back to this
    ''' form.
    ''' </summary>
    Private Sub ProveedoresCerrar(ByRef sender As frmBusquedaRegRep)
        RemoveHandler sender.PersonalizaForma, AddressOf ProveedoresPersonalizaForma
        RemoveHandler sender.Buscar, AddressOf ProveedoresBuscar
        RemoveHandler sender.Aceptar, AddressOf ProveedoresAceptar
        RemoveHandler sender.Cancelar, AddressOf ProveedoresCancelar
        RemoveHandler sender.Cerrar, AddressOf ProveedoresCerrar
    End Sub

    Private Sub ProveedorCarga()
        ' The description is cleared first, so an empty id, a failed lookup or an unknown id each
        ' leave it blank, and `Guardar` then refuses to save.
        _utils.LimpiaDesactiva(txtDescripcionProveedor)

        Dim idprov = _utils.ObtenValor(txtIdProveedor)
        If String.IsNullOrWhiteSpace(idprov) Then
            Return
        End If

        Dim desc As String = String.Empty
        Try
            desc = _catalogo.CatalogoClaveDescripcion(NetVariables.Glb_Usuario, CatalogosRegistroReparto.Proveedores, idprov)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Carga descripción)")
            Return
        End Try

        ' An id the catalog does not resolve yields an empty description and a warning.
        If String.IsNullOrWhiteSpace(desc) Then
            _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Carga descripción)")
            Return
        End If

        txtDescripcionProveedor.Text = desc
    End Sub

    Private Sub txtIdProveedor_TextChanged(sender As Object, e As EventArgs) Handles txtIdProveedor.TextChanged
        ProveedorCarga()
    End Sub


    'txtIdEmpleado txtDescripcionEmpleado btnBuscarEmpleado
    Private Sub txtIdEmpleado_TextChanged(sender As Object, e As EventArgs) Handles txtIdEmpleado.TextChanged
        CargarEmpleado()
    End Sub

    Private Sub btnBuscarEmpleado_Click(sender As Object, e As EventArgs) Handles btnBuscarEmpleado.Click
        AbrirEmpleado()
    End Sub

    ''' <summary>
    ''' Follows the `ProveedorCarga` pattern, but an empty description is shown without a warning,
    ''' and `Guardar` does not check it.
    ''' </summary>
    Private Sub CargarEmpleado()
        _utils.LimpiaDesactiva(txtDescripcionEmpleado)
        Dim idempleado = _utils.ObtenValor(txtIdEmpleado)
        If (String.IsNullOrWhiteSpace(idempleado)) Then
            Return
        End If

        Dim dsc As String = String.Empty
        Try
            dsc = _catalogo.CatalogoClaveDescripcion(NetVariables.Glb_Usuario, CatalogosRegistroReparto.Empleados, idempleado)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Cargar empleado)")
            Return
        End Try

        txtDescripcionEmpleado.Text = dsc
    End Sub

    ''' <summary>
    ''' Uses the same dialog wiring as `AbreProveedores`, with the employee handlers.
    ''' </summary>
    Private Sub AbrirEmpleado()
        Using f As New frmBusquedaRegRep()
        AddHandler f.PersonalizaForma, AddressOf EmpleadoPersonalizaForma
        AddHandler f.Buscar, AddressOf EmpleadoBuscar
        AddHandler f.Aceptar, AddressOf EmpleadoAceptar
        AddHandler f.Cancelar, AddressOf EmpleadoCancelar
        AddHandler f.Cerrar, AddressOf EmpleadoCerrar
        f.ShowDialog()
        End Using
    End Sub


    Private Sub EmpleadoPersonalizaForma(ByRef grid As DataGridView, ByRef filtro1 As ComboBox, ByRef lblFiltro1 As Label, ByRef filtro2 As ComboBox, ByRef lblFiltro2 As Label, ByRef filtro3 As ComboBox, ByRef lblFiltro3 As Label, ByRef txtSugerencia As TextBox, ByRef lblSugerencia As Label)
        filtro1.Visible = False
        lblFiltro1.Visible = False

        filtro2.Visible = False
        lblFiltro2.Visible = False

        filtro3.Visible = False
        lblFiltro3.Visible = False

        _utils.LimpiaActiva(txtSugerencia)

        lblSugerencia.Text = "Nombre:"
    End Sub

    ''' <summary>
    ''' Unlike the provider search, this one applies no length limit to the name.
    ''' </summary>
    Private Sub EmpleadoBuscar(ByRef filtro1 As ComboBox, ByRef filtro2 As ComboBox, ByRef filtro3 As ComboBox, ByRef txtSugerencia As TextBox, ByRef grid As DataGridView)

        Dim nombre As String = _utils.ObtenValor(txtSugerencia)


        Dim dt As DataTable = Nothing
        Try
            dt = _catalogo.Catalogo(NetVariables.Glb_Usuario, CatalogosRegistroReparto.Empleados, String.Empty, String.Empty, String.Empty, nombre)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Búsqueda)")
            Return
        End Try

        _utils.ConfiguraGrid(grid, True)
        grid.DataSource = dt
        _utils.ReadOnlyGrid(grid, True)


    End Sub

    Private Sub EmpleadoAceptar(ByRef grid As DataGridView, ByRef sender As frmBusquedaRegRep)
        If grid.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(Reparto.Helpers.Mensajes.ObtenerMensaje(""), "Error (Aceptar)")
            Return
        End If
        ' Cell 0 of the selected row is taken as the employee id; writing it into `txtIdEmpleado`
        ' triggers `CargarEmpleado`.
        Dim id As String = grid.SelectedRows(0).Cells(0).Value.ToString()

        txtIdEmpleado.Text = id

        sender.Close()
    End Sub

    Private Sub EmpleadoCancelar(ByRef sender As frmBusquedaRegRep)
        sender.Close()
    End Sub

    ''' <summary>
    ''' Detaches all five employee handlers when the dialog closes.
    ''' </summary>
    Private Sub EmpleadoCerrar(ByRef sender As frmBusquedaRegRep)
        RemoveHandler sender.PersonalizaForma, AddressOf EmpleadoPersonalizaForma
        RemoveHandler sender.Buscar, AddressOf EmpleadoBuscar
        RemoveHandler sender.Aceptar, AddressOf EmpleadoAceptar
        RemoveHandler sender.Cancelar, AddressOf EmpleadoCancelar
        RemoveHandler sender.Cerrar, AddressOf EmpleadoCerrar
    End Sub
#End Region

End Class
