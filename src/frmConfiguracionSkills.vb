Imports calvaTix.RegistroReparto.Configuracion
Imports calvaTix.RegistroReparto.Reparto.Helpers

''' <summary>
''' Adds a skill (New()) or changes one (New(renglon)): its name and description. It closes once
''' the skill is stored.
''' </summary>
Public Class frmConfiguracionSkills
    Private ReadOnly _controller As New ConfiguracionController
    Private ReadOnly _utils As New RegistroReparto.Utils
    Private ReadOnly _skill As New Skill

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(renglon As String)
        Me.New()
        _skill = _controller.SkillCarga(renglon)
        Text = "Modificar skill"
        txtNombre.Text = _skill.Nombre
        txtDescripcion.Text = _skill.Descripcion
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim nombre As String = _utils.ObtenValor(txtNombre)
        If nombre.Length = 0 Then
            _utils.MuestraMensajeAdvertencia(String.Format(Mensajes.ObtenerMensaje("CAMPO_REQUERIDO"), "NOMBRE"), "Error (Guardar skill)")
            Return
        End If
        _skill.Nombre = nombre
        _skill.Descripcion = _utils.ObtenValor(txtDescripcion)
        Dim mensaje As String = String.Empty
        Dim ok As Boolean = False
        Try
            ok = _controller.SkillGuarda(_skill, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Guardar skill)")
            Return
        End Try
        _utils.MuestraMensaje(mensaje, "Guardar skill", ok)
        If ok Then Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

End Class
