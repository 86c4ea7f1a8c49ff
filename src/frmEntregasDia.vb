Imports calvaTix.RegistroReparto.Optimizacion

''' <summary>
''' The day's deliveries of the branch: today's route-optimisation request and the invoices it
''' delivers. Hosted by frmEntregasPrincipal, whose buttons call the public members.
''' </summary>
Public Class frmEntregasDia

    ''' <summary>
    ''' _idSolicitud is set only by Refrescar. It goes back to empty when today has no request, so
    ''' CalculaRutas and the configuration form then get an empty id.
    ''' </summary>
    Private _utils As New RegistroReparto.Utils
    Private _optimizacion As New OptimizacionRepo
    Private _idSolicitud As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        _utils.ConfiguraGrid(dgvEntregas)
        _utils.ReadOnlyGrid(dgvEntregas, True)
        ' The grid is configured and made read-only first, so the table that Refrescar binds shows
        ' with those settings.
        Refrescar()
    End Sub

    Public Sub Refrescar()
        Dim ds As DataSet
        Try
            ' Table 0 holds the header of today's request and Table 1 its deliveries. The grid
            ' binds Table 1 even when Table 0 has no rows.
            ds = _optimizacion.SolicitudDiariaCarga(Glb_Id_Empresa, Glb_Id_Sucursal, Date.Today)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Carga entregas día)")
            ' On failure the label, the id and the grid keep their previous values.
            Exit Sub
        End Try
        If ds.Tables(0).Rows.Count = 0 Then
            _idSolicitud = String.Empty
            lblSolicitud.Text = "Sin solicitud para hoy"
        Else
            ' Only the first header row is read, so any further rows are ignored.
            _idSolicitud = ds.Tables(0).Rows(0)("idsolicitud").ToString()
            lblSolicitud.Text = String.Format("Solicitud {0}  Salida {1}  Estatus {2}", _idSolicitud, ds.Tables(0).Rows(0)("horasalida"), ds.Tables(0).Rows(0)("estatus"))
        End If
        dgvEntregas.DataSource = ds.Tables(1)
    End Sub

    Public Function ObtenIdSolicitudActiva() As String
        Return _idSolicitud
    End Function

    ''' <summary>Hands today's request to the route optimiser (an outside service).</summary>
    Public Sub CalculaRutas()
        Dim mensaje As String = String.Empty
        Dim resultado As Boolean
        Try
            ' The message shown below is mensaje as the call leaves it. The result decides whether
            ' that message is shown as success or failure.
            resultado = _optimizacion.SolicitudOptimizacionEnvia(_idSolicitud, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Calcular rutas)")
            Exit Sub
        End Try
        _utils.MuestraMensaje(mensaje, "Calcular rutas", resultado)
        ' The form reloads only on success, so the label picks up the request's new status.
        If resultado Then Refrescar()
    End Sub

    ''' <summary>The special needs (configuration) of the selected delivery.</summary>
    Public Sub AbreConfiguracion()
        If dgvEntregas.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error (Necesidades especiales)")
            Exit Sub
        End If
        ' Only the first selected row is used when several are selected.
        Dim entrega As Integer = CInt(dgvEntregas.SelectedRows(0).Cells("DgvEntregaEntrega").Value)
        Using frm As New frmConfiguracionEntregas(entrega, _idSolicitud)
            frm.ShowDialog()
        End Using
        ' The form reloads after the dialog closes, whether or not anything was saved.
        Refrescar()
    End Sub

    Public Sub NuevaOptimizacion()
        Using frm As New frmEntregasNueva
            ' Refrescar runs each time the dialog raises SolicitudCreada while it is open. The
            ' handler is removed before the Using block disposes the dialog.
            AddHandler frm.SolicitudCreada, AddressOf Refrescar
            frm.ShowDialog()
            RemoveHandler frm.SolicitudCreada, AddressOf Refrescar
        End Using
    End Sub

End Class
