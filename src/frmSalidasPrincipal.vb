' Hosts three child forms in three tabs (index, detail, and new/edit) and sends the toolbar
' buttons to whichever child currently holds each tab. OnLoad builds each child, then sets which
' buttons are enabled for the selected tab, then applies the user's permissions. Viewing or
' editing a selected row replaces the detail or manual child with a new instance built for that
' id, after disposing the old one. Tab changes only set the buttons' Enabled, while permissions
' set their Visible.
Imports calvaTix.RegistroReparto.Reparto.Helpers

Public Class frmSalidasPrincipal

    Private _frmIndice As frmSalidasIndice
    Private _frmDetalle As frmSalidasDetalle
    Private _frmSalidasNueva As frmSalidasNueva
    Private _utils As RegistroReparto.Utils

    Public Sub New()
        InitializeComponent()
        _utils = New RegistroReparto.Utils
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        _frmIndice = New frmSalidasIndice
        ' FormateoForma must run before Controls.Add, because WinForms rejects a top-level form as
        ' a child control.
        FormateoForma(_frmIndice)
        Me.TabIndice.Controls.Add(_frmIndice)
        _frmIndice.Show()

        _frmDetalle = New frmSalidasDetalle
        FormateoForma(_frmDetalle)
        Me.TabDetalle.Controls.Add(_frmDetalle)
        _frmDetalle.Show()

        _frmSalidasNueva = New frmSalidasNueva
        FormateoForma(_frmSalidasNueva)
        Me.TabManual.Controls.Add(_frmSalidasNueva)
        _frmSalidasNueva.Show()
        ' Calls the handler directly with Nothing arguments, which it ignores, so the buttons
        ' match the first selected tab before any user switch.
        Me.TabControl1_SelectedIndexChanged(Nothing, Nothing)
        Me.PersonalizarForma()
        ' Permissions only change the buttons' Visible and tab changes only change Enabled, so switching tabs
        ' never brings back a hidden button.
        Me.VerificaPermisosAgregarSalidas()
    End Sub
    Private Sub VerificaPermisosAgregarSalidas()
        If Conexiones.ChecaPermisoDeUsuario(NetVariables.Glb_Usuario, "EDITAR_SALIDAS") Then
            Me.btnModificar.Visible = True
            Me.btnNuevaSalida.Visible = True
            Me.btnReabrirSalida.Visible = True
            Me.TabManual.Visible = True
            Return
        End If
        Me.btnModificar.Visible = False
        Me.btnNuevaSalida.Visible = False
        Me.btnReabrirSalida.Visible = False
        ' Without the permission, the manual tab is taken out of the tab strip, and its three
        ' buttons are hidden.
        Me.TabControl1.TabPages.Remove(Me.TabManual)
    End Sub
    Private Sub FormateoForma(ByRef frm As Form)
        frm.TopLevel = False
        frm.Dock = DockStyle.Fill
    End Sub

    Private Sub btnRefrescar_Click(sender As Object, e As EventArgs) Handles btnRefrescar.Click
        _frmIndice.Buscar()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Matching relies on each page's TabIndex equalling its position in the tab strip.
        If Me.TabControl1.SelectedIndex = Me.TabIndice.TabIndex Then
            Me.AccionesIndice(True)
            Me.AccionesDetalle(False)
            Return
        End If
        If Me.TabControl1.SelectedIndex = Me.TabDetalle.TabIndex Then
            Me.AccionesIndice(False)
            Me.AccionesDetalle(True)
            Return
        End If
        ' On the manual tab both groups are disabled; btnNuevaSalida and btnReabrirSalida belong
        ' to neither group, so they stay enabled on every tab.
        If Me.TabControl1.SelectedIndex = Me.TabManual.TabIndex Then
            Me.AccionesIndice(False)
            Me.AccionesDetalle(False)
        End If
    End Sub

    Private Sub AccionesIndice(activo As Boolean)
        Me.btnVerDetalle.Enabled = activo
        Me.btnRefrescar.Enabled = activo
        Me.btnModificar.Enabled = activo
    End Sub
    Private Sub AccionesDetalle(activo As Boolean)
        Me.btnMarcarSalidaOcurre.Enabled = activo
        Me.btnMarcarSalidaOcurre.Enabled = activo
        Me.btnImposibleEntregar.Enabled = activo
        Me.btnMarcarSalidaRegreso.Enabled = activo
        Me.btnMotivoRetardo.Enabled = activo
    End Sub
    Private Sub PersonalizarForma()
        ' Users holding REPARTO_CERRAR_SALIDA get btnMarcarSalidaOcurre hidden.
        If Conexiones.ChecaPermisoDeUsuario(NetVariables.Glb_Usuario, "REPARTO_CERRAR_SALIDA") Then
            Me.btnMarcarSalidaOcurre.Visible = False
        End If
    End Sub

    Private Sub btnVerDetalle_Click(sender As Object, e As EventArgs) Handles btnVerDetalle.Click
        Dim idSalida As String = _frmIndice.IdSeleccionada
        ' A blank or whitespace id shows a warning and leaves the current detail and tab
        ' untouched.
        If String.IsNullOrWhiteSpace(idSalida) Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error (Muestra)")
            Return
        End If
        ' The old detail is held until the new one exists, then removed and disposed, since
        ' Controls.Clear does not dispose what it removes.
        Dim anterior As frmSalidasDetalle = _frmDetalle
        _frmDetalle = New frmSalidasDetalle(idSalida)
        TabDetalle.Controls.Clear()
        If anterior IsNot Nothing Then anterior.Dispose()
        FormateoForma(_frmDetalle)
        TabDetalle.Controls.Add(_frmDetalle)
        _frmDetalle.Show()
        TabControl1.SelectedTab = TabDetalle
    End Sub

    Private Sub btnMarcarSalidaOcurre_Click(sender As Object, e As EventArgs) Handles btnMarcarSalidaOcurre.Click
        ' Detail actions go to whatever _frmDetalle is now, which is the parameterless instance
        ' from OnLoad until a row has been viewed.
        _frmDetalle.OcurreSalida()
    End Sub

    Private Sub btnMarcarSalidaRegreso_Click(sender As Object, e As EventArgs) Handles btnMarcarSalidaRegreso.Click
        _frmDetalle.OcurreRetorno()
    End Sub

    Private Sub btnImposibleEntregar_Click(sender As Object, e As EventArgs) Handles btnImposibleEntregar.Click
        _frmDetalle.ImposibleEntregar()
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub btnMotivoRetardo_Click(sender As Object, e As EventArgs) Handles btnMotivoRetardo.Click
        _frmDetalle.CargaMotivoEntregaRetraso()
    End Sub

    Private Sub btnReabrir_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub btnNuevaSalida_Click(sender As Object, e As EventArgs) Handles btnNuevaSalida.Click
        ' Always a fresh blank form; any input in the previous instance is dropped with its
        ' Dispose.
        Me.TabManual.Controls.Clear()
        If _frmSalidasNueva IsNot Nothing Then _frmSalidasNueva.Dispose()
        _frmSalidasNueva = New frmSalidasNueva
        FormateoForma(_frmSalidasNueva)
        Me.TabManual.Controls.Add(_frmSalidasNueva)
        _frmSalidasNueva.Show()
        Me.TabControl1.SelectedTab = Me.TabManual
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        Dim IdSalida As String = _frmIndice.IdSeleccionada
        ' A blank id does nothing here, with no warning, unlike btnVerDetalle.
        If Not String.IsNullOrWhiteSpace(IdSalida) Then
            Me.TabManual.Controls.Clear()
            If _frmSalidasNueva IsNot Nothing Then _frmSalidasNueva.Dispose()
            ' The id constructor opens the selected record for editing in the same tab the
            ' new-record form uses, so the two share one slot.
            _frmSalidasNueva = New frmSalidasNueva(IdSalida)
            FormateoForma(_frmSalidasNueva)
            Me.TabManual.Controls.Add(_frmSalidasNueva)
            _frmSalidasNueva.Show()
            Me.TabControl1.SelectedTab = Me.TabManual
        End If
    End Sub

    Private Sub btnReabrirSalida_Click(sender As Object, e As EventArgs) Handles btnReabrirSalida.Click
        Dim IdSalida As String = _frmIndice.IdSeleccionada
        If Not String.IsNullOrWhiteSpace(IdSalida) Then
            ' The id only gates the call; ReabrirSalida receives no argument.
            _frmIndice.ReabrirSalida()
        End If
    End Sub
End Class
