''' <summary>
''' An invoice of an exit on the road that could not be delivered: the operator gives the reason.
''' </summary>
Public Class frmFacturaReportarProblema

    Private _utils As New RegistroReparto.Utils
    Private _controller As New RegistroReparto.Salida.SalidaController
    Private _factura As String
    Private _operador As String

    Public Sub New(factura As String, operador As String)
        InitializeComponent()
        _factura = factura
        _operador = operador
        lblFactura.Text = "Factura: " & factura
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim motivo = _utils.ObtenValor(txtMotivo)
        If motivo = String.Empty Then
            _utils.MuestraMensajeAdvertencia(String.Format(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("CAMPO_REQUERIDO"), "MOTIVO"), "Error (Reportar problema entrega)")
            Exit Sub
        End If
        Dim mensaje As String = String.Empty
        Dim resultado As Boolean
        Try
            resultado = _controller.FacturaReporta(1, _factura, _operador, motivo, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Reportar problema entrega)")
            Exit Sub
        End Try
        _utils.MuestraMensaje(mensaje, "Reportar problema entrega", resultado)
        If resultado Then Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
