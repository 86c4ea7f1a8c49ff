''' <summary>
''' The summary of a seller's pick-ups before its exit is made: the branch, the seller and the
''' chosen movements. Crear makes the exit; Cancelar closes.
''' </summary>
Public Class frmEntregasVendedorSalida

    Private _utils As New RegistroReparto.Utils
    Private _controller As New RegistroReparto.Salida.SalidaController
    Private _sucursal As String
    Private _vendedor As String
    ''' <summary>
    ''' The field holds the caller's own list, which both the list box and the exit call use.
    ''' </summary>
    Private _movimientos As List(Of String)

    Public Sub New(sucursal As String, vendedor As String, movimientos As List(Of String))
        InitializeComponent()
        _sucursal = sucursal
        _vendedor = vendedor
        _movimientos = movimientos
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        lblResumen.Text = String.Format("Sucursal {0}  Vendedor {1}", _sucursal, _vendedor)
        ' The list box shows one item per movement string.
        lstMovimientos.DataSource = _movimientos
    End Sub

    Private Sub btnCrear_Click(sender As Object, e As EventArgs) Handles btnCrear.Click
        Dim mensaje As String = String.Empty
        Dim resultado As Boolean
        Try
            resultado = _controller.SalidaVendedorCrea(_sucursal, _vendedor, _movimientos, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Crear salida vendedor)")
            ' On an exception the form stays open, so the user can retry or cancel.
            Exit Sub
        End Try
        _utils.MuestraMensaje(mensaje, "Crear salida vendedor", resultado)
        ' The form closes only on success. After a failure it stays open with the same data.
        If resultado Then Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
