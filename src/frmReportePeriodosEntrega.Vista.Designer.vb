Partial Class frmReportePeriodosEntrega
    Inherits System.Windows.Forms.Form

    Friend WithEvents DgvDetalleSucEntregada As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DgvDetalleSucRetraso As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DgvDetalleSucPendienteConRetraso As System.Windows.Forms.DataGridViewCheckBoxColumn

    Private Sub dgvHistoricoSucursal_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles dgvHistoricoSucursal.RowPrePaint
        Dim fila As DataGridViewRow = dgvHistoricoSucursal.Rows(e.RowIndex)
        If CBool(fila.Cells("DgvDetalleSucRetraso").Value) AndAlso CBool(fila.Cells("DgvDetalleSucEntregada").Value) Then
            dgvHistoricoSucursal.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.FromName("LightYellow")
        ElseIf CBool(fila.Cells("DgvDetalleSucPendienteConRetraso").Value) AndAlso Not CBool(fila.Cells("DgvDetalleSucEntregada").Value) Then
            dgvHistoricoSucursal.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.FromName("IndianRed")
        End If
    End Sub

    Private Sub SSTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SSTab.SelectedIndexChanged
        CambiosVisuales()
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        Dim pestana As TabPage = Nothing
        If Not SSTab.SelectedTab.Name.Equals("TabZonas") Then
            If SSTab.SelectedTab.Name.Equals("TabSucursales") Then
                pestana = TabZonas
            ElseIf SSTab.SelectedTab.Name.Equals("TabHistoricoSucursales") Then
                pestana = TabSucursales
            End If
            SSTab.SelectedTab = pestana
        End If
    End Sub

    Private Sub ChkGrid_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGrid.CheckedChanged
        If ChkGrid.Checked Then
            ChkGrafica.Checked = False
        End If
        SplitContainer1.Panel1Collapsed = ChkGrid.Checked
    End Sub

    Private Sub ChkGrafica_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGrafica.CheckedChanged
        If ChkGrafica.Checked Then
            ChkGrid.Checked = False
        End If
        SplitContainer2.Panel1Collapsed = ChkGrafica.Checked
    End Sub
End Class
