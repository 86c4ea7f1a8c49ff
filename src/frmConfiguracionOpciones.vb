' Manages several delivery settings in one tabbed window: measures and skills shown from
' DataTables, delivery periods per branch, and urgent-delivery reasons held as object lists. All
' tabs share one set of buttons. Each click handler acts according to the selected tab.
' AdministraBotones enables the buttons that apply and loads the periods or reasons grid whenever
' the tab changes. All data is read and saved through ConfiguracionController, and a grid is
' reloaded from it after a successful change. Reasons are edited in a single modeless child form,
' tracked in _frmMotivosUrgente until its CerrandoForma event clears it.
Imports System.ComponentModel
Imports calvaTix.RegistroReparto.Configuracion
Imports calvaTix.RegistroReparto.Reparto.Helpers

Public Class frmConfiguracionOpciones
    Private _controller As RegistroReparto.Configuracion.ConfiguracionController
    Private _utils As RegistroReparto.Utils
    ''' <summary>
    ''' Backs the periods grid. RegistraEdicion edits these objects in place, and GuardaPeriodos
    ''' sends the whole list. It is Nothing after a failed load.
    ''' </summary>
    Private _periodos As List(Of PeriodoEntrega)
    ''' <summary>
    ''' Backs the urgent-reasons grid and is searched by Id when a row is activated or edited. It is
    ''' Nothing after a failed load.
    ''' </summary>
    Private _motivosEntregaUrgente As List(Of MotivoEntregaUrgente)
    ''' <summary>
    ''' The one open reason editor. While it is not Nothing, new or edit requests are refused. Only
    ''' MotivoEntregaUrgenteCerrado resets it.
    ''' </summary>
    Private _frmMotivosUrgente As frmConfiguracionMotivosEntregaUrgente
    Sub New()
        InitializeComponent()
        _controller = New RegistroReparto.Configuracion.ConfiguracionController
        _utils = New RegistroReparto.Utils
    End Sub
    ''' <summary>
    ''' Loads both the measures and skills grids with no name filter and without inactive rows. The
    ''' periods and reasons grids are loaded only when their tab is selected.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)
        _utils.LimpiaActiva(txtNombre)
        cbxInactivos.Enabled = True
        cbxInactivos.Checked = False
        _utils.ConfiguraGrid(dgvMedidas)
        _utils.ConfiguraGrid(dgvSkills)
        _utils.ConfiguraGrid(dgvEmpresaSucursalHorario)
        _utils.ConfiguraGrid(dgvUrgentes)
        BindGridMedidas(_controller.AbcSkillsMedidas("MEDIDA", String.Empty, False))
        BindGridSkills(_controller.AbcSkillsMedidas("SKILL", String.Empty, False))
    End Sub
    ''' <summary>
    ''' Maps each designer column to a DataTable column by name before binding, so a renamed query
    ''' column leaves that grid column empty.
    ''' </summary>
    Private Sub BindGridMedidas(ByRef lista As DataTable)
        DgvMedidasRenglon.DataPropertyName = "renglon"
        DgvMedidasNombre.DataPropertyName = "nombre"
        DgvMedidasActivo.DataPropertyName = "activo"
        DgvMedidasIncluirSiempre.DataPropertyName = "incluirSiempre"
        DgvMedidasDescripcion.DataPropertyName = "descripcion"
        DgvMedidasUsuario.DataPropertyName = "usuario"
        DgvMedidasFum.DataPropertyName = "Fum"
        DgvMedidasConversion.DataPropertyName = "puedeConversion"
        dgvMedidas.DataSource = lista
    End Sub
    Private Sub BindGridSkills(ByRef lista As DataTable)
        DgvSkillsRenglon.DataPropertyName = "renglon"
        DgvSkillsNombre.DataPropertyName = "nombre"
        DgvSkillsActivo.DataPropertyName = "activo"
        DgvSkillsDescripcion.DataPropertyName = "descripcion"
        DgvSkillsUsuario.DataPropertyName = "usuario"
        DgvSkillsFum.DataPropertyName = "Fum"
        dgvSkills.DataSource = lista
    End Sub
    ''' <summary>
    ''' Returns the "renglon" cell of the first selected row on the measures or skills tab, or an
    ''' empty string when no row is selected. The caller uses the empty string to ask for a
    ''' selection.
    ''' </summary>
    Private Function GetRenglonSelectedTab() As String
        Dim selectedRenglon As String = String.Empty
        Dim selectedDgv As DataGridView = Nothing
        If TabMedidasSkill.SelectedTab Is TabMedida Then
            selectedRenglon = "DgvMedidasRenglon"
            selectedDgv = dgvMedidas
        ElseIf TabMedidasSkill.SelectedTab Is TabSkill Then
            selectedRenglon = "DgvSkillsRenglon"
            selectedDgv = dgvSkills
        End If
        If selectedDgv.SelectedRows.Count = 0 Then
            Return String.Empty
        Else
            ' The cell is looked up by the grid column's name, not by the data property.
            Return selectedDgv.SelectedRows.Item(0).Cells(selectedRenglon).Value.ToString
        End If
    End Function
    ''' <summary>
    ''' Reloads whichever of the two catalogs is on screen, filtered by the text in txtNombre and,
    ''' when cbxInactivos is checked, including inactive rows. Any tab other than measures reloads
    ''' skills, so this is only called from the measures and skills branches.
    ''' </summary>
    Private Sub Refrescar()
        Dim codigoLike As String = _utils.ObtenValor(txtNombre)
        Dim mostrarInactivos = cbxInactivos.Checked
        Dim lista As DataTable
        If TabMedidasSkill.SelectedTab Is TabMedida Then
            lista = _controller.AbcSkillsMedidas("MEDIDA", codigoLike, mostrarInactivos)
            BindGridMedidas(lista)
        Else
            lista = _controller.AbcSkillsMedidas("SKILL", codigoLike, mostrarInactivos)
            BindGridSkills(lista)
        End If

    End Sub
    ''' <summary>
    ''' Sets the active flag of the selected measure or skill. The controller fills mensaje, which
    ''' is shown with the result. The grid is reloaded only on success; after an exception the
    ''' method exits without reloading.
    ''' </summary>
    Private Sub Estatus(activo As Boolean)
        Dim renglon = GetRenglonSelectedTab()
        If String.IsNullOrWhiteSpace(renglon) Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error")
            Exit Sub
        End If
        Dim medida As Boolean = TabMedidasSkill.SelectedTab Is TabMedida
        Dim resultado As Boolean = False
        Dim mensaje As String = String.Empty
        Try
            If medida Then
                resultado = _controller.MedidaActivaDesactiva(renglon, NetVariables.Glb_Usuario, activo, mensaje)
            Else
                resultado = _controller.SkillActivaDesactiva(renglon, NetVariables.Glb_Usuario, activo, mensaje)
            End If
            _utils.MuestraMensaje(mensaje, "Cambiar estatus", resultado)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Cambiar estatus")
            Exit Sub
        End Try
        If resultado Then
            Refrescar()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same steps as Estatus. After an exception resultado stays False, so the grid is
    ''' not reloaded.
    ''' </summary>
    Private Sub Eliminar()
        Dim renglon = GetRenglonSelectedTab()
        If String.IsNullOrWhiteSpace(renglon) Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error")
            Exit Sub
        End If
        Dim medida As Boolean = TabMedidasSkill.SelectedTab Is TabMedida
        Dim resultado As Boolean = False
        Dim mensaje As String = String.Empty
        Try
            If medida Then
                resultado = _controller.MedidaElimina(renglon, NetVariables.Glb_Usuario, mensaje)
            Else
                resultado = _controller.SkillElimina(renglon, NetVariables.Glb_Usuario, mensaje)
            End If
            _utils.MuestraMensaje(mensaje, "Eliminar registro", resultado)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Eliminar registro")
        End Try
        If resultado Then
            Refrescar()
        End If
    End Sub
    ''' <summary>
    ''' Opens a modal editor for a new measure or skill. The grid is reloaded only through
    ''' Refrescar.
    ''' </summary>
    Private Sub Nuevo()
        If TabMedidasSkill.SelectedTab Is TabMedida Then
            Dim nuevo As New frmConfiguracionDimensiones
            nuevo.ShowDialog()
        Else
            Dim nuevo As New frmConfiguracionSkills
            nuevo.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' The tab is read before the selection check, but both only decide which modal editor opens
    ''' for the selected renglon.
    ''' </summary>
    Private Sub Modificar()
        Dim renglon As String = GetRenglonSelectedTab()
        Dim medida As Boolean = TabMedidasSkill.SelectedTab Is TabMedida
        If String.IsNullOrWhiteSpace(renglon) Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error")
            Exit Sub
        End If
        If medida Then
            Dim modifica As New frmConfiguracionDimensiones(renglon)
            modifica.ShowDialog()
        Else
            Dim modifica As New frmConfiguracionSkills(renglon)
            modifica.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' If loading fails, the warning is shown, _periodos is cleared and the grid is left empty
    ''' instead of keeping stale rows.
    ''' </summary>
    Private Sub CargaGridEntrega()
        Try
            _periodos = _controller.PeriodosEntrega(NetVariables.Glb_Id_Empresa, NetVariables.Glb_Usuario)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Carga períodos)")
            _periodos = Nothing
        End Try
        BindGridPeriodos()
    End Sub
    ''' <summary>
    ''' The DataSource is cleared before the columns are remapped. The grid stays unbound when
    ''' _periodos is Nothing.
    ''' </summary>
    Private Sub BindGridPeriodos()
        dgvEmpresaSucursalHorario.DataSource = Nothing
        dgvEmpresaSucursalHorario.Columns("DgvESHSucursal").DataPropertyName = "IdSucursal"
        dgvEmpresaSucursalHorario.Columns("DgvESHPeriodo").DataPropertyName = "CantidadHoras"
        dgvEmpresaSucursalHorario.Columns("DgvESHUsuario").DataPropertyName = "Usuario"
        dgvEmpresaSucursalHorario.Columns("DgvESHFum").DataPropertyName = "Fum"
        If _periodos IsNot Nothing Then
            ' The grid rows are the PeriodoEntrega objects of _periodos, wrapped in a BindingList.
            Dim bindsource As BindingList(Of PeriodoEntrega) = New BindingList(Of PeriodoEntrega)(_periodos)
            Dim bind As New BindingSource(bindsource, Nothing)
            dgvEmpresaSucursalHorario.DataSource = bind
        Else
            dgvEmpresaSucursalHorario.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Runs after each edited cell. It finds the period whose IdSucursal equals the row's branch
    ''' text and stamps the current user and time on it. It then parses the edited hours; for
    ''' example, a cell holding "24" sets CantidadHoras to 24. Text that is not a whole number makes
    ''' Integer.Parse throw.
    ''' </summary>
    Private Sub RegistraEdicion(ByRef e As DataGridViewCellEventArgs)
        Dim sucursal As String = dgvEmpresaSucursalHorario.Rows(e.RowIndex).Cells("DgvESHSucursal").Value.ToString
        Dim editado = _periodos.FirstOrDefault(Function(x) x.IdSucursal.Equals(sucursal))
        editado.Usuario = NetVariables.Glb_Usuario
        editado.Fum = Date.Now
        editado.CantidadHoras = Integer.Parse(Me.dgvEmpresaSucursalHorario.Rows(e.RowIndex).Cells("DgvESHPeriodo").Value)
    End Sub
    ''' <summary>
    ''' Sends every period in _periodos, edited or not, in one call. An exception shows its message
    ''' and skips the normal result message.
    ''' </summary>
    Private Sub GuardaPeriodos()
        Dim resultado As Boolean = False
        Dim mensaje As String = String.Empty
        Try
            resultado = _controller.PeriodosEntregaGuarda(_periodos, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Guarda períodos)")
            Exit Sub
        End Try
        _utils.MuestraMensaje(mensaje, "Guarda períodos", resultado)
    End Sub
    ''' <summary>
    ''' When disabled, the name filter is also cleared by LimpiaDesactiva. When enabled, only its
    ''' Enabled flag is restored.
    ''' </summary>
    Private Sub OperacionesMedidasSkill(activo As Boolean)
        btnRefrescar.Enabled = activo
        btnNuevo.Enabled = activo
        btnModificar.Enabled = activo
        btnActivar.Enabled = activo
        btnDesactivar.Enabled = activo
        btnEliminar.Enabled = activo
        cbxInactivos.Enabled = activo
        If activo Then
            txtNombre.Enabled = activo
        Else
            _utils.LimpiaDesactiva(txtNombre)
        End If
    End Sub
    ''' <summary>
    ''' Loads the reasons with a False argument. A failed call leaves the list Nothing and the grid
    ''' unbound.
    ''' </summary>
    Private Sub CargaGridMotivosEntrega()
        _motivosEntregaUrgente = Nothing
        Try
            _motivosEntregaUrgente = (_controller.MotivosEntrega(False))
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Cargar motivos entrega urgente)")
            _motivosEntregaUrgente = Nothing
        End Try
        BindGridMotivosEntrega()
    End Sub
    ''' <summary>
    ''' When the list is Nothing it unbinds the grid and returns before any column mapping.
    ''' </summary>
    Private Sub BindGridMotivosEntrega()
        If _motivosEntregaUrgente Is Nothing Then
            dgvUrgentes.DataSource = Nothing
            Exit Sub
        End If
        dgvUrgentes.Columns("DgvMotivosId").DataPropertyName = "Id"
        dgvUrgentes.Columns("DgvMotivosDescripcion").DataPropertyName = "Descripcion"
        dgvUrgentes.Columns("DgvMotivosActivo").DataPropertyName = "Activo"
        dgvUrgentes.Columns("DgvMotivosUsuario").DataPropertyName = "Usuario"
        dgvUrgentes.Columns("DgvMotivosFum").DataPropertyName = "Fum"
        Dim bindsource As BindingList(Of MotivoEntregaUrgente) = New BindingList(Of MotivoEntregaUrgente)(_motivosEntregaUrgente)
        Dim bind As New BindingSource(bindsource, Nothing)
        dgvUrgentes.DataSource = bind
    End Sub
    ''' <summary>
    ''' Without a selected row in dgvUrgentes it asks for one. Activo is changed on the in-memory
    ''' object before saving, so on failure the grid keeps the new value until the next reload.
    ''' </summary>
    Private Sub ActivarDesactivarMotivoEntrega(activo As Boolean)
        If dgvUrgentes.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error (Activar/desactivar motivo entrega urgente)")
            Exit Sub
        End If
        ' The Id cell value is converted implicitly to Integer and matched against the in-memory
        ' list.
        Dim motivoId As Integer = dgvUrgentes.SelectedRows(0).Cells("DgvMotivosId").Value
        Dim motivo As MotivoEntregaUrgente = _motivosEntregaUrgente.FirstOrDefault(Function(x) x.Id = motivoId)
        motivo.Activo = activo
        Dim mensaje As String = String.Empty
        Dim resultado As Boolean = False
        Try
            resultado = _controller.MotivoEntregaGuarda(motivo, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Activar/desactivar motivo entrega urgente)")
            Exit Sub
        End Try
        _utils.MuestraMensaje(mensaje, "Activar/desactivar motivo entrega urgente", resultado)
        If resultado Then
            CargaGridMotivosEntrega()
        End If
    End Sub
    ''' <summary>
    ''' Shares most buttons with the measures and skills group, but always disables btnEliminar.
    ''' This is why AdministraBotones calls the enabling group last.
    ''' </summary>
    Private Sub OperacionesMotivoEntregaUrgente(ByRef activo As Boolean)
        btnRefrescar.Enabled = activo
        btnNuevo.Enabled = activo
        btnModificar.Enabled = activo
        btnActivar.Enabled = activo
        btnDesactivar.Enabled = activo
        btnGuardar.Enabled = activo
        btnEliminar.Enabled = False
    End Sub
    ''' <summary>
    ''' Only one reason editor may be open. It is shown modelessly, and its two events are hooked so
    ''' that a successful save reloads the grid and closing releases the field.
    ''' </summary>
    Private Sub MotivoEntregaUrgenteNuevo()
        If _frmMotivosUrgente IsNot Nothing Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje(""), "Error (Nuevo motivo entrega urgente)")
            Exit Sub
        End If
        _frmMotivosUrgente = New frmConfiguracionMotivosEntregaUrgente
        AddHandler _frmMotivosUrgente.ModificacionExitosa, AddressOf MotivoEntregaUrgenteModificacionExitosa
        AddHandler _frmMotivosUrgente.CerrandoForma, AddressOf MotivoEntregaUrgenteCerrado
        _frmMotivosUrgente.Show()
    End Sub
    Private Sub MotivoEntregaUrgenteEditar()
        If _frmMotivosUrgente IsNot Nothing Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje(""), "Error (Nuevo motivo entrega urgente)")
            Exit Sub
        End If
        If dgvUrgentes.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje(""), "Error (Nuevo motivo entrega urgente)")
            Exit Sub
        End If
        Dim motivoId As Integer = dgvUrgentes.SelectedRows(0).Cells("DgvMotivosId").Value
        Dim motivo As MotivoEntregaUrgente = _motivosEntregaUrgente.FirstOrDefault(Function(x) x.Id = motivoId)
        ' The editor receives the same MotivoEntregaUrgente instance held in
        ' _motivosEntregaUrgente.
        _frmMotivosUrgente = New frmConfiguracionMotivosEntregaUrgente(motivo)
        AddHandler _frmMotivosUrgente.ModificacionExitosa, AddressOf MotivoEntregaUrgenteModificacionExitosa
        AddHandler _frmMotivosUrgente.CerrandoForma, AddressOf MotivoEntregaUrgenteCerrado
        _frmMotivosUrgente.Show()
    End Sub
    ''' <summary>
    ''' Saving is delegated to the open editor, so the Save button does nothing but warn when no
    ''' editor is open.
    ''' </summary>
    Private Sub MotivoEntregaUrgenteGuardar()
        If _frmMotivosUrgente Is Nothing Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje(""), "Error (Nuevo motivo entrega urgente)")
            Exit Sub
        End If
        _frmMotivosUrgente.Guardar()
    End Sub
    ''' <summary>
    ''' Unhooks both events before dropping the reference, so a later editor starts with fresh
    ''' handlers.
    ''' </summary>
    Private Sub MotivoEntregaUrgenteCerrado()
        RemoveHandler _frmMotivosUrgente.ModificacionExitosa, AddressOf MotivoEntregaUrgenteModificacionExitosa
        RemoveHandler _frmMotivosUrgente.CerrandoForma, AddressOf MotivoEntregaUrgenteCerrado
        _frmMotivosUrgente = Nothing
    End Sub
    ''' <summary>
    ''' Closes the editor after a successful save, then reloads the reasons from the controller.
    ''' </summary>
    Private Sub MotivoEntregaUrgenteModificacionExitosa()
        _frmMotivosUrgente.Close()
        CargaGridMotivosEntrega()
    End Sub
    Private Sub OperacionesPeriodos(activo As Boolean)
        btnGuardar.Enabled = activo
    End Sub
    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each button dispatch compares SelectedIndex with a page's TabIndex, so each tab page's
    ''' TabIndex must equal its position in TabMedidasSkill for the right branch to run.
    ''' </summary>
    Private Sub btnRefrescar_Click(sender As Object, e As EventArgs) Handles btnRefrescar.Click
        Select Case TabMedidasSkill.SelectedIndex
            Case TabMedida.TabIndex, TabSkill.TabIndex
                Refrescar()
            Case TabMotivosEntregaUrgente.TabIndex
                CargaGridMotivosEntrega()
        End Select
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Select Case TabMedidasSkill.SelectedIndex
            Case TabMedida.TabIndex, TabSkill.TabIndex
                Nuevo()
            Case TabMotivosEntregaUrgente.TabIndex
                MotivoEntregaUrgenteNuevo()
        End Select
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        Select Case TabMedidasSkill.SelectedIndex
            Case TabMedida.TabIndex, TabSkill.TabIndex
                Modificar()
            Case TabMotivosEntregaUrgente.TabIndex
                MotivoEntregaUrgenteEditar()
        End Select
    End Sub

    Private Sub btnActivar_Click(sender As Object, e As EventArgs) Handles btnActivar.Click
        Select Case TabMedidasSkill.SelectedIndex
            Case TabMedida.TabIndex, TabSkill.TabIndex
                Estatus(True)
            Case TabMotivosEntregaUrgente.TabIndex
                ActivarDesactivarMotivoEntrega(True)
        End Select
    End Sub

    Private Sub btnDesactivar_Click(sender As Object, e As EventArgs) Handles btnDesactivar.Click
        Select Case TabMedidasSkill.SelectedIndex
            Case TabMedida.TabIndex, TabSkill.TabIndex
                Estatus(False)
            Case TabMotivosEntregaUrgente.TabIndex
                ActivarDesactivarMotivoEntrega(False)
        End Select
    End Sub

    ''' <summary>
    ''' Always calls Eliminar. On the periods and reasons tabs the button is disabled by
    ''' AdministraBotones.
    ''' </summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Eliminar()
    End Sub
    ''' <summary>
    ''' Each finished cell edit is copied into _periodos at once, so saving sends the edited values.
    ''' </summary>
    Private Sub dgvEmpresaSucursalHorario_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvEmpresaSucursalHorario.CellEndEdit
        RegistraEdicion(e)
    End Sub
    ''' <summary>
    ''' Only the periods and reasons tabs have a save action. On other tabs the click does nothing.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Select Case TabMedidasSkill.SelectedIndex
            Case TabPeriodosEntrega.TabIndex
                GuardaPeriodos()
            Case TabMotivosEntregaUrgente.TabIndex
                MotivoEntregaUrgenteGuardar()

        End Select
    End Sub
    ''' <summary>
    ''' Groups are disabled first and the current tab's group is enabled last, because shared
    ''' buttons take the last value set. For example, on the periods tab
    ''' OperacionesMotivoEntregaUrgente(False) turns btnGuardar off and OperacionesPeriodos(True)
    ''' turns it back on. Periods and reasons are reloaded from the controller each time their tab
    ''' is entered.
    ''' </summary>
    Private Sub AdministraBotones()
        If TabMedidasSkill.SelectedIndex = TabPeriodosEntrega.TabIndex Then
            OperacionesMedidasSkill(False)
            OperacionesMotivoEntregaUrgente(False)
            OperacionesPeriodos(True)
            CargaGridEntrega()
        ElseIf TabMedidasSkill.SelectedIndex = TabMotivosEntregaUrgente.TabIndex Then
            OperacionesMedidasSkill(False)
            OperacionesPeriodos(False)
            OperacionesMotivoEntregaUrgente(True)
            CargaGridMotivosEntrega()
        Else
            OperacionesMotivoEntregaUrgente(False)
            OperacionesPeriodos(False)
            OperacionesMedidasSkill(True)
        End If
    End Sub

    Private Sub TabMedidasSkill_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabMedidasSkill.SelectedIndexChanged
        AdministraBotones()
    End Sub
End Class
