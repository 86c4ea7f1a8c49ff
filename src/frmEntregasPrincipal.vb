' Hosts three child forms, one per tab, and sends a shared toolbar's buttons to the child that
' belongs to the selected tab. Each child is embedded as a non-top-level form that fills its tab
' page. Each tab change disposes the current page contents and builds a fresh child, so child
' state is lost. Before a switch, the Selecting handler stores the active request id from the
' daily-deliveries child. The routes tab then passes that id to its result form.
Imports calvaTix.RegistroReparto.Reparto.Helpers
Public Class frmEntregasPrincipal

    Private _frmAbc As frmEntregasParcialAutorizacion
    Private _frmDiaria As frmEntregasDia
    Private _frmResultado As frmEntregasResultado
    Private _frmVendedor As frmEntregasVendedor
    ''' <summary>
    ''' Set only in TabControl_Selecting while the daily child exists. It keeps the last captured
    ''' value otherwise, so the routes tab reuses it.
    ''' </summary>
    Private _idOptimizacionActiva As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Builds the child for the tab that is selected at load. Passing Nothing works because the
        ' handler never reads sender or e.
        Me.TabControl_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub TabControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl.SelectedIndexChanged

        ' Runs on every tab change. Close is deferred through BeginInvoke so the form is not
        ' closed while still inside this handler or OnLoad.
        If Glb_Id_Empresa <> "EAGLE" Then
            MsgBox(Mensajes.ObtenerMensaje("EMP_NOEAGLE"), MsgBoxStyle.Exclamation, "Error (Carga entregas día)")
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If

        ' Compares the selected index with each page's TabIndex. This relies on each page's
        ' TabIndex matching its position in the tab control.
        If TabControl.SelectedIndex = TabRutas.TabIndex Then
            ' Clears both pages and drops the daily child. The daily-only buttons are disabled in
            ' this branch because their handlers would dereference _frmDiaria.
            LimpiarPagina(TabEntregas)
            LimpiarPagina(TabRutas)
            _frmDiaria = Nothing
            _frmResultado = New frmEntregasResultado(_idOptimizacionActiva)
            _frmResultado.Dock = DockStyle.Fill
            _frmResultado.TopLevel = False
            TabRutas.Controls.Add(_frmResultado)
            _frmResultado.Show()
            btnCalcularRutas.Enabled = False
            btnCrearSalida.Enabled = True
            btnNecesidadesEspeciales.Enabled = False
            btnNuevaOptimizacion.Enabled = False
            btnRefrescar.Enabled = False
        ElseIf TabControl.SelectedIndex = TabEntregas.TabIndex Then
            LimpiarPagina(TabRutas)
            LimpiarPagina(TabEntregas)
            _frmResultado = Nothing
            _frmDiaria = New frmEntregasDia()
            _frmDiaria.Dock = DockStyle.Fill
            _frmDiaria.TopLevel = False
            TabEntregas.Controls.Add(_frmDiaria)
            _frmDiaria.Show()
            btnCalcularRutas.Enabled = True
            btnCrearSalida.Enabled = False
            btnNecesidadesEspeciales.Enabled = True
            btnNuevaOptimizacion.Enabled = True
            btnRefrescar.Enabled = True
        ElseIf TabControl.SelectedIndex = TabEntregasVendedor.TabIndex Then
            'Cargar control entregas por vendedor
            LimpiarPagina(TabEntregasVendedor)
            ' Clears only its own page. Unlike the other two branches, it leaves the other child
            ' forms in place.
            _frmVendedor = Nothing
            _frmVendedor = New frmEntregasVendedor()
            _frmVendedor.Dock = DockStyle.Fill
            _frmVendedor.TopLevel = False
            TabEntregasVendedor.Controls.Add(_frmVendedor)
            _frmVendedor.Show()
            btnCalcularRutas.Enabled = False
            btnCrearSalida.Enabled = True
            btnNecesidadesEspeciales.Enabled = False
            btnNuevaOptimizacion.Enabled = False
            btnRefrescar.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Stops with a message if no movements are selected. Otherwise it passes the branch, seller
    ''' and movement list to a modal summary dialog, which Using disposes afterwards.
    ''' </summary>
    Private Sub CrearSalidaVendedor()
        Dim listMovs As List(Of String) = _frmVendedor.ObtenMovimientos()
        If listMovs.Count = 0 Then
            MsgBox("No se ha seleccionado ningún movimiento", MsgBoxStyle.Exclamation, "Error (Crear salida vendedor)")
            Exit Sub
        End If

        Dim sucursal As String = _frmVendedor.ObtenSucursal()
        Dim vendedor As String = _frmVendedor.ObtenVendedor()

        Using frmResumen As New frmEntregasVendedorSalida(sucursal, vendedor, listMovs)
            frmResumen.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Always removes index 0, because removing a control shifts the rest down. For example, three
    ''' controls take three passes. Disposing also frees the embedded forms.
    ''' </summary>
    Private Sub LimpiarPagina(pagina As TabPage)
        While pagina.Controls.Count > 0
            Dim ctl As Control = pagina.Controls(0)
            pagina.Controls.Remove(ctl)
            ctl.Dispose()
        End While
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Does nothing on the routes tab, where this button is disabled anyway.
    ''' </summary>
    Private Sub btnRefrescar_Click(sender As Object, e As EventArgs) Handles btnRefrescar.Click
        If TabControl.SelectedIndex = TabEntregas.TabIndex Then
            _frmDiaria.Refrescar()
        ElseIf TabControl.SelectedIndex = TabEntregasVendedor.TabIndex Then
            _frmVendedor.Recarga()
        End If

    End Sub

    Private Sub btnCalcularRutas_Click(sender As Object, e As EventArgs) Handles btnCalcularRutas.Click
        _frmDiaria.CalculaRutas()
    End Sub

    Private Sub btnNecesidadesEspeciales_Click(sender As Object, e As EventArgs) Handles btnNecesidadesEspeciales.Click
        _frmDiaria.AbreConfiguracion()
    End Sub

    Private Sub btnNuevaOptimizacion_Click(sender As Object, e As EventArgs) Handles btnNuevaOptimizacion.Click
        _frmDiaria.NuevaOptimizacion()
    End Sub

    Private Sub btnCrearSalida_Click(sender As Object, e As EventArgs) Handles btnCrearSalida.Click
        ' Matches the selected page by Name rather than by index.
        If TabControl.SelectedTab.Name.Equals("TabRutas") Then
            _frmResultado.CreaSalida()
        ElseIf TabControl.SelectedTab.Name.Equals("TabEntregasVendedor") Then
            CrearSalidaVendedor()
        End If

    End Sub

    ''' <summary>
    ''' Selecting fires before the index changes, so _frmDiaria is still the child of the tab being
    ''' left.
    ''' </summary>
    Private Sub TabControl_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl.Selecting
        If _frmDiaria IsNot Nothing Then
            _idOptimizacionActiva = _frmDiaria.ObtenIdSolicitudActiva()
        End If
    End Sub

    Private Sub frmEntregasPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnVerDetalleSolicitud_Click(sender As Object, e As EventArgs)

    End Sub
End Class
