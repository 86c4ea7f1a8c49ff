Imports System.Data.SqlClient

''' <summary>
''' Picks a machine of Maquinaria by its type, brand, model or serial number. TxtEstatusTaller
''' shows the workshop status that the caller asks for; the callers ask for "TODOS", every
''' machine. Aceptar or a double click leaves the machine in iId_MaquinariaSel, sTipoMaquinaria,
''' sMarca, sModelo and sSerieMaquinaria; Cancelar leaves iId_MaquinariaSel at 0 and the texts
''' empty.
''' </summary>
Public Class frmSelMaquinaria

    Private Sub frmSelMaquinaria_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        iId_MaquinariaSel = 0
        sTipoMaquinaria = "" : sMarca = "" : sModelo = "" : sSerieMaquinaria = ""
        Buscar()
        ActiveControl = txtBuscar
    End Sub

    Private Sub Buscar()
        Dim Cmd As New SqlCommand("Select " & ColumnasMaquinaria & " From Maquinaria M" & JoinsMaquinaria &
                                  " Where (T.TipoMaquinaria Like @Buscar Or Ma.Marca Like @Buscar Or Mo.Modelo Like @Buscar Or M.Serie Like @Buscar)" &
                                  " Order By M.Id_Maquinaria", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Buscar", "%" & txtBuscar.Text.Trim & "%")
        LlenaGridMaquinaria(Grid, Cmd)
    End Sub

    Private Sub CmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdBuscar.Click
        Buscar()
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona una Maquina de la lista", MsgBoxStyle.Exclamation, "Seleccion de Maquinaria")
            Exit Sub
        End If
        With Grid.CurrentRow
            iId_MaquinariaSel = CInt(.Cells("ColId_Maquinaria").Value)
            sTipoMaquinaria = .Cells("ColTipo").Value.ToString.Trim
            sMarca = .Cells("ColMarca").Value.ToString.Trim
            sModelo = .Cells("ColModelo").Value.ToString.Trim
            sSerieMaquinaria = .Cells("ColSerie").Value.ToString.Trim
        End With
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

End Class
