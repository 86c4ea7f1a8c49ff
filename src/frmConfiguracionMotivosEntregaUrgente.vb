Imports calvaTix.RegistroReparto.Configuracion
Imports calvaTix.RegistroReparto.Reparto.Helpers

''' <summary>
''' The text of a new urgent-delivery reason (New()) or of one to change (New(motivo)). It has no
''' buttons: its opener calls Guardar, and learns through ModificacionExitosa that it was stored
''' and through CerrandoForma that the window closed.
''' </summary>
Public Class frmConfiguracionMotivosEntregaUrgente
    Public Event ModificacionExitosa()
    Public Event CerrandoForma()

    Private ReadOnly _controller As New ConfiguracionController
    Private ReadOnly _utils As New RegistroReparto.Utils
    Private ReadOnly _motivo As New MotivoEntregaUrgente

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(motivo As MotivoEntregaUrgente)
        Me.New()
        _motivo = motivo
        Text = "Modificar motivo de entrega urgente"
        txtDescripcion.Text = motivo.Descripcion
    End Sub

    Public Sub Guardar()
        Dim descripcion As String = _utils.ObtenValor(txtDescripcion)
        If descripcion.Length = 0 Then
            _utils.MuestraMensajeAdvertencia(String.Format(Mensajes.ObtenerMensaje("CAMPO_REQUERIDO"), "DESCRIPCIÓN"), "Error (Guardar motivo entrega urgente)")
            Return
        End If
        _motivo.Descripcion = descripcion
        Dim mensaje As String = String.Empty
        Dim ok As Boolean = False
        Try
            ok = _controller.MotivoEntregaGuarda(_motivo, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Guardar motivo entrega urgente)")
            Return
        End Try
        _utils.MuestraMensaje(mensaje, "Guardar motivo entrega urgente", ok)
        If ok Then RaiseEvent ModificacionExitosa()
    End Sub

    Private Sub frmConfiguracionMotivosEntregaUrgente_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent CerrandoForma()
    End Sub

End Class
