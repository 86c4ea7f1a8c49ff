''' <summary>
''' An invoice of an exit on the road that could not be delivered: the operator gives the reason.
''' </summary>
Public Class frmFacturaReportarProblema

    Private _factura As String
    Private _operador As String

    Public Sub New(factura As String, operador As String)
        InitializeComponent()
        _factura = factura
        _operador = operador
        lblFactura.Text = "Factura: " & factura
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        If Reporta(1, _factura, _operador, txtMotivo, "Reportar problema entrega") Then Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the motive of an invoice (opcion 1: not delivered; 2: delivered late) and says how it
    ''' went; an empty motive is asked for.
    ''' </summary>
    Friend Shared Function Reporta(opcion As Integer, factura As String, operador As String, txtMotivo As TextBox, titulo As String) As Boolean
        Dim utils As New RegistroReparto.Utils
        Dim motivo = utils.ObtenValor(txtMotivo)
        If motivo = String.Empty Then
            utils.MuestraMensajeAdvertencia(String.Format(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("CAMPO_REQUERIDO"), "MOTIVO"), "Error (" & titulo & ")")
            Return False
        End If
        Dim mensaje As String = String.Empty
        Dim resultado As Boolean
        Try
            resultado = New RegistroReparto.Salida.SalidaController().FacturaReporta(opcion, factura, operador, motivo, mensaje)
        Catch ex As Exception
            utils.MuestraMensajeAdvertencia(ex.Message, "Error (" & titulo & ")")
            Return False
        End Try
        utils.MuestraMensaje(mensaje, titulo, resultado)
        Return resultado
    End Function

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
