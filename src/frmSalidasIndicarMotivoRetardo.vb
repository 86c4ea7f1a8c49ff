''' <summary>The reason a late invoice was delivered late, with the invoice's seller, customer and destination.</summary>
Public Class frmSalidasIndicarMotivoRetardo

    Private _utils As New RegistroReparto.Utils
    Private _controller As New RegistroReparto.Salida.SalidaController
    Private _factura As String

    Public Sub New(factura As String, vendedor As String, cliente As String, destino As String)
        InitializeComponent()
        _factura = factura
        lblFactura.Text = "Factura: " & factura
        lblVendedor.Text = "Vendedor: " & vendedor
        lblCliente.Text = "Cliente: " & cliente
        lblDestino.Text = "Destino: " & destino
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim motivo = _utils.ObtenValor(txtMotivo)
        If motivo = String.Empty Then
            _utils.MuestraMensajeAdvertencia(String.Format(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("CAMPO_REQUERIDO"), "MOTIVO"), "Error (Reportar motivo retardo)")
            Exit Sub
        End If
        Dim mensaje As String = String.Empty
        Dim resultado As Boolean
        Try
            resultado = _controller.FacturaReporta(2, _factura, String.Empty, motivo, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Reportar motivo retardo)")
            Exit Sub
        End Try
        _utils.MuestraMensaje(mensaje, "Reportar motivo retardo", resultado)
        If resultado Then Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
