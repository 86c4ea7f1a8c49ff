' Handles a double-click on a row of the received-transfers grid by reading that row's movement
' data into shared fields. It then opens the transfer detail form as a modal dialog, either for
' viewing only or, for a movement still in capture, with accept and cancel buttons.
Partial Public Class FrmTraspasos
    Inherits System.Windows.Forms.Form

    Private Sub GridRecibidos_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridRecibidos.CellDoubleClick
        Dim RowIndex As Integer = e.RowIndex
        Dim sE_S As String

        ' A row index of -1 means the header row was clicked, so nothing opens.
        If RowIndex >= 0 Then
            sE_S = GridRecibidos.Rows(RowIndex).Cells("ColES").Value.ToString
            ' VB recreates a disposed default form instance on its next use, so the dialog below
            ' starts from fresh state.
            FrmTraspasosDet.Dispose()
            ' For "TRAENV" rows, origin and destination are taken as stored, and action 3 shows
            ' only the return button.
            If sE_S = "TRAENV" Then
                MovimientoInv = GridRecibidos.Rows(RowIndex).Cells("ColRMovimiento").Value.ToString
                sOrigen = GridRecibidos.Rows(RowIndex).Cells("ColRSucursalori").Value.ToString
                sDestino = GridRecibidos.Rows(RowIndex).Cells("ColRSucursaldes").Value.ToString
                sTipoMovto = GridRecibidos.Rows(RowIndex).Cells("ColRTipoMovimiento").Value.ToString
                glb_iAccionTraspasos = 3
                FrmTraspasosDet.cmdRegresar.Visible = True
                FrmTraspasosDet.CmdAceptar.Visible = False
                FrmTraspasosDet.CmdCancela.Visible = False
            Else
                ' Other rows read the "1" column set and swap origin and destination.
                MovimientoInv = GridRecibidos.Rows(RowIndex).Cells("ColRMovimiento1").Value.ToString
                sOrigen = GridRecibidos.Rows(RowIndex).Cells("ColRSucursaldes").Value.ToString
                sDestino = GridRecibidos.Rows(RowIndex).Cells("ColRSucursalori").Value.ToString
                sTipoMovto = GridRecibidos.Rows(RowIndex).Cells("ColRTipoMovimiento1").Value.ToString
                ' The status is looked up for the swapped origin; "CAPTURA" selects action 2, any
                ' other status action 3.
                EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sOrigen, MovimientoInv, "Estatus")
                If EstatusMovimientoInv = "CAPTURA" Then
                    glb_iAccionTraspasos = 2
                    FrmTraspasosDet.cmdRegresar.Visible = False
                    FrmTraspasosDet.CmdAceptar.Visible = True
                    FrmTraspasosDet.CmdCancela.Visible = True
                Else
                    glb_iAccionTraspasos = 3
                    FrmTraspasosDet.cmdRegresar.Visible = True
                    FrmTraspasosDet.CmdAceptar.Visible = False
                    FrmTraspasosDet.CmdCancela.Visible = False
                End If
            End If
            FrmTraspasosDet.txtTipo.Text = sTipoMovto
            FrmTraspasosDet.txtMovimiento.Text = MovimientoInv
            FrmTraspasosDet.txtSucOrigen.Text = sOrigen
            FrmTraspasosDet.txtSucDestino.Text = sDestino
            ' ShowDialog blocks until the detail form closes.
            FrmTraspasosDet.ShowDialog()
        End If
    End Sub

End Class
