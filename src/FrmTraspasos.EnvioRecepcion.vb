' Handles the send and receive side of the transfer screen: the request, sent and received tabs,
' their grids, and the buttons that accept, reject, send or receive a transfer movement. Most
' handlers first copy the selected row into shared variables (MovimientoInv, sOrigen, sDestino,
' sTipoMovto, EstatusMovimientoInv, glb_iAccionTraspasos). They then re-read the stored status
' with DameValorMovtoAlmacen, call a stored-procedure wrapper, and reload the grids with
' RellenaGrid. The detail form reads those shared values, so they must be set before it is shown.
' CFDI transfer records and their XML are created only from the sent tab, through GeneraXMLCP.
Imports System.ComponentModel
Imports System.Environment

Partial Public Class FrmTraspasos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Header clicks have RowIndex -1 and are skipped. Clicking either of the two policy columns
    ''' opens the policy viewer. Clicking the XML column writes the row's stored XML to a file and
    ''' opens it.
    ''' </summary>
    Private Sub GridEnviados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridEnviados.CellContentClick
        If e.RowIndex >= 0 Then
            ' Column names are compared uppercased and trimmed, so the design name ColEPoliza
            ' matches COLEPOLIZA. The value comes from the current cell's row, not from
            ' e.RowIndex.
            If GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLEPOLIZA" Or GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLECPOLIZA" Then
                Dim MiPoliza As String

                If GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLEPOLIZA" Then
                    MiPoliza = Trim(GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEPoliza").Value.ToString)
                Else
                    MiPoliza = Trim(GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColECPoliza").Value.ToString)
                End If
                ' A blank policy cell means no accounting entry is linked, so nothing opens.
                If Trim(MiPoliza) = "" Then Exit Sub

                ' The viewer gets the company, policy and the action text CONSULTA before
                ' ShowDialog, which blocks until it closes. Close plus Nothing then drop the
                ' default instance, so the next click builds a fresh viewer.
                frmVerCtbPoliza.CmbEmpresa.Text = Glb_Id_Empresa
                frmVerCtbPoliza.TxtPoliza.Text = MiPoliza
                frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
                frmVerCtbPoliza.ShowDialog()
                frmVerCtbPoliza.Close()
                frmVerCtbPoliza = Nothing
            End If

            ' Checked independently of the policy branch. Only a cell whose text is exactly Ver
            ' triggers the export; any other text does nothing.
            If GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLCFDI_XML" Then
                Dim XMLDoct As String
                Dim MiStr As String
                ' The file always goes to the user's Documents folder under the fixed name
                ' XML.XML, so each view replaces the previous export.
                XMLDoct = Environment.GetFolderPath(SpecialFolder.MyDocuments)

                If GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColCFDI_XML").Value.ToString = "Ver" Then
                    Dim MiMemo As String

                    ' The XML text is taken from the ColXMLTraslado column of the same row.
                    MiMemo = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColXMLTraslado").Value.ToString
                    'Pone el nombre del fichero.
                    XMLDoct = XMLDoct & "\XML.XML"

                    'Verifica si el fichero esxiste, si no existe lo crea 
                    If My.Computer.FileSystem.FileExists(XMLDoct) Then
                        ' Borra el fichero para no duplicarlo
                        My.Computer.FileSystem.DeleteFile(XMLDoct)
                        'Escribe el  fichero con el contenido del memo
                        My.Computer.FileSystem.WriteAllText(XMLDoct, MiMemo, True)
                        'Abre el Fichero con el programa asociado
                        AbrirEnNavegador(XMLDoct)
                    Else
                        MiStr = MiMemo
                        'Crea el Fichero con el contenido del memo
                        My.Computer.FileSystem.WriteAllText(XMLDoct, MiStr, True)
                        'Abre el fichero en el programa Asociado
                        AbrirEnNavegador(XMLDoct)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the given file with Process.Start, which lets the shell pick the program for the file
    ''' type. Failures are shown in a message box instead of propagating, so the caller keeps
    ''' running.
    ''' </summary>
    Sub AbrirEnNavegador(ByVal target As String)
        Try
            Process.Start(target)
        Catch win32Exception As Win32Exception
            ' Only a Win32Exception carrying exactly this error code is displayed. Any other
            ' Win32Exception is caught by this clause and dropped without a message, because the
            ' general Catch below never sees it.
            If win32Exception.ErrorCode = -2147467259 Then
                MessageBox.Show(win32Exception.Message)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the sent grid for the received grid, using the ColRPoliza and ColRCPoliza columns.
    ''' This grid has no XML column.
    ''' </summary>
    Private Sub GridRecibidos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridRecibidos.CellContentClick

        If e.RowIndex >= 0 Then
            If GridRecibidos.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLRPOLIZA" Or GridRecibidos.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLRCPOLIZA" Then
                Dim MiPoliza As String

                If GridRecibidos.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLRPOLIZA" Then
                    MiPoliza = Trim(GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRPoliza").Value.ToString)
                Else
                    MiPoliza = Trim(GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRCPoliza").Value.ToString)
                End If
                If Trim(MiPoliza) = "" Then Exit Sub
                frmVerCtbPoliza.CmbEmpresa.Text = Glb_Id_Empresa
                frmVerCtbPoliza.TxtPoliza.Text = MiPoliza
                frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
                frmVerCtbPoliza.ShowDialog()
                frmVerCtbPoliza.Close()
                frmVerCtbPoliza = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on every tab change; the tab buttons also call TabActual themselves after changing
    ''' SelectedTab.
    ''' </summary>
    Private Sub SSTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SSTab.SelectedIndexChanged
        TabActual()
    End Sub

    ''' <summary>
    ''' Accepts a transfer request. Only rows of type SOLTRA qualify; other types return without a
    ''' message.
    ''' </summary>
    Private Sub btnAceptarSol_Click(sender As Object, e As EventArgs) Handles btnAceptarSol.Click
        Dim miFila As Integer

        ' OrElse short-circuits, so CurrentRow is not read when the grid is empty.
        If GridEnviados.Rows.Count() < 1 OrElse GridEnviados.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Return
        End If
        miFila = GridEnviados.CurrentRow.Index
        ' The value 6 tells the detail form which action it is performing. The movement, both
        ' branches and the type are stored in shared variables for the same reason.
        glb_iAccionTraspasos = 6
        MovimientoInv = GridEnviados.Rows(miFila).Cells("ColEMovimiento").Value.ToString
        sOrigen = GridEnviados.Rows(miFila).Cells("ColESucursalori").Value.ToString
        sDestino = GridEnviados.Rows(miFila).Cells("ColESucursaldes").Value.ToString
        sTipoMovto = GridEnviados.Rows(miFila).Cells("ColETipoMovimiento").Value
        If sTipoMovto = "SOLTRA" Then
            ' The status is fetched fresh from storage, keyed by the company in the main window's
            ' combo, the origin branch and the movement. A change made elsewhere after the grid
            ' loaded is therefore caught. The comparison is uppercased and trimmed, so a value
            ' like "pendiente " still passes.
            EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sOrigen, MovimientoInv, "Estatus")
            If UCase(Trim(EstatusMovimientoInv)) <> "PENDIENTE" Then
                MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de PENDIENTE, no es Posible ACEPTARLO", vbCritical, "Estatus Incorrecto")
                Return
            Else
                ' Disposing the default instance means the lines below work on a newly created
                ' detail form. Settings left by earlier uses, such as buttons hidden by
                ' btnRecibir, therefore do not carry over.
                FrmTraspasosDet.Dispose()
                FrmTraspasosDet.cmdRegresar.Visible = False
                FrmTraspasosDet.txtTipo.Text = sTipoMovto
                FrmTraspasosDet.txtMovimiento.Text = MovimientoInv
                FrmTraspasosDet.txtSucOrigen.Text = sOrigen
                FrmTraspasosDet.txtSucDestino.Text = sDestino
                FrmTraspasosDet.ShowDialog()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends a request after confirmation. The update runs only when the freshly read status is
    ''' ACEPTADO; any other status ends silently. The local MovimientoInv shadows the shared one, so
    ''' this handler leaves the shared movement untouched.
    ''' </summary>
    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click
        Dim miFila As Integer

        If GridEnviados.Rows.Count() < 1 OrElse GridEnviados.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Return
        End If
        miFila = GridEnviados.CurrentRow.Index

        Dim MovimientoInv As String = GridEnviados.Rows(miFila).Cells("ColEMovimiento").Value.ToString
        Dim sSucursal As String = GridEnviados.Rows(miFila).Cells("ColESucursalOri").Value.ToString
        sTipoMovto = GridEnviados.Rows(miFila).Cells("ColETipoMovimiento").Value
        If sTipoMovto = "SOLTRA" Then
            If MsgBox("Estas Seguro de Generar el Envio de la Solicitud de Traspaso " & MovimientoInv & " ?", vbQuestion + vbYesNo, "Envio de Solitud Traspaso") = vbYes Then
                ' The status here is keyed by Glb_Id_Empresa, while btnAceptarSol uses the main
                ' window's company combo.
                EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sSucursal, MovimientoInv, "Estatus")
                If Trim(UCase(EstatusMovimientoInv)) = "ACEPTADO" Then
                    If ALM_SP_Actualizar_MovtosInvent(Glb_Id_Empresa, Trim(sSucursal), Trim(MovimientoInv)) Then
                        RellenaGrid()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Called from outside this file with the type, movement and branch. It does not refresh
    ''' EstatusMovimientoInv, so the caller must set it first. For example, sTipo "traenv" and
    ''' sMovto "15" produce the prompt TRAENV-15, and the update runs only when the status is
    ''' CAPTURA.
    ''' </summary>
    Public Sub Actualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        Dim iRes As Integer

        iRes = MsgBox("Deseas Actualizar  el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", vbQuestion + vbYesNo, "Confirmar")
        If iRes = vbNo Then Return

        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
            If ALM_SP_Actualizar_MovtosInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) Then
                MsgBox("El Movimiento se Actualizo satisfactoriamente ", vbExclamation, "Atencion")
                RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", vbExclamation, "Estatus Incorrecto")
        End If
    End Sub
    ''' <summary>
    ''' Receives a sent transfer. The type comes from column ColES and must be TRAENV. The stored
    ''' status must equal the ten-character value ACTUALIZAD after uppercasing and trimming.
    ''' </summary>
    Private Sub btnRecibir_Click(sender As Object, e As EventArgs) Handles btnRecibir.Click
        Dim miFila As Integer

        If GridRecibidos.Rows.Count() < 1 OrElse GridRecibidos.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Return
        End If
        miFila = GridRecibidos.CurrentRow.Index
        ' Action 3 is set before the detail form is opened in view mode further down.
        glb_iAccionTraspasos = 3
        MovimientoInv = GridRecibidos.Rows(miFila).Cells("ColRMovimiento").Value.ToString
        sOrigen = GridRecibidos.Rows(miFila).Cells("ColRSucursalori").Value.ToString
        sDestino = GridRecibidos.Rows(miFila).Cells("ColRSucursaldes").Value.ToString
        sTipoMovto = GridRecibidos.Rows(miFila).Cells("ColES").Value
        If sTipoMovto = "TRAENV" Then
            EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sOrigen, MovimientoInv, "Estatus")
            If UCase(Trim(EstatusMovimientoInv)) <> "ACTUALIZAD" Then
                MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de ACTUALIZD, no es Posible RECIBIRLO", vbCritical, "Estatus Incorrecto")
                Return
            Else
                ' The detail form is opened only when the receive call succeeds. It then shows
                ' movement glb_sMovimientoTraRec, which is read right after that call.
                If ALM_SP_Recibir_TRAENV(Glb_Id_Empresa, Trim(sOrigen), Trim(MovimientoInv)) Then
                    FrmTraspasosDet.Dispose()
                    ' Only the return button stays visible, so the received movement is shown
                    ' without accept or cancel.
                    FrmTraspasosDet.cmdRegresar.Visible = True
                    FrmTraspasosDet.CmdAceptar.Visible = False
                    FrmTraspasosDet.CmdCancela.Visible = False
                    FrmTraspasosDet.txtTipo.Text = "TRAREC"
                    FrmTraspasosDet.txtMovimiento.Text = glb_sMovimientoTraRec
                    ' Origin and destination are swapped: the receiving branch becomes the origin
                    ' of the TRAREC movement.
                    FrmTraspasosDet.txtSucOrigen.Text = sDestino
                    FrmTraspasosDet.txtSucDestino.Text = sOrigen

                    FrmTraspasosDet.ShowDialog()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears all three highlight panels, so each tab button can then colour exactly one.
    ''' </summary>
    Private Sub QuitarTabSeleccionado()
        Me.PanelSelectedSOLTRA.BackColor = Color.Transparent
        Me.PanelSelectedTRAENV.BackColor = Color.Transparent
        Me.PanelSelectedTraRec.BackColor = Color.Transparent
    End Sub
    ''' <summary>
    ''' Assigning SelectedTab raises SelectedIndexChanged only when the tab actually changes. The
    ''' explicit TabActual call covers the case where the tab was already selected. When both run,
    ''' the result is the same, because TabActual only sets visibility and labels.
    ''' </summary>
    Private Sub btnTabSolTra_Click(sender As Object, e As EventArgs) Handles btnTabSolTra.Click
        QuitarTabSeleccionado()
        Me.PanelSelectedSOLTRA.BackColor = Me.ColorTabSeleccionado
        Me.SSTab.SelectedTab = Me.TabSolicitudes
        TabActual()

    End Sub

    Private Sub btnTabTraEnv_Click(sender As Object, e As EventArgs) Handles btnTabTraEnv.Click
        QuitarTabSeleccionado()
        Me.PanelSelectedTRAENV.BackColor = Me.ColorTabSeleccionado
        Me.SSTab.SelectedTab = Me.TabEnviados
        TabActual()
    End Sub

    Private Sub btnTabTraRec_Click(sender As Object, e As EventArgs) Handles btnTabTraRec.Click

        QuitarTabSeleccionado()
        Me.PanelSelectedTraRec.BackColor = Me.ColorTabSeleccionado
        Me.SSTab.SelectedTab = Me.TabRecibidos
        TabActual()
    End Sub

    Private Sub FrameAcciones_Enter(sender As Object, e As EventArgs) Handles FrameAcciones.Enter

    End Sub

    Private Sub TabSolicitudes_Click(sender As Object, e As EventArgs) Handles TabSolicitudes.Click

    End Sub

    ''' <summary>
    ''' Rejects a request. The row must be of type SOLTRA, and its stored status must be PENDIENTE
    ''' or ACEPTADO. After confirmation the reject procedure runs and the grids reload.
    ''' </summary>
    Private Sub btnRechazarSol_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRechazarSol.Click
        Dim miFila As Integer

        If GridEnviados.Rows.Count() < 1 OrElse GridEnviados.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Return
        End If
        miFila = GridEnviados.CurrentRow.Index
        glb_iAccionTraspasos = 3
        MovimientoInv = GridEnviados.Rows(miFila).Cells("ColEMovimiento").Value.ToString
        sOrigen = GridEnviados.Rows(miFila).Cells("ColESucursalori").Value.ToString
        sDestino = GridEnviados.Rows(miFila).Cells("ColESucursaldes").Value.ToString
        sTipoMovto = GridEnviados.Rows(miFila).Cells("ColETipoMovimiento").Value
        If sTipoMovto = "SOLTRA" Then
            EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sOrigen, MovimientoInv, "Estatus")
            If UCase(Trim(EstatusMovimientoInv)) <> "PENDIENTE" And UCase(Trim(EstatusMovimientoInv)) <> "ACEPTADO" Then
                MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de PENDIENTE, no es Posible RECHAZARLO", vbCritical, "Estatus Incorrecto")
                Return
            Else
                Dim iRes As Integer

                iRes = MsgBox("Deseas Rechazar la Solicitud de Traspaso con Movimiento : " & Trim(sTipoMovto.ToUpper) & "-" & Trim(MovimientoInv) & " ?", vbQuestion + vbYesNo, "Confirmar")
                ' Answering No leaves the movement unchanged, but the shared variables set above
                ' stay as assigned.
                If iRes = vbNo Then Return
                If ALM_SP_Rechazar_SOLTRA(Glb_Id_Empresa, sOrigen.Trim, MovimientoInv.Trim) Then
                    MsgBox("El Movimiento se Rechazó satisfactoriamente ", vbExclamation, "Atencion")
                    RellenaGrid()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Only the sent tab can continue, and only with rows present and a grid status exactly equal
    ''' to ACTUALIZAD. That comparison is case-sensitive and untrimmed, and it reads the grid column
    ''' rather than re-reading storage. Both branches below end in GeneraXMLCP when they succeed.
    ''' </summary>
    Private Sub btnGenerarCfdiTraslado_Click(sender As Object, e As EventArgs) Handles btnGenerarCfdiTraslado.Click
        Select Case SSTab.SelectedTab.Name
            Case "TabSolicitudes"
                MsgBox("No se pueden generar CFDI de traslado para Solicitudes de Traspaso ", vbOKOnly, "Error ( GenerarCfdiTraslado )")
                Return
            Case "TabEnviados"
                If GridEnviados.Rows.Count = 0 Then
                    MsgBox("No existe información para generar CFDI Traslado ", vbOKOnly, "Error ( GenerarCfdiTraslado )")
                    Return
                Else
                    MovimientoInv = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento").Value.ToString
                    EstatusMovimientoInv = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEEstatus").Value.ToString
                    If EstatusMovimientoInv <> "ACTUALIZAD" Then
                        MsgBox("Solo Se Pueden Registrar Traspasos Actualizados ", vbCritical, "Error ( GenerarCfdiTraslado )")
                        Return
                    End If
                End If
            Case "TabRecibidos"
                MsgBox("No se pueden generar CFDI de traslado para Traspasos recibidos  ", vbOKOnly, "Error ( GenerarCfdiTraslado )")
                Return
        End Select
        If rbSinCartaPorte.Checked Then
            ' Without a carta porte, the transfer record is inserted directly with client XXX, 0
            ' and the type TRASPASO, and the XML is built only if the insert reports success.
            If CFDI_INSERTAR_TRASLADO("XXX", MovimientoInv, 0, "TRASPASO") Then
                GeneraXMLCP()
            End If
        Else
            FrmTrasladoCartaPorte.lblMovimiento.Text = MovimientoInv
            FrmTrasladoCartaPorte.lblTipoCartaPorte.Text = "TRASPASO"
            FrmTrasladoCartaPorte.lblid_cliente.Text = "XXX"
            FrmTrasladoCartaPorte.StartPosition = FormStartPosition.CenterScreen
            FrmTrasladoCartaPorte.ShowDialog()
            ' The result flag is read before Close, because Close plus Nothing discard the form's
            ' default instance.
            Dim Movimiento As Boolean = FrmTrasladoCartaPorte.Movimiento
            FrmTrasladoCartaPorte.Close()
            FrmTrasladoCartaPorte = Nothing

            If Movimiento Then GeneraXMLCP()

        End If

    End Sub
    ''' <summary>
    ''' Builds the XML again for a row that already has a transfer record, without inserting a new
    ''' one.
    ''' </summary>
    Private Sub BtnGeneraXML_Click(sender As Object, e As EventArgs) Handles BtnGeneraXML.Click
        GeneraXMLCP()
    End Sub
    ''' <summary>
    ''' Uses the transfer-record id from column ColMovimiento_CFDI_Traslado of the current sent-grid
    ''' row. An empty id stops with a message, because the XML needs an existing record. After the
    ''' XML is created, the grids reload.
    ''' </summary>
    Sub GeneraXMLCP()
        Dim Movimiento_CFDI_Traslado As String

        Select Case SSTab.SelectedTab.Name
            Case "TabSolicitudes"
                MsgBox("No se pueden generar CFDI de traslado para Solicitudes de Traspaso ", vbOKOnly, "Error ( GeneraXML )")
                Return
            Case "TabEnviados"
                If GridEnviados.Rows.Count = 0 Then
                    MsgBox("No existe información para generar CFDI Traslado ", vbOKOnly, "Error ( GeneraXML )")
                    Return
                Else
                    Movimiento_CFDI_Traslado = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColMovimiento_CFDI_Traslado").Value.ToString
                    If Movimiento_CFDI_Traslado = "" Then
                        MsgBox("Para Generar un XML debe existir un Registro de Traslado", vbOKOnly, "Error ( GeneraXML )")
                        Return
                    End If

                End If
            Case "TabRecibidos"
                MsgBox("No se pueden generar CFDI de traslado para Traspasos recibidos  ", vbOKOnly, "Error ( GeneraXML )")
                Return
        End Select
        CFDI_CREAR_XML_TCP(Movimiento_CFDI_Traslado)

        RellenaGrid()

    End Sub

    Private Sub pnlFormas_Paint(sender As Object, e As PaintEventArgs) Handles pnlFormas.Paint

    End Sub
    ''' <summary>
    ''' Three mutually exclusive blocks keyed on the selected tab's name. The request tab shows the
    ''' create, edit, delete, query and request buttons. The sent tab shows accept, reject and send.
    ''' The received tab shows only receive. The two labels name the branch role in each grid, for
    ''' example Envia and then Recibe on the sent tab. A tab with any other name leaves every
    ''' control as it was.
    ''' </summary>
    Sub TabActual()
        If Me.SSTab.SelectedTab.Name = "TabSolicitudes" Then
            Me.cmdNuevo.Visible = True
            Me.cmdModificar.Visible = True
            Me.cmdEliminar.Visible = True
            Me.cmdConsultar.Visible = True
            Me.BtnSolicitar.Visible = True
            Me.btnAceptarSol.Visible = False
            Me.btnRechazarSol.Visible = False
            Me.btnRecibir.Visible = False
            Me.btnEnviar.Visible = False
            Me.lblTituloSuc.Text = "Solicita"
            Me.lbltituloSuc1.Text = "Envia"
        End If
        If Me.SSTab.SelectedTab.Name = "TabEnviados" Then
            Me.cmdNuevo.Visible = False
            Me.cmdModificar.Visible = False
            Me.cmdEliminar.Visible = False
            Me.cmdConsultar.Visible = False
            Me.BtnSolicitar.Visible = False
            Me.btnAceptarSol.Visible = True
            Me.btnRechazarSol.Visible = True
            Me.btnRecibir.Visible = False
            Me.btnEnviar.Visible = True
            Me.lblTituloSuc.Text = "Envia"
            Me.lbltituloSuc1.Text = "Recibe"
        End If
        If Me.SSTab.SelectedTab.Name = "TabRecibidos" Then
            Me.cmdNuevo.Visible = False
            Me.cmdModificar.Visible = False
            Me.cmdEliminar.Visible = False
            Me.cmdConsultar.Visible = False
            Me.BtnSolicitar.Visible = False
            Me.btnAceptarSol.Visible = False
            Me.btnRechazarSol.Visible = False
            Me.btnRecibir.Visible = True
            Me.btnEnviar.Visible = False
            Me.lblTituloSuc.Text = "Recibe"
            Me.lbltituloSuc1.Text = "Envia"
        End If
    End Sub
    ''' <summary>
    ''' Opens the detail form for the double-clicked row; header double-clicks (row -1) are ignored.
    ''' Unlike the buttons, this uses e.RowIndex, not the current row.
    ''' </summary>
    Private Sub GridEnviados_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridEnviados.CellDoubleClick
        Dim miFila As Integer

        miFila = e.RowIndex
        If miFila < 0 Then
            Exit Sub
        End If
        MovimientoInv = GridEnviados.Rows(miFila).Cells("ColEMovimiento").Value.ToString
        sOrigen = GridEnviados.Rows(miFila).Cells("ColESucursalori").Value.ToString
        sDestino = GridEnviados.Rows(miFila).Cells("ColESucursaldes").Value.ToString
        sTipoMovto = GridEnviados.Rows(miFila).Cells("ColETipoMovimiento").Value.ToString
        ' The status is read fresh and compared below exactly as returned, with no trimming or
        ' case change.
        EstatusMovimientoInv = DameValorMovtoAlmacen(NetVariables.Glb_Id_Empresa, sOrigen, MovimientoInv, "Estatus")
        FrmTraspasosDet.Dispose()

        ' A request opens in view mode: action 3, with only the return button shown.
        If sTipoMovto = "SOLTRA" Then
            glb_iAccionTraspasos = 3
            FrmTraspasosDet.CmdAceptar.Visible = False
            FrmTraspasosDet.CmdCancela.Visible = False
            FrmTraspasosDet.cmdRegresar.Visible = True
        End If
        ' A sent transfer opens with action 2 while its status is CAPTURA, for example a draft,
        ' and with action 3 otherwise. Accept and cancel are hidden in both cases. A type that is
        ' neither SOLTRA nor TRAENV keeps whatever glb_iAccionTraspasos held before.
        If sTipoMovto = "TRAENV" Then
            If EstatusMovimientoInv = "CAPTURA" Then
                glb_iAccionTraspasos = 2
            Else
                glb_iAccionTraspasos = 3
            End If

            FrmTraspasosDet.CmdAceptar.Visible = False
            FrmTraspasosDet.CmdCancela.Visible = False

        End If

        ' The article frame is always hidden when the form is opened this way, whatever the
        ' movement type.
        FrmTraspasosDet.FrameArticulos.Visible = False
        FrmTraspasosDet.txtTipo.Text = sTipoMovto
        FrmTraspasosDet.txtMovimiento.Text = MovimientoInv
        FrmTraspasosDet.txtSucOrigen.Text = sOrigen
        FrmTraspasosDet.txtSucDestino.Text = sDestino
        FrmTraspasosDet.ShowDialog()
    End Sub
End Class
