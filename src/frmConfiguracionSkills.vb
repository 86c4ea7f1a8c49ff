Imports calvaTix.RegistroReparto.Configuracion
Imports calvaTix.RegistroReparto.Reparto.Helpers

''' <summary>
''' Adds a skill (New()) or changes one (New(renglon)): its name and description. It closes once
''' the skill is stored. frmConfiguracionDimensiones is this dialog for a measure.
''' </summary>
Public Class frmConfiguracionSkills
    ''' <summary>
    ''' Protected because frmConfiguracionDimensiones loads and stores its measure through this same
    ''' controller.
    ''' </summary>
    Protected ReadOnly _controller As New ConfiguracionController
    Protected ReadOnly _utils As New RegistroReparto.Utils
    ''' <summary>
    ''' A new dialog stores a fresh Skill. The renglon constructor replaces it with the loaded
    ''' skill, so Guarda changes that record.
    ''' </summary>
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

    ''' <summary>What the dialog stores, as its messages name it.</summary>
    Protected Overridable ReadOnly Property Registro As String
        Get
            Return "skill"
        End Get
    End Property

    ''' <summary>
    ''' Overridden to store a different record. The controller's result decides whether the dialog
    ''' closes, and mensaje carries its text to the user.
    ''' </summary>
    Protected Overridable Function Guarda(nombre As String, descripcion As String, ByRef mensaje As String) As Boolean
        _skill.Nombre = nombre
        _skill.Descripcion = descripcion
        Return _controller.SkillGuarda(_skill, mensaje)
    End Function

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim nombre As String = _utils.ObtenValor(txtNombre)
        If nombre.Length = 0 Then
            ' Captions carry Registro, for example "Error (Guardar skill)" here or "Error (Guardar
            ' medida)" in the measure dialog.
            _utils.MuestraMensajeAdvertencia(String.Format(Mensajes.ObtenerMensaje("CAMPO_REQUERIDO"), "NOMBRE"), "Error (Guardar " & Registro & ")")
            Return
        End If
        Dim mensaje As String = String.Empty
        Dim ok As Boolean = False
        Try
            ok = Guarda(nombre, _utils.ObtenValor(txtDescripcion), mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Guardar " & Registro & ")")
            ' An exception from Guarda shows its message and leaves the dialog open with the
            ' entered values.
            Return
        End Try
        ' The controller's message is shown whether or not storing succeeded. Only success closes
        ' the dialog, so a refused entry stays for correction.
        _utils.MuestraMensaje(mensaje, "Guardar " & Registro, ok)
        If ok Then Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

End Class
