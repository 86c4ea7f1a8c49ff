''' <summary>
''' Changes the delivery of one gift article of an invoice (alm.Articulos_regalo_abc_cambio): the
''' caller sets Factura, Articulo and NomArticulo; the user gives the quantity delivered so far,
''' and the rest of the line stays pending.
''' </summary>
Public Class Frm_ModArtRegalo

    Public Factura As String = ""
    Public Articulo As String = ""
    Public NomArticulo As String = ""
    Dim _consultasArticulosRegalo As New ClaseRegaloArticulosGeneral

    Private Function Cambio(ByVal iOpcion As Integer, ByVal CanPendiente As Integer, ByVal CanEntregada As Integer) As DataTable
        Return _consultasArticulosRegalo.GetConsultaSP(New Dictionary(Of String, Object) From {
            {"nameProcedure", "alm.Articulos_regalo_abc_cambio"},
            {"@opc", iOpcion},
            {"@Factura", Factura},
            {"@Articulo", Articulo},
            {"@CanPendiente", CanPendiente},
            {"@CanEntregada", CanEntregada},
            {"@idUsuario", NetVariables.Glb_Usuario},
            {"@FechaFum", Date.Now},
            {"@iError", 0},
            {"@msg", ""}
        })
    End Function

    Private Sub Frm_ModArtRegalo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        TxtFactura.Text = Factura
        TxtArticulo.Text = Articulo
        TxtNomArticulo.Text = NomArticulo
        ' Both quantities are zero for the read. If no row comes back, both text boxes stay empty.
        Dim Linea As DataTable = Cambio(2, 0, 0)
        If Linea IsNot Nothing AndAlso Linea.Rows.Count > 0 Then
            TxtCantidad.Text = Linea.Rows(0)("Cantidad").ToString
            TxtCanEntregada.Text = Linea.Rows(0)("Entregada").ToString
        End If
        ActiveControl = TxtCanEntregada
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        ' The numeric check runs first so that CInt below never receives non-numeric text.
        If Not IsNumeric(TxtCanEntregada.Text) Then
            MsgBox("Captura la Cantidad Entregada del Articulo", MsgBoxStyle.Exclamation, "Cantidad Incorrecta")
            TxtCanEntregada.Focus()
            Exit Sub
        End If
        Dim Entregada As Integer = CInt(TxtCanEntregada.Text)
        ' Pending is the line total minus the delivered amount. For example, Cantidad 10 and
        ' Entregada 4 sends 6 pending and 4 delivered. An empty TxtCantidad gives Val 0, so the
        ' pending amount becomes negative.
        Dim Resultado As DataTable = Cambio(1, CInt(Val(TxtCantidad.Text)) - Entregada, Entregada)
        ' A Nothing result returns here and leaves the form open.
        If Resultado Is Nothing Then Exit Sub
        ' A nonzero iError shows the procedure's own message and keeps the form open so the
        ' quantity can be corrected.
        If CInt(Resultado.Rows(0)("iError")) <> 0 Then
            MsgBox(Resultado.Rows(0)("msg").ToString, MsgBoxStyle.Exclamation, "Entrega de Articulos de Regalo")
            Exit Sub
        End If
        Close()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

End Class
