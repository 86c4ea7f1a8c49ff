' Windows Forms dialog for viewing and editing the delivery configuration of one request: the
' header data, service and setup times, the list of needs (skills) that can be switched on or off,
' and the articles with their quantities for partial delivery. The constructor only stores the
' keys; OnLoad fetches the record through OptimizacionController in Carga, binds both grids and
' then syncs the partial-delivery grid with the checkbox. The loaded record is held in
' _facturaInfo and its article list in _ep; skill toggles and quantity changes act on these, and
' Guarda validates the times, writes them into _facturaInfo and sends it back, closing the form
' only on success.
Imports System.ComponentModel
Imports calvaTix.RegistroReparto
Imports calvaTix.RegistroReparto.Configuracion
Imports calvaTix.RegistroReparto.Factura
Imports calvaTix.RegistroReparto.Optimizacion
Imports calvaTix.RegistroReparto.Reparto
Imports calvaTix.RegistroReparto.Reparto.Helpers

Public Class frmConfiguracionEntregas
    ''' <summary>
    ''' Only keeps the delivery number and request id; nothing is loaded until OnLoad, once the
    ''' controls created by InitializeComponent exist.
    ''' </summary>
    Sub New(entrega As Integer, idSolicitud As String)

        InitializeComponent()
        _entrega = entrega
        _idSolicitud = idSolicitud
        _utils = New Utils()
        _controller = New OptimizacionController()
    End Sub

    Private _entrega As Integer
    Private _idSolicitud As String

    Private _utils As Utils
    Private _controller As OptimizacionController

    Private _facturaInfo As FacturaRepartoConfiguracion

    ''' <summary>
    ''' Taken from the loaded record's Articulos in Carga, so it is the record's own list; the
    ''' checkbox logic resets quantities on it directly.
    ''' </summary>
    Private _ep As List(Of EntregaParcial)

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        _utils.ConfiguraGrid(dgvSkillsFactura)
        Carga()

        ' Called by hand because setting Checked in Carga raises CheckedChanged only when the
        ' value changes, and at that moment _ep is not yet assigned; this call applies the loaded
        ' state to the grid either way.
        cbxEntregasParciales_CheckedChanged(Nothing, Nothing)
    End Sub

    Sub Carga()
        Dim oRecibo As FacturaRepartoConfiguracion = Nothing
        Try
            oRecibo = _controller.SolicitudDiariaCargaConfiguracion(_idSolicitud, _entrega)
        Catch ex As System.Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Carga info)")
            ' The form closes on a load failure; the Return keeps the rest of Carga from reading a
            ' record that was never loaded.
            Close()
            Return
        End Try

        lblFactura.Text = oRecibo.IdSolicitud
        lblCliente.Text = oRecibo.NombreCliente
        lblDomicilio.Text = oRecibo.Direccion
        txtService.Text = oRecibo.Service
        txtSetup.Text = oRecibo.Setup


        _facturaInfo = oRecibo
        cbxEntregasParciales.Checked = oRecibo.EsEntregaParcial
        _ep = oRecibo.Articulos


        BindGrid(oRecibo)
        BindGridEntregasParciales()
    End Sub

    ''' <summary>
    ''' Rebuilt from the Necesidades list on every call, so ActivaDesactivaSkill uses it to refresh
    ''' the grid after changing a need.
    ''' </summary>
    Private Sub BindGrid(ByRef factura As Factura.FacturaRepartoConfiguracion)
        Dim necesidades = New BindingList(Of Skill)(factura.Necesidades)
        Dim bs As New BindingSource(necesidades, Nothing)

        dgvSkillsFactura.Columns("DgvSkillRen").DataPropertyName = "Renglon"
        dgvSkillsFactura.Columns("DgvSkillNombre").DataPropertyName = "Nombre"
        dgvSkillsFactura.Columns("DgvSkillActivo").DataPropertyName = "Activo"
        dgvSkillsFactura.DataSource = bs
    End Sub

    Private Sub Guarda()
        Dim tmpTiempoDescarga As String = _utils.ObtenValor(txtService)
        Dim tmpTiempoCarga As String = _utils.ObtenValor(txtSetup)

        Dim tmpInt_Setup As Integer = -1
        Dim tmpInt_Service As Integer = -1

        ' TryParse fails on empty text, non-digits or values beyond Integer range, and negatives
        ' are rejected too: "15" passes, "-3" and "" show a warning. The service time is checked
        ' first, and any failure returns before _facturaInfo is touched.
        If Not Integer.TryParse(tmpTiempoDescarga, tmpInt_Service) OrElse tmpInt_Service < 0 Then
            _utils.MuestraMensajeAdvertencia("Error: El dato ingresado en el campo tiempo de descarga no es válido", "Error (Guardar configuración)")
            Return
        End If

        If Not Integer.TryParse(tmpTiempoCarga, tmpInt_Setup) OrElse tmpInt_Setup < 0 Then
            _utils.MuestraMensajeAdvertencia("Error: El dato ingresado en el campo tiempo de carga no es válido", "Error (Guardar configuración)")
            Return
        End If

        Dim _mensaje As String = String.Empty
        Dim _guardado As Boolean = False

        ' Written only after both times are valid, so a rejected entry never leaves half-updated
        ' values in the record.
        _facturaInfo.Setup = tmpInt_Setup
        _facturaInfo.Service = tmpInt_Service
        _facturaInfo.EsEntregaParcial = cbxEntregasParciales.Checked

        Try
            ' The controller returns the success flag and fills _mensaje by reference; if it
            ' throws, _guardado stays False and the form stays open for another attempt.
            _guardado = _controller.SolicitudDiariaConfiguracionActualiza(_facturaInfo, _mensaje)
            _utils.MuestraMensaje(_mensaje, "Guardar configuración", _guardado)
        Catch ex As System.Exception
            _utils.MuestraMensaje(ex.Message, "Error (Guardar configuración)", False)
        End Try

        If _guardado Then
            Me.Close()
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Guarda()
    End Sub

    Private Sub ActivaDesactivaSkill(valor As Boolean)
        If dgvSkillsFactura.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(Mensajes.ObtenerMensaje(""), "Error (Activar/Desactivar  necesidad)")
        Else
            ' The need is located in _facturaInfo by its Renglon value from the first selected
            ' row, not by its grid position.
            Dim renglon = CInt(dgvSkillsFactura.SelectedRows(0).Cells("DgvSkillRen").Value.ToString())
            _facturaInfo.Necesidades.FirstOrDefault(Function(x) x.Renglon = renglon).Activo = valor
            BindGrid(_facturaInfo)
        End If
    End Sub

    Private Sub btnActivarSkill_Click(sender As Object, e As EventArgs) Handles btnActivarSkill.Click
        ActivaDesactivaSkill(True)
    End Sub

    Private Sub btnDesactivarSkill_Click(sender As Object, e As EventArgs) Handles btnDesactivarSkill.Click
        ActivaDesactivaSkill(False)
    End Sub

    Private Sub BindGridEntregasParciales()
        ' Unbinding first lets the columns be reconfigured before the new source is attached.
        dgvEntregasParciales.DataSource = Nothing
        _utils.ConfiguraGrid(dgvEntregasParciales)
        _utils.ReadOnlyGrid(dgvEntregasParciales, True)
        ' Every column is read-only except the programmed quantity, the only value the user edits
        ' here.
        dgvEntregasParciales.Columns("DgvEPCantidadProgramada").ReadOnly = False

        ' With no article list the grid stays unbound and empty.
        If _ep IsNot Nothing Then
            dgvEntregasParciales.Columns("DgvEPIdMovimiento").DataPropertyName = "IdMovimiento"
            dgvEntregasParciales.Columns("DgvEPRenglon").DataPropertyName = "RenglonArticulo"
            dgvEntregasParciales.Columns("DgvEPArticulo").DataPropertyName = "Articulo"
            dgvEntregasParciales.Columns("DgvEPConcepto").DataPropertyName = "Nombre"
            dgvEntregasParciales.Columns("DgvEPCantidadDisponible").DataPropertyName = "CantidadDisponible"
            dgvEntregasParciales.Columns("DgvEPUnidad").DataPropertyName = "Unidad"
            dgvEntregasParciales.Columns("DgvEPCantidadProgramada").DataPropertyName = "CantidadProgramada"

            Dim data As New BindingList(Of EntregaParcial)(_ep)
            Dim bs As New BindingSource(data, Nothing)

            dgvEntregasParciales.DataSource = bs
        End If
    End Sub

    ''' <summary>
    ''' Unchecking means full delivery: each article's programmed quantity becomes its available
    ''' quantity (available 10, programmed 4 becomes 10) and the grid is locked. Checking again does
    ''' not bring back the earlier quantities.
    ''' </summary>
    Private Sub ActivaInactivaEntregasParciales()
        If cbxEntregasParciales.Checked Then
            dgvEntregasParciales.Enabled = True
            dgvEntregasParciales.Columns("DgvEPCantidadProgramada").ReadOnly = False
        Else
            If _ep IsNot Nothing Then
                For i As Integer = 0 To _ep.Count - 1
                    _ep(i).CantidadProgramada = _ep(i).CantidadDisponible
                Next
            End If

            dgvEntregasParciales.Enabled = False
            dgvEntregasParciales.Columns("DgvEPCantidadProgramada").ReadOnly = True
        End If
    End Sub

    Private Sub cbxEntregasParciales_CheckedChanged(sender As Object, e As EventArgs) Handles cbxEntregasParciales.CheckedChanged
        ActivaInactivaEntregasParciales()
    End Sub
End Class
