Imports System.Data.SqlClient

''' <summary>
''' Picks a posted sent transfer (TRAENV) of the current company that the destination branch
''' (Txt_Id_Sucursal_Des) has not received yet (no TRAREC but a cancelled one), from the origin branch (Txt_Id_Sucursal_Ori) when
''' one is given. Aceptar or a double click leaves it in sTraEnv_Sel, sConceptoTraEnv_Sel and
''' dFechaTraEnv_Sel; Cancelar leaves sTraEnv_Sel empty.
''' </summary>
Public Class frmSelTraEnv

    ''' <summary>
    ''' Only Aceptar sets it; FormClosing clears sTraEnv_Sel when it is still False.
    ''' </summary>
    Private bAceptado As Boolean

    Private Sub frmSelTraEnv_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        bAceptado = False
        ' Unlike the other pickers there is no search text: the list depends only on the branch
        ' boxes the caller filled before showing.
        Buscar()
    End Sub

    Private Sub Buscar()
        ' A sent transfer stays listed until some TRAREC of the same company points to it through
        ' Movimiento1 with a status other than CANCELADO. If its only receipt was cancelled, it
        ' shows up again. Results are ordered oldest first, then by Movimiento.
        Dim Cmd As New SqlCommand("Select Movimiento, Folio, Id_Sucursal As Origen, Id_Sucursal1 As Destino, Fecha, Coalesce(Coment1, '') As Concepto" &
                                  " From MovtosInvent Where Id_Empresa = @Id_Empresa And Tipo = 'TRAENV' And Estatus = 'ACTUALIZAD'" &
                                  " And Not Exists (Select 1 From MovtosInvent R Where R.Id_Empresa = MovtosInvent.Id_Empresa" &
                                  " And R.Movimiento1 = MovtosInvent.Movimiento And R.Tipo = 'TRAREC' And R.Estatus <> 'CANCELADO')" &
                                  " And Id_Sucursal1 = @Destino And (@Origen = '' Or Id_Sucursal = @Origen)" &
                                  " Order By Fecha, Movimiento", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        ' Destination is always applied, so an empty destination box matches only transfers whose
        ' Id_Sucursal1 equals that trimmed text.
        Cmd.Parameters.AddWithValue("@Destino", Txt_Id_Sucursal_Des.Text.Trim)
        Cmd.Parameters.AddWithValue("@Origen", Txt_Id_Sucursal_Ori.Text.Trim)
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Dt)
        End Using
        Grid.DataSource = Dt
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona un Traspaso Enviado de la lista", MsgBoxStyle.Exclamation, "Seleccion de Traspaso")
            Exit Sub
        End If
        sTraEnv_Sel = Grid.CurrentRow.Cells("Movimiento").Value.ToString.Trim
        sConceptoTraEnv_Sel = Grid.CurrentRow.Cells("Concepto").Value.ToString.Trim
        ' The cell value is assigned as is, straight from the Fecha column.
        dFechaTraEnv_Sel = Grid.CurrentRow.Cells("Fecha").Value
        bAceptado = True
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

    Private Sub frmSelTraEnv_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only sTraEnv_Sel is cleared on cancel, so sConceptoTraEnv_Sel and dFechaTraEnv_Sel may
        ' still hold earlier values; callers should test sTraEnv_Sel first.
        If Not bAceptado Then sTraEnv_Sel = ""
    End Sub

End Class
