Imports calvaTix.RegistroReparto
Imports calvaTix.RegistroReparto.Configuracion
Imports calvaTix.RegistroReparto.Reparto.Helpers

''' <summary>
''' Starts a vehicle's rental (Activar: its start date), closes the open rental (Desactivar: its
''' end date and the purchase order that pays it) or changes a rental (ActualizarInformacion: its
''' dates and, once closed, its purchase order). It raises OperacionExitosa once stored.
''' </summary>
Public Class frmVehiculosRentaCapturaOC
    ''' <summary>
    ''' The chosen value is passed unchanged to the controller's VehiculoRentaPeriodoGuarda, which
    ''' decides what to store for each operation.
    ''' </summary>
    Public Enum OperacionesRenta
        Activar = 1
        Desactivar = 2
        ActualizarInformacion = 3
    End Enum

    ''' <summary>
    ''' Raised before Close, only after the controller reports success, so listeners can refresh
    ''' while the form still exists.
    ''' </summary>
    Public Event OperacionExitosa()

    Private ReadOnly _operacion As OperacionesRenta
    Private ReadOnly _controller As ConfiguracionController
    ''' <summary>
    ''' The rental as loaded. Values whose controls are disabled are sent back from here unchanged.
    ''' </summary>
    Private ReadOnly _renta As VehiculoRentaPeriodo
    Private ReadOnly _utils As New Utils

    ''' <summary>
    ''' Builds a period holding only the vehicle id; every other member takes its type's default.
    ''' </summary>
    Public Sub New(operacion As OperacionesRenta, controller As ConfiguracionController, idVehiculo As Integer)
        Me.New(operacion, New VehiculoRentaPeriodo With {.IdVehiculo = idVehiculo}, controller)
    End Sub

    ''' <summary>
    ''' InitializeComponent runs first, so the controls exist before OnLoad fills them from the
    ''' fields.
    ''' </summary>
    Public Sub New(operacion As OperacionesRenta, renta As VehiculoRentaPeriodo, controller As ConfiguracionController)
        InitializeComponent()
        _operacion = operacion
        _renta = renta
        _controller = controller
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        dtpFechaInicio.Value = _renta.FechaInicioRenta
        ' FechaFinRenta can be empty (the If fallback); an open rental shows today as the proposed
        ' end date.
        dtpFechaFin.Value = If(_renta.FechaFinRenta, Date.Today)
        txtOrdenCompra.Text = _renta.OrdenCompra
        Select Case _operacion
            Case OperacionesRenta.Activar
                Text = "Activar renta"
                dtpFechaFin.Enabled = False
                txtOrdenCompra.Enabled = False
            Case OperacionesRenta.Desactivar
                Text = "Desactivar renta"
                dtpFechaInicio.Enabled = False
            Case OperacionesRenta.ActualizarInformacion
                Text = "Detalle de renta"
                ' When updating, the end date and the purchase order can be edited only for a
                ' rental that has already been closed.
                dtpFechaFin.Enabled = _renta.FechaFinRenta.HasValue
                txtOrdenCompra.Enabled = _renta.FechaFinRenta.HasValue
        End Select
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim ordenCompra As String = _utils.ObtenValor(txtOrdenCompra)
        ' The purchase order is required only when its box is enabled: always for Desactivar, for
        ' a closed rental under ActualizarInformacion, and never for Activar.
        If txtOrdenCompra.Enabled AndAlso ordenCompra.Length = 0 Then
            _utils.MuestraMensajeAdvertencia(String.Format(Mensajes.ObtenerMensaje("CAMPO_REQUERIDO"), "ORDEN DE COMPRA"), "Error (" & Text & ")")
            Return
        End If
        ' Disabled controls send the stored values back. For example, Activar keeps _renta's
        ' FechaFinRenta and OrdenCompra. .Date drops the time part of both pickers.
        Dim periodo As New VehiculoRentaPeriodo With {.IdRenta = _renta.IdRenta, .IdVehiculo = _renta.IdVehiculo,
                                                      .FechaInicioRenta = dtpFechaInicio.Value.Date,
                                                      .FechaFinRenta = If(dtpFechaFin.Enabled, dtpFechaFin.Value.Date, _renta.FechaFinRenta),
                                                      .OrdenCompra = If(txtOrdenCompra.Enabled, ordenCompra, _renta.OrdenCompra)}
        Dim mensaje As String = String.Empty
        Dim ok As Boolean = False
        Try
            ' The controller returns whether the save worked and fills mensaje through its
            ' argument.
            ok = _controller.VehiculoRentaPeriodoGuarda(_operacion, periodo, mensaje)
        Catch ex As Exception
            ' On an exception the form stays open with its values, so the user can try again.
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (" & Text & ")")
            Return
        End Try
        ' The controller's message is shown in either case; on failure the form stays open and
        ' OperacionExitosa is not raised.
        _utils.MuestraMensaje(mensaje, Text, ok)
        If ok Then
            RaiseEvent OperacionExitosa()
            Close()
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

End Class
