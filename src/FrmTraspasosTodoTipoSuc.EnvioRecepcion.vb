' Event handlers for the branch transfer screen: switching between the requests, sent and received
' tabs, acting on the selected grid row (accept, reject, send, receive), and opening detail or
' policy forms. Most handlers copy the selected row's movement, origin branch, destination branch
' and type into shared form-level fields (MovimientoInv, sOrigen, sDestino, sTipoMovto). They also
' set an action code in NetVariables.glb_iAccionTraspasos, then fill and show FrmTraspasosDet
' modally. Before each change, the current status is fetched through DameValorMovtoAlmacen and
' kept in EstatusMovimientoInv, and only the expected status lets the action go on. After a
' successful stored-procedure call, RellenaGrid reloads the grids. TabActual decides which buttons
' and branch-role labels are visible for the active tab.
Partial Public Class FrmTraspasosTodoTipoSuc
    Inherits System.Windows.Forms.Form

    'Datos del movimiento 

    Private Sub GridRecibidos_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridRecibidos.CellContentClick
        ' Holds the policy number taken from whichever of the two policy columns was clicked.
        Dim sPoliza As String

        ' Header clicks arrive with RowIndex -1, so they are ignored here.
        If e.RowIndex >= 0 Then
            ' Column names are uppercased and trimmed before comparing, so the designer's casing
            ' does not matter. Only the two policy columns react to a click.
            If GridRecibidos.Columns(e.ColumnIndex).Name.ToUpper().Trim() = "COLRPOLIZA" Or GridRecibidos.Columns(e.ColumnIndex).Name.ToUpper().Trim() = "COLRCPOLIZA" Then
                If GridRecibidos.Columns(e.ColumnIndex).Name.ToUpper().Trim() = "COLRPOLIZA" Then
                    ' The value is read from the current cell's row, not from e.RowIndex.
                    sPoliza = Trim(GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRPoliza").Value.ToString())
                Else
                    sPoliza = Trim(GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRCPoliza").Value.ToString())
                End If

                ' An empty policy number opens nothing.
                If Trim(sPoliza) <> "" Then

                    'Forma para ver la Poliza
                    frmVerCtbPoliza.CmbEmpresa.Text = NetVariables.Glb_Id_Empresa
                    ' Fields on the policy viewer's default instance are set before it is shown,
                    ' so it loads this policy in CONSULTA mode for the global company.
                    frmVerCtbPoliza.TxtPoliza.Text = sPoliza
                    frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
                    ' ShowDialog blocks until the viewer closes. Closing it and setting it to
                    ' Nothing afterwards discards the default instance, so the next click starts
                    ' with a fresh form.
                    frmVerCtbPoliza.ShowDialog()
                    frmVerCtbPoliza.Close()
                    frmVerCtbPoliza = Nothing

                End If

            End If
        End If
    End Sub

    Private Sub SSTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SSTab.SelectedIndexChanged
        ' Keeps button visibility in sync whenever the tab changes by any route, not only through
        ' the custom tab buttons.
        TabActual()
    End Sub

    ''' <summary>
    ''' Accepts a transfer request (SOLTRA) from the sent grid by opening its detail with the back
    ''' button hidden. Rows of any other type do nothing.
    ''' </summary>
    Private Sub btnAceptarSol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarSol.Click
        Dim iRow As Integer

        ' Guards against an empty grid or no selected row before cells are read.
        If GridEnviados.CurrentRow Is Nothing OrElse GridEnviados.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        iRow = GridEnviados.CurrentRow.Index
        ' Action code 6 is left in the global for the detail form to read.
        NetVariables.glb_iAccionTraspasos = 6
        MovimientoInv = GridEnviados.Rows(iRow).Cells("ColEMovimiento").Value.ToString
        sOrigen = GridEnviados.Rows(iRow).Cells("ColESucursalori").Value.ToString
        sDestino = GridEnviados.Rows(iRow).Cells("ColESucursaldes").Value.ToString
        ' Value is assigned without ToString and relies on implicit conversion to String.
        sTipoMovto = GridEnviados.Rows(iRow).Cells("ColETipoMovimiento").Value

        If sTipoMovto = "SOLTRA" Then
            ' The status lookup here uses the company shown in the MDI company combo, while the
            ' other handlers use Glb_Id_Empresa. Only PENDIENTE, compared trimmed and uppercased,
            ' allows acceptance.
            EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sOrigen, MovimientoInv, "Estatus")
            If UCase(Trim(EstatusMovimientoInv)) <> "PENDIENTE" Then
                MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de PENDIENTE, no es Posible ACEPTARLO", MsgBoxStyle.Critical, "Estatus Incorrecto")
                Exit Sub
            Else
                ' Disposing first forces the VB default instance to be recreated on the next
                ' access, so the With block fills a fresh form instead of one holding the previous
                ' movement's state.
                FrmTraspasosDet.Dispose()
                With FrmTraspasosDet
                    .cmdRegresar.Visible = False
                    .txtTipo.Text = sTipoMovto
                    .txtMovimiento.Text = MovimientoInv
                    .txtSucOrigen.Text = sOrigen
                    .txtSucDestino.Text = sDestino
                    .ShowDialog()
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sends an accepted transfer request. Local variables are used here, so the shared movement
    ''' fields are left untouched.
    ''' </summary>
    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click
        Dim iRow As Integer
        Dim sSucursal As String
        Dim sMovimiento As String

        If GridEnviados.CurrentRow Is Nothing OrElse GridEnviados.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        iRow = GridEnviados.CurrentRow.Index

        sMovimiento = GridEnviados.Rows(iRow).Cells("ColEMovimiento").Value.ToString
        sSucursal = GridEnviados.Rows(iRow).Cells("ColESucursalOri").Value.ToString

        sTipoMovto = GridEnviados.Rows(iRow).Cells("ColETipoMovimiento").Value

        If sTipoMovto = "SOLTRA" Then
            ' The user must confirm with Yes before the status is even checked.
            If MsgBox("Estas Seguro de Generar el Envio de la Solicitud de Traspaso " & sMovimiento & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Envio de Solitud Traspaso") = MsgBoxResult.Yes Then
                EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sSucursal, sMovimiento, "Estatus")
                ' Only ACEPTADO status continues. Any other status exits without a message.
                If Trim(UCase(EstatusMovimientoInv)) <> "ACEPTADO" Then Exit Sub
                ' On success the grids reload. A False result leaves the screen as it is.
                If ALM_SP_Actualizar_MovtosInvent(Glb_Id_Empresa, Trim(sSucursal), Trim(sMovimiento)) = True Then
                    'Se Actualizo Satisfactoriamente
                    RellenaGrid()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Updates a movement through ALM_SP_Actualizar_MovtosInvent. It does not look up the status
    ''' itself and relies on EstatusMovimientoInv having been set by an earlier handler. sTipo is
    ''' used only in the prompt text.
    ''' </summary>
    Sub Actualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        ' The prompt shows type and movement joined by a dash, e.g. "TRAENV-123".
        If MsgBox("Deseas Actualizar  el Movimiento : " & Trim(sTipo.ToUpper()) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmar") = MsgBoxResult.No Then
            Exit Sub
        Else
            'Verificar el Estatus para no actualizar en caso de que los datos esten autorizados
            If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                If ALM_SP_Actualizar_MovtosInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) = True Then
                    MsgBox("El Movimiento se Actualizo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                    RellenaGrid()
                End If
            Else
                MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Receives a sent transfer (TRAENV) from the received grid, creates the reception movement,
    ''' and shows it read-only.
    ''' </summary>
    Private Sub btnRecibir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecibir.Click
        Dim iRow As Integer

        If GridRecibidos.CurrentRow Is Nothing OrElse GridRecibidos.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        iRow = GridRecibidos.CurrentRow.Index
        ' Action code 3 is the read-only mode, as marked in the double-click handlers.
        NetVariables.glb_iAccionTraspasos = 3
        MovimientoInv = GridRecibidos.Rows(iRow).Cells("ColRMovimiento").Value.ToString
        sOrigen = GridRecibidos.Rows(iRow).Cells("ColRSucursalori").Value.ToString
        sDestino = GridRecibidos.Rows(iRow).Cells("ColRSucursaldes").Value.ToString
        ' The movement type for received rows comes from the ColES column.
        sTipoMovto = GridRecibidos.Rows(iRow).Cells("ColES").Value

        If sTipoMovto = "TRAENV" Then
            EstatusMovimientoInv = DameValorMovtoAlmacen(NetVariables.Glb_Id_Empresa, sOrigen, MovimientoInv, "Estatus")
            ' Only a status equal to ACTUALIZAD after trimming and uppercasing allows reception.
            If UCase(Trim(EstatusMovimientoInv)) <> "ACTUALIZAD" Then
                MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de ACTUALIZD, no es Posible RECIBIRLO", MsgBoxStyle.Critical, "Estatus Incorrecto")
                Exit Sub
            Else
                'llamo a la funcion que ejecuta el stores para generar la transaccion de Recepcion sucursal
                If ALM_SP_Recibir_TRAENV(NetVariables.Glb_Id_Empresa, Trim(sOrigen), Trim(MovimientoInv)) = True Then
                    ' This is reached only when the reception procedure returns True. Its new
                    ' movement number is then read from NetVariables.glb_sMovimientoTraRec.
                    FrmTraspasosDet.Dispose()
                    With FrmTraspasosDet
                        .cmdRegresar.Visible = True
                        .CmdAceptar.Visible = False
                        .CmdCancela.Visible = False
                        .txtTipo.Text = "TRAREC"
                        .txtMovimiento.Text = NetVariables.glb_sMovimientoTraRec 'el nuevo movimiento que se genero
                        ' Origin and destination are swapped for the reception: a transfer sent
                        ' from branch A to branch B is shown with origin B and destination A.
                        .txtSucOrigen.Text = sDestino 'Sucursal Referido
                        .txtSucDestino.Text = sOrigen 'Sucursal Referido 
                        .ShowDialog()
                    End With
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the highlight on all three tab panels so that only the one set afterwards stays
    ''' colored.
    ''' </summary>
    Private Sub QuitarTabSeleccionado()
        PanelSelectedSOLTRA.BackColor = Color.Transparent
        PanelSelectedTRAENV.BackColor = Color.Transparent
        PanelSelectedTraRec.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' The order is: clear all highlights, mark this tab, select it, refresh buttons. Selecting a
    ''' different tab also raises SelectedIndexChanged, which calls TabActual again. The explicit
    ''' call covers the case where this tab was already selected and no event fires.
    ''' </summary>
    Private Sub btnTabSolTra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabSolTra.Click

        QuitarTabSeleccionado()
        PanelSelectedSOLTRA.BackColor = ColorTabSeleccionado
        SSTab.SelectedTab = TabSolicitudes
        TabActual()
    End Sub

    Private Sub btnTabTraEnv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabTraEnv.Click
        QuitarTabSeleccionado()
        PanelSelectedTRAENV.BackColor = ColorTabSeleccionado
        SSTab.SelectedTab = TabEnviados
        TabActual()
    End Sub

    Private Sub btnTabTraRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabTraRec.Click
        QuitarTabSeleccionado()
        PanelSelectedTraRec.BackColor = ColorTabSeleccionado
        SSTab.SelectedTab = TabRecibidos
        TabActual()

    End Sub

    Private Sub FrameAcciones_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrameAcciones.Enter

    End Sub

    Private Sub TabSolicitudes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabSolicitudes.Click

    End Sub

    ''' <summary>
    ''' Rejects a transfer request from the sent grid after a status check and a confirmation.
    ''' </summary>
    Private Sub btnRechazarSol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRechazarSol.Click
        Dim iRow As Integer

        If GridEnviados.CurrentRow Is Nothing OrElse GridEnviados.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        iRow = GridEnviados.CurrentRow.Index
        ' Action code 3 is stored although this path opens no detail form.
        NetVariables.glb_iAccionTraspasos = 3
        MovimientoInv = GridEnviados.Rows(iRow).Cells("ColEMovimiento").Value.ToString
        sOrigen = GridEnviados.Rows(iRow).Cells("ColESucursalori").Value.ToString
        sDestino = GridEnviados.Rows(iRow).Cells("ColESucursaldes").Value.ToString

        sTipoMovto = GridEnviados.Rows(iRow).Cells("ColETipoMovimiento").Value

        If sTipoMovto = "SOLTRA" Then

            EstatusMovimientoInv = DameValorMovtoAlmacen(NetVariables.Glb_Id_Empresa, sOrigen, MovimientoInv, "Estatus")

            ' Both PENDIENTE and ACEPTADO pass, because the request is refused only when the
            ' status differs from both.
            If UCase(Trim(EstatusMovimientoInv)) <> "PENDIENTE" And UCase(Trim(EstatusMovimientoInv)) <> "ACEPTADO" Then
                MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de PENDIENTE, no es Posible RECHAZARLO", MsgBoxStyle.Critical, "Estatus Incorrecto")
                Exit Sub
            Else
                ' Answering No cancels. The prompt reads e.g. "SOLTRA-45".
                If MsgBox("Deseas Rechazar la Solicitud de Traspaso con Movimiento : " & Trim(sTipoMovto.ToUpper()) & "-" & Trim(MovimientoInv) & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmar") = MsgBoxResult.No Then
                    Exit Sub
                Else
                    ' Trimmed origin and movement are passed to the reject procedure, and on
                    ' success the grids reload.
                    If ALM_SP_Rechazar_SOLTRA(NetVariables.Glb_Id_Empresa, sOrigen.Trim, MovimientoInv.Trim) = True Then
                        MsgBox("El Movimiento se Rechazó satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                        RellenaGrid()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each tab name is tested in its own If, so a tab with any other name leaves every button and
    ''' label as it was. The requests tab shows the maintenance buttons. The sent tab shows accept,
    ''' reject and send. The received tab shows only receive. The two labels name the branch role of
    ''' each grid column pair.
    ''' </summary>
    Sub TabActual()

        If SSTab.SelectedTab.Name = "TabSolicitudes" Then
            cmdNuevo.Visible = True
            cmdModificar.Visible = True
            cmdEliminar.Visible = True
            cmdConsultar.Visible = True
            BtnSolicitar.Visible = True

            btnAceptarSol.Visible = False
            btnRechazarSol.Visible = False
            btnRecibir.Visible = False
            btnEnviar.Visible = False
            lblTituloSuc.Text = "Solicita"
            lbltituloSuc1.Text = "Envia"

        End If

        If SSTab.SelectedTab.Name = "TabEnviados" Then
            cmdNuevo.Visible = False
            cmdModificar.Visible = False
            cmdEliminar.Visible = False
            cmdConsultar.Visible = False
            BtnSolicitar.Visible = False

            btnAceptarSol.Visible = True
            btnRechazarSol.Visible = True
            btnRecibir.Visible = False
            btnEnviar.Visible = True
            lblTituloSuc.Text = "Envia"
            lbltituloSuc1.Text = "Recibe"

        End If

        If SSTab.SelectedTab.Name = "TabRecibidos" Then
            cmdNuevo.Visible = False
            cmdModificar.Visible = False
            cmdEliminar.Visible = False
            cmdConsultar.Visible = False
            BtnSolicitar.Visible = False

            btnAceptarSol.Visible = False
            btnRechazarSol.Visible = False
            btnRecibir.Visible = True
            btnEnviar.Visible = False
            lblTituloSuc.Text = "Recibe"
            lbltituloSuc1.Text = "Envia"
        End If
    End Sub


    ''' <summary>
    ''' Opens the detail of a sent-grid row. Requests are always read-only, and sent transfers are
    ''' editable only while in capture.
    ''' </summary>
    Private Sub GridEnviados_CellDoubleClick(ByVal sender As Object,
                                         ByVal e As _
     DataGridViewCellEventArgs) Handles GridEnviados.CellDoubleClick

        Dim iFila As Integer = e.RowIndex()
        ' A header double-click gives -1 and is ignored.
        If iFila >= 0 Then
            MovimientoInv = GridEnviados.Rows(iFila).Cells("ColEMovimiento").Value.ToString()
            sOrigen = GridEnviados.Rows(iFila).Cells("ColESucursalori").Value.ToString()
            sDestino = GridEnviados.Rows(iFila).Cells("ColESucursaldes").Value.ToString()
            sTipoMovto = GridEnviados.Rows(iFila).Cells("ColETipoMovimiento").Value.ToString()


            'CHECAR EL VALOR DEL ESTATUS DE MOVIMIENTO
            EstatusMovimientoInv = DameValorMovtoAlmacen(NetVariables.Glb_Id_Empresa, sOrigen, MovimientoInv, "Estatus")

            ' The form is disposed so the default instance is rebuilt before its buttons and
            ' fields are set.
            FrmTraspasosDet.Dispose()
            With FrmTraspasosDet
                'Si es un SOLTRA mostrar la ventana unicamente en modo lectura
                If sTipoMovto = "SOLTRA" Then
                    ' Codes follow the inline comments: 3 is read-only, 2 is modification.
                    NetVariables.glb_iAccionTraspasos = 3 ' modo lectura
                    .CmdAceptar.Visible = False
                    .CmdCancela.Visible = False
                    .cmdRegresar.Visible = True
                End If

                ' The status is compared to CAPTURA exactly, with no trimming or case change,
                ' unlike the button handlers.
                If sTipoMovto = "TRAENV" Then
                    'ver si el movimiento esta capturado-> abrirlo en modo modificacion
                    If EstatusMovimientoInv = "CAPTURA" Then
                        'movimiento en captura se permitira actualizar el movimiento
                        NetVariables.glb_iAccionTraspasos = 2 ' si es movimiento en captura
                    Else
                        NetVariables.glb_iAccionTraspasos = 3 ' modo lectura
                    End If
                    .CmdAceptar.Visible = False
                    .CmdCancela.Visible = False
                End If

                ' The articles frame is hidden for every movement opened from this grid.
                .FrameArticulos.Visible = False
                .txtTipo.Text = sTipoMovto
                .txtMovimiento.Text = MovimientoInv
                .txtSucOrigen.Text = sOrigen
                .txtSucDestino.Text = sDestino
                .ShowDialog()
            End With

        End If
    End Sub


    ''' <summary>
    ''' Opens the detail of a received-grid row, choosing which column set to read based on the
    ''' row's type.
    ''' </summary>
    Private Sub GridRecibidos_CellDoubleClick(ByVal sender As Object, _
                                         ByVal e As _
                                         DataGridViewCellEventArgs) _
                                         Handles GridRecibidos.CellDoubleClick

        Dim iFila As Integer = e.RowIndex()
        Dim sTipoMov As String

        If iFila >= 0 Then

            ' The row's type in ColES decides whether the sent transfer or its reception movement
            ' is shown.
            sTipoMov = GridRecibidos.Rows(iFila).Cells("ColES").Value.ToString()

            FrmTraspasosDet.Dispose()
            With FrmTraspasosDet
                ' A TRAENV row shows the sent movement read-only, with only the back button
                ' visible.
                If sTipoMov = "TRAENV" Then
                    MovimientoInv = GridRecibidos.Rows(iFila).Cells("ColRMovimiento").Value.ToString()
                    sOrigen = GridRecibidos.Rows(iFila).Cells("ColRSucursalori").Value.ToString()
                    sDestino = GridRecibidos.Rows(iFila).Cells("ColRSucursaldes").Value.ToString()
                    sTipoMovto = GridRecibidos.Rows(iFila).Cells("ColRTipoMovimiento").Value.ToString()

                    NetVariables.glb_iAccionTraspasos = 3
                    .cmdRegresar.Visible = True
                    .CmdAceptar.Visible = False
                    .CmdCancela.Visible = False
                Else
                    ' Other rows read the reception columns (the ...1 names) and swap branches, so
                    ' the origin is the row's destination. The status lookup below then uses that
                    ' swapped origin.
                    MovimientoInv = GridRecibidos.Rows(iFila).Cells("ColRMovimiento1").Value.ToString()
                    sOrigen = GridRecibidos.Rows(iFila).Cells("ColRSucursaldes").Value.ToString()
                    sDestino = GridRecibidos.Rows(iFila).Cells("ColRSucursalori").Value.ToString()
                    sTipoMovto = GridRecibidos.Rows(iFila).Cells("ColRTipoMovimiento1").Value.ToString()

                    EstatusMovimientoInv = DameValorMovtoAlmacen(NetVariables.Glb_Id_Empresa, sOrigen, MovimientoInv, "Estatus")
                    ' A reception still in CAPTURA opens in modification mode with Accept and
                    ' Cancel visible. Any other status opens read-only.
                    If EstatusMovimientoInv = "CAPTURA" Then
                        NetVariables.glb_iAccionTraspasos = 2
                        .cmdRegresar.Visible = False
                        .CmdAceptar.Visible = True
                        .CmdCancela.Visible = True
                    Else
                        NetVariables.glb_iAccionTraspasos = 3
                        .cmdRegresar.Visible = True
                        .CmdAceptar.Visible = False
                        .CmdCancela.Visible = False
                    End If
                End If
                ' The shared fields filled in whichever branch ran are copied into the detail form
                ' before it is shown modally.
                .txtTipo.Text = sTipoMovto
                .txtMovimiento.Text = MovimientoInv
                .txtSucOrigen.Text = sOrigen
                .txtSucDestino.Text = sDestino
                .ShowDialog()
            End With
        End If
    End Sub


End Class
