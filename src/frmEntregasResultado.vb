''' <summary>
''' The routes of a request as the optimiser left them: its deliveries and the request's status.
''' CreaSalida makes today's exit of those deliveries. Hosted by frmEntregasPrincipal.
''' </summary>
Public Class frmEntregasResultado

    Private _utils As New RegistroReparto.Utils
    Private _controller As New RegistroReparto.Salida.SalidaController
    Private _optimizacion As New RegistroReparto.Optimizacion.OptimizacionRepo
    ''' <summary>
    ''' This field is never Nothing after the constructor, so the comparison in OnLoad always
    ''' compares two strings.
    ''' </summary>
    Private _idSolicitud As String

    Public Sub New(idSolicitud As String)
        InitializeComponent()
        ' If turns a Nothing argument into an empty string.
        _idSolicitud = If(idSolicitud, String.Empty)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        _utils.ConfiguraGrid(dgvResultado, True)
        Dim ds As DataSet
        Try
            ds = _optimizacion.SolicitudDiariaCarga(Glb_Id_Empresa, Glb_Id_Sucursal, Date.Today)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Carga rutas)")
            Exit Sub
        End Try
        ' The grid is filled only when today's request is the one this form was opened for. For
        ' example, if it was opened with an id other than today's, the label says there is no
        ' active request and the grid stays unbound.
        If ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Rows(0)("idsolicitud").ToString() = _idSolicitud Then
            lblSolicitud.Text = String.Format("Solicitud {0}  Estatus {1}", _idSolicitud, ds.Tables(0).Rows(0)("estatus"))
            dgvResultado.DataSource = ds.Tables(1)
        Else
            lblSolicitud.Text = "Sin solicitud activa"
        End If
        ' The grid is made read-only after binding, in both branches. A failed load exits earlier
        ' and skips this step.
        _utils.ReadOnlyGrid(dgvResultado, True)
    End Sub

    Public Sub CreaSalida()
        Dim mensaje As String = String.Empty
        Dim resultado As Boolean
        Try
            ' This uses the id given to the constructor even when OnLoad found no matching
            ' request.
            resultado = _controller.SalidaSolicitudCrea(_idSolicitud, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Crear salida)")
            Exit Sub
        End Try
        _utils.MuestraMensaje(mensaje, "Crear salida", resultado)
    End Sub

End Class
