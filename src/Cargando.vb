' Loading window that shows an animated GIF from an embedded resource and holds a cancellation
' flag in its public property. The GIF bytes are wrapped in a stream at construction and turned
' into an image on Load. Both the image and the stream are released when the window closes.
' Closing also always sets the cancellation flag.
Imports System.ComponentModel
Imports System.IO
Public Class Cargando : Inherits System.Windows.Forms.Form
#Region "    PROPIEDADES DE MODULO"
    ''' <summary>
    ''' Image.FromStream needs its stream to stay open while the image lives, so the stream is kept
    ''' here until closing.
    ''' </summary>
    Private _Gif As MemoryStream
    Private _Cancelar_Proceso_Carga As Boolean
    Public Property Cancelar_Proceso_Carga() As Boolean
        Get
            Return _Cancelar_Proceso_Carga
        End Get
        Set(ByVal value As Boolean)
            _Cancelar_Proceso_Carga = value
        End Set
    End Property
#End Region

#Region "    METODOS DE MODULO"
    Public Sub New()
        Me.Inicializar_Formulario()
    End Sub
    Private Sub Inicializar_Formulario()
        Call InitializeComponent()
        _Gif = New MemoryStream(My.Resources.Carga)
    End Sub

#End Region

#Region "    EVENTOS DE MODULO"
    Private Sub Cargando_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Validando Serie del Certificado"
        picGif.Image = Image.FromStream(_Gif)
    End Sub
    Private Sub SolicitarCancelacion_Click(sender As System.Object, e As System.EventArgs) Handles btnSalir.Click
        Dim Opc As DialogResult = MessageBox.Show("Desea cancelar el proceso en Turno ?", "QUE INTERESANTE !!!", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' Choosing No resets the flag to False, even if an earlier Yes had set it.
        If (Opc = Windows.Forms.DialogResult.Yes) Then
            _Cancelar_Proceso_Carga = True
            MessageBox.Show("Proceso Cancelado.....!", "Descarga de Archivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        Else
            _Cancelar_Proceso_Carga = False
            MessageBox.Show("Reanudando Proceso de Descarga.....!", "Descarga de Archivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
    End Sub

    Private Sub Cargando_FormClosing(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing
        Me.Cancelar_Proceso_Carga = True
        If (_Gif IsNot Nothing) Then
            ' The image is disposed before its backing stream. The null check on _Gif makes a
            ' repeated close do nothing.
            Dim Img As Image = picGif.Image
            picGif.Image = Nothing
            If (Img IsNot Nothing) Then Img.Dispose()
            _Gif.Close()
            _Gif.Dispose()
            _Gif = Nothing
        End If
    End Sub

#End Region

End Class
