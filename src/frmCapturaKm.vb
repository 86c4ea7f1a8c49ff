Imports System.Data.SqlClient

''' <summary>
''' Captures the mileage of a delivery order's vehicle: on leaving the warehouse (txtTipo "S",
''' Km_Salida) or on coming back (txtTipo "E", Km_Regreso). The order is txtMovimiento.
''' A mileage on coming back below the one on leaving is refused, and so is one on leaving above
''' a mileage on coming back already captured. Aceptar saves it and sets iActualizaGrid to 1.
''' </summary>
Public Class frmCapturaKm

    Private Sub frmCapturaKm_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        txtKm.Text = ""
        ActiveControl = txtKm
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Not IsNumeric(txtKm.Text) OrElse Val(txtKm.Text) < 0 Then
            MsgBox("Captura un Kilometraje valido", MsgBoxStyle.Exclamation, "Kilometraje")
            txtKm.Focus()
            Exit Sub
        End If
        Dim Km As Integer = CInt(Val(txtKm.Text))
        Dim KmSalida As Integer = CInt(Val(DameValorOrdenReparto(txtMovimiento.Text, "Km_Salida")))
        Dim KmRegreso As Integer = CInt(Val(DameValorOrdenReparto(txtMovimiento.Text, "Km_Regreso")))
        If txtTipo.Text = "E" And Km < KmSalida Then
            MsgBox("El Kilometraje al Regresar no puede ser menor al de Salida (" & KmSalida & ")", MsgBoxStyle.Exclamation, "Kilometraje")
            Exit Sub
        End If
        If txtTipo.Text = "S" And KmRegreso > 0 And Km > KmRegreso Then
            MsgBox("El Kilometraje al Salir no puede ser mayor al de Regreso (" & KmRegreso & ")", MsgBoxStyle.Exclamation, "Kilometraje")
            Exit Sub
        End If

        Dim Cmd As New SqlCommand("Update Alm_OrdenesReparto Set " & If(txtTipo.Text = "S", "Km_Salida", "Km_Regreso") & " = @Km, Id_Usuario = @Id_Usuario, Fum = GetDate()" &
                                  " Where Id_Empresa = @Id_Empresa And Orden = @Orden", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Km", Km)
        Cmd.Parameters.AddWithValue("@Id_Usuario", Glb_Usuario)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Orden", Trim(txtMovimiento.Text))
        Cmd.ExecuteNonQuery()
        iActualizaGrid = 1
        Close()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

End Class
