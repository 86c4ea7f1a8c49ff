Imports System.Data.SqlClient

''' <summary>
''' Picks a posted purchase receipt (RECPED) of the supplier in txtProveedor. Aceptar or a double
''' click leaves it in selMovtoRecPed (and its concept in selConceptoRecPed); Cancelar leaves both
''' empty.
''' </summary>
Public Class frmSelRecPed

    ''' <summary>
    ''' Set only by Aceptar; FormClosing clears both selection globals when it is still False.
    ''' </summary>
    Private bAceptado As Boolean

    Private Sub frmSelRecPed_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ' Reset each time the form becomes visible, so an earlier acceptance does not survive a
        ' later cancel.
        bAceptado = False
        ' The list is loaded once per showing and has no search box. Only posted RECPED movements
        ' of the current company and supplier appear, newest date first, with Movimiento
        ' descending breaking ties on the same date.
        Dim Cmd As New SqlCommand("Select M.Movimiento, M.Folio, M.Fecha, M.Id_Sucursal, Coalesce(M.Coment1,'') As Concepto, M.CantArt From MovtosInvent M Where M.Id_Empresa = @Id_Empresa And M.Tipo = 'RECPED' And M.Estatus = 'ACTUALIZAD' And M.Proveedor = @Proveedor Order By M.Fecha Desc, M.Movimiento Desc", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Proveedor", txtProveedor.Text.Trim)
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Dt)
        End Using
        Grid.DataSource = Dt
        ' Focus goes to the grid because there is nothing to type here; the user picks straight
        ' from the list.
        ActiveControl = Grid
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona una Recepcion de la lista", MsgBoxStyle.Exclamation, "Seleccion de Recepcion")
            Exit Sub
        End If
        selMovtoRecPed = Grid.CurrentRow.Cells("Movimiento").Value.ToString.Trim
        ' Concepto is Coalesced in the query, so a receipt without Coment1 gives an empty concept.
        selConceptoRecPed = Grid.CurrentRow.Cells("Concepto").Value.ToString.Trim
        bAceptado = True
        Close()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If e.RowIndex >= 0 Then CmdAceptar.PerformClick()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

    Private Sub frmSelRecPed_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Both globals are cleared together, so a caller never sees a concept without its receipt.
        If Not bAceptado Then
            selMovtoRecPed = ""
            selConceptoRecPed = ""
        End If
    End Sub

End Class
