' Shows one delivery trip: it loads the trip by id through the trip controller and fills the
' header fields, an invoice grid and a trip-expense grid. The user can then record the departure
' or the return, report a delivery problem or a delay, pick a fuel order and attach or remove
' expenses. The loaded model _salida is the shared state. Carga fills it on load, GuardaModelo
' writes edited fields back into it before OcurreSalida and OcurreRetorno send it to the
' controller, and the expense grid is rebuilt from its Gastos list after every change. Search
' dialogs are driven by event handlers that are attached before each dialog is shown and detached
' afterwards.
Imports System.ComponentModel
Public Class frmSalidasDetalle
#Region "Variables"
    ''' <summary>
    ''' Id of the trip to display. If it is empty or whitespace, Carga loads nothing, so _salida
    ''' stays Nothing and the operations that check it return early.
    ''' </summary>
    Private _idSalida As String = String.Empty
    Private _controller As New RegistroReparto.Salida.SalidaController
    ''' <summary>
    ''' Trip model loaded by Carga. It stays Nothing when there is no id or no trip is found.
    ''' </summary>
    Private _salida As RegistroReparto.Salida.Salida = Nothing
    Private _utils As New RegistroReparto.Utils
    Private _catalogo As New RegistroReparto.CatalogoController
#End Region

#Region "Constructores"
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Chains to the default constructor so the designer controls exist before the id is stored.
    ''' Loading waits until OnLoad.
    ''' </summary>
    Public Sub New(ByRef idSalida As String)

        Me.New()
        Me._idSalida = idSalida

    End Sub
#End Region
#Region "Funciones"
    ''' <summary>
    ''' Order matters here. The combos must be bound before Carga sets their SelectedValue, or the
    ''' trip's branch and operator would have no item to match. PersonalizaForma runs last so that
    ''' the controls it hides stay hidden after the rest of the setup.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        CargaOpciones()

        _utils.ConfiguraGrid(Me.dgvFacturas)
        _utils.ConfiguraGrid(Me.dgvGastosViaje)
        _utils.ReadOnlyGrid(Me.dgvGastosViaje, True)
        _utils.ReadOnlyGrid(Me.dgvFacturas, True)

        ' Runs the checkbox handler once by hand so the fuel-order controls match the checkbox
        ' before any data is loaded. The handler does not read its sender or event arguments.
        cbxUsoPedidoGasolina_CheckedChanged(Nothing, Nothing)

        ' Branch and operator only display the trip's values. They are never written back by
        ' GuardaModelo.
        Me.cbSucursal.Enabled = False
        Me.cbOperador.Enabled = False

        Carga()
        PersonalizaForma()

    End Sub
    ''' <summary>
    ''' Filtros returns one DataSet. Its branch and operator tables are picked by index constants
    ''' exposed by the controller.
    ''' </summary>
    Private Sub CargaOpciones()

        Dim ds = _controller.Filtros(Glb_Id_Empresa, Glb_Usuario)
        _utils.BindCombobox(Me.cbSucursal, ds.Tables(_controller.INDICE_SUCURSALES))
        _utils.BindCombobox(Me.cbOperador, ds.Tables(_controller.INDICE_OPERADORES))

    End Sub
    Private Sub Carga()

        If Not String.IsNullOrWhiteSpace(_idSalida) Then
            _salida = _controller.SalidaCarga(_idSalida)
        End If

        ' If no trip was loaded, every field and both grids keep their designer defaults.
        If _salida IsNot Nothing Then
            Me.lblSalida.Text = _salida.IdSalida

            Me.cbSucursal.SelectedValue = _salida.Sucursal
            Me.cbOperador.SelectedValue = _salida.IdEmpleado
            Me.txtKmAntes.Text = _salida.KmPrevio
            Me.txtKmFinal.Text = _salida.KmFinal
            Me.dtFechaSalida.Value = _salida.FechaSalida
            Me.dtFechaRegreso.Value = _salida.FechaLlegada
            Me.txtHoraInicio.Text = _salida.HoraSalida
            Me.txtHoraRetorno.Text = _salida.HoraLlegada
            ' Setting Checked raises CheckedChanged. When checked, that handler fills
            ' txtPedidoGasolina from _salida.Pedido; when unchecked, it clears and disables the
            ' field. The next line then sets the text again.
            Me.cbxUsoPedidoGasolina.Checked = _salida.UsoPedidoGasolina
            Me.txtPedidoGasolina.Text = _salida.Pedido

            BindGridEntregas()
            BindGridGastos()

        End If

    End Sub
    ''' <summary>
    ''' Binds the invoice grid to the trip's DtInfo table by mapping each designer column to a table
    ''' column by name. The data source is cleared first so the mapping changes while the grid is
    ''' unbound.
    ''' </summary>
    Private Sub BindGridEntregas()

        If _salida Is Nothing Then
            Me.dgvFacturas.DataSource = Nothing
            Exit Sub
        End If

        Me.dgvFacturas.DataSource = Nothing

        Me.dgvFacturas.Columns("DgvEntregaFactura").DataPropertyName = "factura"
        ' The hidden invoice column still carries the id read by ImposibleEntregar and
        ' CargaMotivoEntregaRetraso.
        Me.dgvFacturas.Columns("DgvEntregaFactura").Visible = False
        Me.dgvFacturas.Columns("DgvEntregaFolio").DataPropertyName = "folio"
        Me.dgvFacturas.Columns("DgvEntregaCliente").DataPropertyName = "cliente"
        Me.dgvFacturas.Columns("DgvEntregaDestino").DataPropertyName = "direccion"
        Me.dgvFacturas.Columns("DgvEntregaVendedor").DataPropertyName = "vendedor"
        Me.dgvFacturas.Columns("DgvEntregaRetraso").DataPropertyName = "retraso"

        Me.dgvFacturas.DataSource = Me._salida.DtInfo
        ' No row starts selected, so the invoice actions need the user to pick a row first.
        Me.dgvFacturas.ClearSelection()

    End Sub
    ''' <summary>
    ''' Users with the REPARTO_CERRAR_SALIDA permission get a reduced view: the map button, the
    ''' fuel-order controls and the whole expense section are hidden. Without the permission,
    ''' everything stays visible.
    ''' </summary>
    Private Sub PersonalizaForma()
        Dim consultar = Conexiones.ChecaPermisoDeUsuario(NetVariables.Glb_Usuario, "REPARTO_CERRAR_SALIDA")
        If consultar Then

            Me.btnVerMapa.Visible = False
            Me.btnPedidoBuscar.Visible = False
            Me.txtPedidoGasolina.Visible = False
            Me.cbxUsoPedidoGasolina.Visible = False

            Me.Label2.Visible = False
            Me.Label12.Visible = False
            Me.txtIdSolicitud.Visible = False
            Me.btnBuscarGasto.Visible = False
            Me.dgvGastosViaje.Visible = False
            Me.btnAnadirGasto.Visible = False
            Me.btnEliminarGasto.Visible = False

        End If
    End Sub
    ''' <summary>
    ''' Builds a new BindingList and BindingSource over Gastos on every call. This keeps the grid
    ''' showing the list's current contents after GastoAnade or GastoRemueve.
    ''' </summary>
    Private Sub BindGridGastos()

        If _salida Is Nothing Then
            Me.dgvGastosViaje.DataSource = Nothing
            Exit Sub
        End If

        Me.dgvGastosViaje.Columns("DgvGastosSolicitud").DataPropertyName = "IdSolicitud"
        Me.dgvGastosViaje.Columns("DgvGastosSolicita").DataPropertyName = "Solicita"
        Me.dgvGastosViaje.Columns("DgvGastosConcepto").DataPropertyName = "Concepto"
        Me.dgvGastosViaje.Columns("DgvGastosFecha").DataPropertyName = "Fecha"


        Dim Lista As New Global.System.ComponentModel.BindingList(Of RegistroReparto.Salida.SalidaGasto)(Me._salida.Gastos)
        Dim Recurso As New Global.System.Windows.Forms.BindingSource(Lista, Nothing)
        Me.dgvGastosViaje.DataSource = Recurso

    End Sub
    ''' <summary>
    ''' Checked enables the order field and its search button and restores the trip's stored order,
    ''' or an empty string if no trip is loaded. Unchecked disables the button and clears and
    ''' disables the field through LimpiaDesactiva.
    ''' </summary>
    Private Sub cbxUsoPedidoGasolina_CheckedChanged(sender As Object, e As EventArgs) Handles cbxUsoPedidoGasolina.CheckedChanged

        If Me.cbxUsoPedidoGasolina.Checked Then
            Me.txtPedidoGasolina.Enabled = True
            Me.txtPedidoGasolina.Text = If(_salida Is Nothing, String.Empty, _salida.Pedido)
            Me.btnPedidoBuscar.Enabled = True
        Else
            btnPedidoBuscar.Enabled = False
            _utils.LimpiaDesactiva(Me.txtPedidoGasolina)
        End If

    End Sub
    ''' <summary>
    ''' Copies the editable fields into _salida. Both odometer texts are parsed first, so a bad
    ''' value leaves the model untouched. For example, "1500" and "abc" parse the first reading,
    ''' fail on the second, show the warning for KILOMETRAJE AL REGRESAR and exit.
    ''' </summary>
    Private Sub GuardaModelo()

        If _salida Is Nothing Then Exit Sub

        Dim xTxtKmInicio = _utils.ObtenValor(Me.txtKmAntes)
        Dim xTxtKmFinal = _utils.ObtenValor(Me.txtKmFinal)


        Dim xCiOdometroInicio As Decimal = 0.0
        Dim xCiOdometroFinal As Decimal = 0.0

        ' Decimal.TryParse uses the current culture's number format.
        If Not Decimal.TryParse(xTxtKmInicio, xCiOdometroInicio) Then

            _utils.MuestraMensajeAdvertencia(String.Format(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("TD_DECIMAL"), "KILOMETRAJE PREVIO"), "Error (Guardar)")
            Exit Sub

        End If

        If Not Decimal.TryParse(xTxtKmFinal, xCiOdometroFinal) Then

            _utils.MuestraMensajeAdvertencia(String.Format(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("TD_DECIMAL"), "KILOMETRAJE AL REGRESAR"), "Error (Guardar)")
            Exit Sub

        End If

        Me._salida.KmPrevio = xCiOdometroInicio
        Me._salida.KmFinal = xCiOdometroFinal
        Me._salida.UsoPedidoGasolina = Me.cbxUsoPedidoGasolina.Checked
        Me._salida.Pedido = _utils.ObtenValor(Me.txtPedidoGasolina)
        Me._salida.HoraSalida = _utils.ObtenValor(Me.txtHoraInicio)
        Me._salida.FechaLlegada = Me.dtFechaRegreso.Value
        Me._salida.HoraLlegada = _utils.ObtenValor(Me.txtHoraRetorno)

    End Sub
    ''' <summary>
    ''' GuardaModelo only warns and returns on a parse failure, without telling the caller. The same
    ''' parse is therefore repeated here so the controller is never sent readings that were not
    ''' saved into the model.
    ''' </summary>
    Public Sub OcurreSalida()

        If _salida Is Nothing Then Exit Sub

        GuardaModelo()

        ' Passing Nothing discards the parsed value; only whether parsing succeeds matters here.
        If Not Decimal.TryParse(_utils.ObtenValor(Me.txtKmAntes), Nothing) OrElse Not Decimal.TryParse(_utils.ObtenValor(Me.txtKmFinal), Nothing) Then Exit Sub

        Dim resultado = False
        Dim msg As String = String.Empty

        Try
            ' msg is passed to the controller and then shown together with the returned flag. An
            ' exception shows its message as a warning instead.
            resultado = _controller.RegistraOcurrioSalida(_salida, Glb_Usuario, msg)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Indicar salida)")
            Exit Sub
        End Try

        _utils.MuestraMensaje(msg, "Indicar salida", resultado)

    End Sub
    ''' <summary>
    ''' Same flow as OcurreSalida, but the user confirms first. Answering No returns before
    ''' GuardaModelo, so the model is not touched.
    ''' </summary>
    Public Sub OcurreRetorno()

        If _salida Is Nothing Then Exit Sub

        If _utils.MsgDialogYesNo(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("PREGUNTA_RETORNO"), "Indicar retorno") = vbNo Then
            Exit Sub
        End If

        GuardaModelo()

        If Not Decimal.TryParse(_utils.ObtenValor(Me.txtKmAntes), Nothing) OrElse Not Decimal.TryParse(_utils.ObtenValor(Me.txtKmFinal), Nothing) Then Exit Sub

        Dim resultado = False
        Dim msg As String = String.Empty

        Try
            resultado = _controller.RegistraOcurrioRetorno(_salida, Glb_Usuario, msg)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Indicar retorno)")
            Exit Sub
        End Try

        _utils.MuestraMensaje(msg, "Indicar retorno", resultado)

    End Sub
    ''' <summary>
    ''' Reports a problem with the selected invoice. This is allowed only while the trip is
    ''' underway: it has departed and has not returned yet.
    ''' </summary>
    Public Sub ImposibleEntregar()

        If Me.dgvFacturas.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error (Reportar problema entrega)")
            Exit Sub
        End If

        ' Loads the trip again from the controller instead of using _salida. The departure and
        ' return flags are then the stored ones, not those read when the form opened.
        Dim salida = _controller.SalidaCarga(_idSalida)

        If Not salida.OcurreSalida Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("SALIDA_NOSALIO"), "Error (Reportar problema entrega)")
            Exit Sub
        End If

        If salida.OcurreRetorno Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("SALIDA_OCURETORNO"), "Error (Reportar problema entrega)")
            Exit Sub
        End If

        ' The operator combo is enabled only while ObtenValor reads it, then disabled again so the
        ' user still cannot change it.
        Me.cbOperador.Enabled = True
        Dim Operador = _utils.ObtenValor(Me.cbOperador)
        Me.cbOperador.Enabled = False

        Dim Factura = Me.dgvFacturas.SelectedRows.Item(0).Cells("DgvEntregaFactura").Value.ToString
        Dim frmReporta As New frmFacturaReportarProblema(Factura, Operador)
        frmReporta.ShowDialog()

    End Sub
    ''' <summary>
    ''' Requires a selected invoice whose retraso flag is true. It passes invoice, seller, customer
    ''' and destination from that row to the delay-reason dialog.
    ''' </summary>
    Public Sub CargaMotivoEntregaRetraso()

        If Me.dgvFacturas.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error (Reportar motivo retardo)")
            Exit Sub
        End If

        If Not CBool(Me.dgvFacturas.SelectedRows.Item(0).Cells("DgvEntregaRetraso").Value) Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("SALIDA_FACT_NORETR"), "Error (Reportar motivo retardo)")
            Exit Sub
        End If

        Dim factura = CStr(Me.dgvFacturas.SelectedRows.Item(0).Cells("DgvEntregaFactura").Value)
        Dim vendedor = CStr(Me.dgvFacturas.SelectedRows.Item(0).Cells("DgvEntregaVendedor").Value)
        Dim cliente = CStr(Me.dgvFacturas.SelectedRows.Item(0).Cells("DgvEntregaCliente").Value)
        Dim destino = CStr(Me.dgvFacturas.SelectedRows.Item(0).Cells("DgvEntregaDestino").Value)

        Dim FORM As New frmSalidasIndicarMotivoRetardo(factura, vendedor, cliente, destino)
        FORM.ShowDialog()

    End Sub
    ''' <summary>
    ''' Gets the trip's GeoJSON from the controller using the loaded IdSalida and shows it in a
    ''' modal map form.
    ''' </summary>
    Private Sub CargaMapa()
        Dim Mapa = _controller.SalidaGeoJson(_salida.IdSalida)
        Dim frmMapa As New frmMapa(Mapa)
        frmMapa.ShowDialog()
    End Sub

    Private Sub btnVerMapa_Click(sender As Object, e As EventArgs) Handles btnVerMapa.Click
        CargaMapa()
    End Sub

    Private Sub tlpPrincipal_Paint(sender As Object, e As PaintEventArgs) Handles tlpPrincipal.Paint

    End Sub

    Private Sub btnPedidoBuscar_Click(sender As Object, e As EventArgs) Handles btnPedidoBuscar.Click
        CatalogoPedidosAbre()
    End Sub
    ''' <summary>
    ''' Opens the generic search dialog and supplies all its behaviour through six event handlers,
    ''' which the dialog raises as the user works in it.
    ''' </summary>
    Private Sub CatalogoPedidosAbre()

        Dim frmBuscar As New frmBusquedaRegRep()

        AddHandler frmBuscar.PersonalizaForma, AddressOf PedidosPersonalizaForma
        AddHandler frmBuscar.Buscar, AddressOf PedidosBuscar
        AddHandler frmBuscar.Aceptar, AddressOf PedidosAceptar
        AddHandler frmBuscar.Cancelar, AddressOf PedidosCancelar
        AddHandler frmBuscar.Cerrar, AddressOf PedidosCerrar
        AddHandler frmBuscar.FiltroUnoCambio, AddressOf PedidosFiltroUnoCambio

        frmBuscar.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmBuscar.Dispose()

    End Sub
    ''' <summary>
    ''' Sets the dialog's labels and hides the third filter. It fills filter one with branches and
    ''' clears filter two, which PedidosFiltroUnoCambio fills once a branch is chosen.
    ''' </summary>
    Private Sub PedidosPersonalizaForma(ByRef grid As DataGridView, ByRef filtro1 As ComboBox, ByRef lblFiltro1 As Label, ByRef filtro2 As ComboBox, ByRef lblFiltro2 As Label, ByRef filtro3 As ComboBox, ByRef lblFiltro3 As Label, ByRef txtSugerencia As TextBox, ByRef lblSugerencia As Label)

        lblFiltro1.Text = "Sucursal:"
        lblFiltro2.Text = "Solicita:"
        lblSugerencia.Text = "Concepto:"

        _utils.LimpiaActiva(txtSugerencia)
        filtro3.Visible = False
        lblFiltro3.Visible = False

        Dim TAlmacenes = _catalogo.Catalogo(Glb_Usuario, RegistroReparto.CatalogosRegistroReparto.SucursalesCombo, Glb_Id_Empresa)

        _utils.LimpiaActiva(filtro2)
        _utils.BindCombobox(filtro1, TAlmacenes)

    End Sub
    ''' <summary>
    ''' A concept longer than 100 characters is rejected before querying. For example, 101
    ''' characters shows EXCEDE_LONG with "CONCEPTO" and "100", and the grid keeps its previous
    ''' results.
    ''' </summary>
    Private Sub PedidosBuscar(ByRef filtro1 As ComboBox, ByRef filtro2 As ComboBox, ByRef filtro3 As ComboBox, ByRef txtSugerencia As TextBox, ByRef grid As DataGridView)

        Dim Concepto = _utils.ObtenValor(txtSugerencia)

        If Concepto.Length > 100 Then
            _utils.MuestraMensajeAdvertencia(String.Format(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("EXCEDE_LONG"), "CONCEPTO", "100"), "Error (Búsqueda)")
            Exit Sub
        End If

        Dim iAlmacen = _utils.ObtenValor(filtro1)
        Dim iSolicita = _utils.ObtenValor(filtro2)

        Dim DtCatalogo As DataTable = Nothing
        Try
            DtCatalogo = _catalogo.Catalogo(Glb_Usuario, RegistroReparto.CatalogosRegistroReparto.Pedidos, iAlmacen, iSolicita, String.Empty, Concepto)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Búsqueda)")
            ' On a failed query, the grid is bound to Nothing below, which clears any previous
            ' results.
            DtCatalogo = Nothing
        End Try

        _utils.ConfiguraGrid(grid, True)
        grid.DataSource = DtCatalogo
        _utils.ReadOnlyGrid(grid, True)

    End Sub
    ''' <summary>
    ''' Takes the first cell of the selected row as the order id, writes it to the fuel-order field
    ''' and closes the dialog. With no selection, the dialog stays open and shows a warning.
    ''' </summary>
    Private Sub PedidosAceptar(ByRef grid As DataGridView, ByRef sender As frmBusquedaRegRep)

        If grid.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error (Aceptar)")
            Exit Sub
        End If

        Dim Id = grid.SelectedRows.Item(0).Cells(0).Value.ToString

        Me.txtPedidoGasolina.Text = Id

        sender.Close()

    End Sub
    Private Sub PedidosCancelar(ByRef sender As frmBusquedaRegRep)
        sender.Close()
    End Sub
    ''' <summary>
    ''' Detaches the same six handlers attached in CatalogoPedidosAbre, so the dialog no longer
    ''' holds references to this form.
    ''' </summary>
    Private Sub PedidosCerrar(ByRef sender As frmBusquedaRegRep)

        RemoveHandler sender.PersonalizaForma, AddressOf PedidosPersonalizaForma
        RemoveHandler sender.Buscar, AddressOf PedidosBuscar
        RemoveHandler sender.Aceptar, AddressOf PedidosAceptar
        RemoveHandler sender.Cancelar, AddressOf PedidosCancelar
        RemoveHandler sender.Cerrar, AddressOf PedidosCerrar
        RemoveHandler sender.FiltroUnoCambio, AddressOf PedidosFiltroUnoCambio

    End Sub
    Private Sub PedidosFiltroUnoCambio(ByRef filtro1 As ComboBox, ByRef lblFiltro1 As Label, ByRef filtro2 As ComboBox, ByRef lblFiltro2 As Label)

        Dim iAlmacen = _utils.ObtenValor(filtro1)

        ' The value "-01" in the branch filter clears the requester combo instead of querying
        ' requesters for it.
        If iAlmacen.Equals("-01") Then
            _utils.LimpiaActiva(filtro2)
            Exit Sub
        End If

        Dim DtCatalogo = _catalogo.Catalogo(Glb_Usuario, RegistroReparto.CatalogosRegistroReparto.ComboSolicita, Glb_Id_Empresa, iAlmacen)

        _utils.BindCombobox(filtro2, DtCatalogo)

    End Sub
    ''' <summary>
    ''' Sizes the expense search dialog to half the primary screen; for example, 1920 by 1080 gives
    ''' 960 wide and 540 high. Seleccionado is handled only while the dialog is open.
    ''' </summary>
    Private Sub BuscaGastos()

        Dim frmBusca As New frmBuscaGasto()

        frmBusca.Height = CInt(Screen.PrimaryScreen.Bounds.Height * 0.5)
        frmBusca.Width = CInt(Screen.PrimaryScreen.Bounds.Width * 0.5)

        AddHandler frmBusca.Seleccionado, AddressOf GastoSeleccionado
        frmBusca.ShowDialog()
        RemoveHandler frmBusca.Seleccionado, AddressOf GastoSeleccionado
        frmBusca.Dispose()
    End Sub
    ''' <summary>
    ''' Only fills the id box. The expense is added to the trip when the user presses the add
    ''' button.
    ''' </summary>
    Private Sub GastoSeleccionado(ByRef idGasto As String)
        Me.txtIdSolicitud.Text = idGasto
    End Sub
    ''' <summary>
    ''' Loads the expense whose id is in txtIdSolicitud. If GastoCarga throws, a warning is shown
    ''' and nothing is added; otherwise the expense is appended to the trip and the grid is rebuilt.
    ''' </summary>
    Private Sub AnadeGasto()

        Dim idGasto = _utils.ObtenValor(Me.txtIdSolicitud)
        Dim Gasto As RegistroReparto.Salida.SalidaGasto

        Try
            Gasto = _controller.GastoCarga(idGasto)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Carga gasto)")
            Exit Sub
        End Try

        _salida.GastoAnade(Gasto)
        BindGridGastos()

    End Sub
    ''' <summary>
    ''' Removes from the trip the expense whose id is in the solicitud column of the first selected
    ''' row, then rebuilds the grid.
    ''' </summary>
    Private Sub EliminaGasto()

        Dim idGasto = String.Empty

        If Me.dgvGastosViaje.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error (Búsqueda)")
            Exit Sub
        End If

        idGasto = Me.dgvGastosViaje.SelectedRows(0).Cells("DgvGastosSolicitud").Value.ToString

        _salida.GastoRemueve(idGasto)
        BindGridGastos()

    End Sub
#End Region


#Region "Eventos"
    Private Sub btnBuscarGasto_Click(sender As Object, e As EventArgs) Handles btnBuscarGasto.Click
        BuscaGastos()
    End Sub
    Private Sub btnAnadirGasto_Click(sender As Object, e As EventArgs) Handles btnAnadirGasto.Click
        AnadeGasto()
    End Sub
    Private Sub btnEliminarGasto_Click(sender As Object, e As EventArgs) Handles btnEliminarGasto.Click
        EliminaGasto()
    End Sub
#End Region

    ''' <summary>
    ''' Rows whose retraso cell is true get the system Info background, so delayed deliveries stand
    ''' out in the invoice grid.
    ''' </summary>
    Private Sub dgvFacturas_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles dgvFacturas.RowPrePaint
        If CBool(Me.dgvFacturas.Rows.Item(e.RowIndex).Cells("DgvEntregaRetraso").Value) Then
            Me.dgvFacturas.Rows.Item(e.RowIndex).DefaultCellStyle.BackColor = Color.FromName("Info")
        End If
    End Sub
End Class
