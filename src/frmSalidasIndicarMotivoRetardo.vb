''' <summary>The reason a late invoice was delivered late, with the invoice's seller, customer and destination.</summary>
Public Class frmSalidasIndicarMotivoRetardo

    ''' <summary>
    ''' The invoice number given to the constructor, kept because the save handler passes it to the
    ''' report call, while the labels only display it.
    ''' </summary>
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
        ' Hands the text box itself, not its text, to Reporta; the form closes only when that call
        ' returns True, so otherwise the typed reason stays for another try.
        If frmFacturaReportarProblema.Reporta(2, _factura, String.Empty, txtMotivo, "Reportar motivo retardo") Then Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
