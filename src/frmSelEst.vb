''' <summary>
''' Picks a level of the article structure: a division, a department of it and a family of
''' both, each of them optional (TODOS). Aceptar leaves the codes in Glb_DivisionArt,
''' Glb_DeptoArt and Glb_FamiliaArt ("" for TODOS); Cancelar leaves the three empty.
''' </summary>
Public Class frmSelEst

    Private Sub frmSelEst_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Glb_DivisionArt = ""
        Glb_DeptoArt = ""
        Glb_FamiliaArt = ""
        CargaDivisiones(CboDivision, True)
    End Sub

    Private Sub CboDivision_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboDivision.SelectedIndexChanged
        CargaDepartamentos(CboDepto, Codigo(CboDivision), True)
    End Sub

    Private Sub CboDepto_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboDepto.SelectedIndexChanged
        CargaFamilias(CboFamilia, Codigo(CboDivision), Codigo(CboDepto), True)
    End Sub

    ''' <summary>The code that a combo shows, "" for TODOS or none.</summary>
    Private Function Codigo(ByVal Cbo As ComboBox) As String
        Dim Valor As Object = Cbo.SelectedValue
        If Valor Is Nothing OrElse TypeOf Valor Is DataRowView OrElse CStr(Valor) = "0" Then Return ""
        Return CStr(Valor)
    End Function

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        Glb_DivisionArt = Codigo(CboDivision)
        Glb_DeptoArt = Codigo(CboDepto)
        Glb_FamiliaArt = Codigo(CboFamilia)
        Close()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

End Class
