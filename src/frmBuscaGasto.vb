''' <summary>The travel-expense requests by concept; Aceptar (or a double click) hands the chosen one on through Seleccionado.</summary>
Public Class frmBuscaGasto

    ''' <summary>
    ''' Handlers get the text of the idsolicitud cell of the first selected row. The form closes
    ''' only after every handler has returned.
    ''' </summary>
    Public Event Seleccionado(ByRef idGasto As String)

    Private _utils As New RegistroReparto.Utils
    Private _controller As New RegistroReparto.Salida.SalidaController

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' The grid is set up before the first search, so the dialog opens already listing results
        ' for whatever concept the box holds at load.
        _utils.ConfiguraGrid(dgvGastos, True)
        Buscar()
    End Sub

    Private Sub Buscar()
        Try
            dgvGastos.DataSource = _controller.GastosBusca(_utils.ObtenValor(txtConcepto))
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Búsqueda)")
            ' A failed search empties the grid rather than leaving earlier results, and
            ' ReadOnlyGrid runs after either outcome.
            dgvGastos.DataSource = Nothing
        End Try
        _utils.ReadOnlyGrid(dgvGastos, True)
    End Sub

    Private Sub Aceptar()
        If dgvGastos.SelectedRows.Count = 0 Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error (Aceptar)")
            Exit Sub
        End If
        Dim id As String = dgvGastos.SelectedRows(0).Cells("idsolicitud").Value.ToString()
        RaiseEvent Seleccionado(id)
        Me.Close()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Buscar()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Aceptar()
    End Sub

    Private Sub dgvGastos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGastos.CellDoubleClick
        ' A double click on the header has RowIndex -1, so only data rows accept.
        If e.RowIndex >= 0 Then Aceptar()
    End Sub

End Class
