Public Class FrmModalComentBack
    Public Pedido As String
    Public Articulo As String
    Private _claseGenerica As New consultasGenericas_backOrders

    Private Sub FrmModalComentBack_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarComentarios()
    End Sub

    Private Sub CargarComentarios()
        Dim Comentario As String = txtComentarios.Text
        Dim params As New Dictionary(Of String, Object) From {
            {"nameProcedure", "alm.ABC_Coments_BackOrders"},
            {"@Comentario", Comentario},
            {"@Pedido", Pedido},
            {"@Articulo", Articulo},
            {"@Opc", 1},
            {"@Usuario", NetVariables.Glb_Usuario}
        }

        Dim tbDatos As DataTable = _claseGenerica.GetConsultaSP(params)

        ' An empty result leaves the text box as it was.
        If tbDatos.Rows.Count > 0 Then
            txtComentarios.Text = tbDatos.Rows(0).Item(0).ToString
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ActualizaComentarioBackOrder()
        ' The form closes after the save call whether or not it succeeded.
        Me.Close()
    End Sub

    Private Sub ActualizaComentarioBackOrder()
        Dim Comentario As String = txtComentarios.Text
        Dim params As New Dictionary(Of String, Object) From {
            {"nameProcedure", "alm.ABC_Coments_BackOrders"},
            {"@Comentario", Comentario},
            {"@Pedido", Pedido},
            {"@Articulo", Articulo},
            {"@Opc", 2},
            {"@Usuario", NetVariables.Glb_Usuario}
        }

        ' The returned table is ignored because only the save matters here.
        _claseGenerica.GetConsultaSP(params)
    End Sub
End Class
