Imports calvaTix.RegistroReparto.Configuracion
Imports calvaTix.RegistroReparto.Reparto.Helpers

''' <summary>
''' Adds a measure (New()) or changes one (New(renglon)): its name, its description and whether
''' it is always included and may be converted. It closes once the measure is stored.
''' </summary>
Public Class frmConfiguracionDimensiones
    Private ReadOnly _controller As New ConfiguracionController
    Private ReadOnly _utils As New RegistroReparto.Utils
    Private ReadOnly _medida As New Medida

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(renglon As String)
        Me.New()
        _medida = _controller.MedidaCarga(renglon)
        Text = "Modificar medida"
        txtNombre.Text = _medida.Nombre
        txtDescripcion.Text = _medida.Descripcion
        cbxIncluirSiempre.Checked = _medida.IncluirSiempre
        cbxPuedeConversion.Checked = _medida.PuedeConversion
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim nombre As String = _utils.ObtenValor(txtNombre)
        If nombre.Length = 0 Then
            _utils.MuestraMensajeAdvertencia(String.Format(Mensajes.ObtenerMensaje("CAMPO_REQUERIDO"), "NOMBRE"), "Error (Guardar medida)")
            Return
        End If
        _medida.Nombre = nombre
        _medida.Descripcion = _utils.ObtenValor(txtDescripcion)
        _medida.IncluirSiempre = cbxIncluirSiempre.Checked
        _medida.PuedeConversion = cbxPuedeConversion.Checked
        Dim mensaje As String = String.Empty
        Dim ok As Boolean = False
        Try
            ok = _controller.MedidaGuarda(_medida, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Guardar medida)")
            Return
        End Try
        _utils.MuestraMensaje(mensaje, "Guardar medida", ok)
        If ok Then Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

End Class
