''' <summary>
''' The exits of a day: the list that frmSalidasPrincipal hosts in its index tab. IdSeleccionada
''' is the selected exit ("" with none).
''' </summary>
Public Class frmSalidasIndice

    Private _utils As New RegistroReparto.Utils
    Private _controller As New RegistroReparto.Salida.SalidaController

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        _utils.ConfiguraGrid(dgvSalidas, True)
        ' The date starts at today, so the search that follows lists today's exits.
        dtFecha.Value = Date.Today
        Buscar()
    End Sub

    Public ReadOnly Property IdSeleccionada As String
        Get
            ' With no selected row the property gives an empty string instead of failing, and
            ' ReabrirSalida passes that value on as it stands.
            If dgvSalidas.SelectedRows.Count = 0 Then Return String.Empty
            ' Only the first selected row counts, and its cell is read by the column name
            ' idsalida, so the grid's data must contain that column.
            Return dgvSalidas.SelectedRows(0).Cells("idsalida").Value.ToString()
        End Get
    End Property

    Public Sub Buscar()
        Try
            ' On failure a warning is shown and the grid is emptied; ReadOnlyGrid below runs on
            ' both paths.
            dgvSalidas.DataSource = _controller.SalidasIndice(Glb_Id_Empresa, dtFecha.Value)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Búsqueda)")
            dgvSalidas.DataSource = Nothing
        End Try
        _utils.ReadOnlyGrid(dgvSalidas, True)
    End Sub

    ''' <summary>Opens again the selected exit, which had come back.</summary>
    Public Sub ReabrirSalida()
        Dim mensaje As String = String.Empty
        Dim resultado As Boolean
        Try
            ' SalidaReabre fills mensaje by reference; an exception here skips both the message
            ' and the refresh.
            resultado = _controller.SalidaReabre(IdSeleccionada, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Reabrir salida)")
            Exit Sub
        End Try
        _utils.MuestraMensaje(mensaje, "Reabrir salida", resultado)
        ' The list is searched again whether or not the reopen succeeded.
        Buscar()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Buscar()
    End Sub

End Class
