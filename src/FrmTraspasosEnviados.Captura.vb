' Capture side of the inventory transfer form, covering sent transfers (TRAENV) and received
' transfers (TRAREC). The mode in AccionMovtosInv drives it: mode 1 creates a transfer header,
' mode 5 creates a receipt linked to a sent movement, mode 2 modifies, and any other value returns
' the form to browse state. Article lines are loaded on leaving the code box, checked for cost
' limits, duplicates and availability, then added to dtDetalleMovtosInv, which feeds the grid and
' the running totals. Tab changes pass only through ResetTABS, which sets the iSelectTab flag that
' SSTab_Selecting requires.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports System.Windows.Forms
Imports calvaTix.Conts

Partial Public Class FrmTraspasosEnviados
    Inherits Form

    ''' <summary>
    ''' Saves the transfer for the current mode and, after a successful insert, moves the form into
    ''' mode 2 so the next press modifies the saved document.
    ''' </summary>
    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAceptar.Click
        Dim stra As String
        Dim strb() As String
        Dim strResp() As String
        ' The header checks apply only to modes 1, 2 and 5; any other mode skips them and falls to
        ' Case Else, which resets the form.
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 5 Then
            If Glb_Id_Empresa.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una cotizacion sin haber especificado la Empresa, Favor de Verificar", MsgBoxStyle.Critical, "Empresa Incorrecta")
                Exit Sub
            End If
            If cboOrigen.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar un traspaso sin haber especificado la sucursal Origen, Favor de Verificar", MsgBoxStyle.Critical, "Sucursal Origen Incorrecta")
                cboOrigen.Focus()
                Exit Sub
            End If
            If cboDestino.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar un traspaso sin haber especificado la sucursal Destino, Favor de Verificar", MsgBoxStyle.Critical, "Sucursal Destino Incorrecta")
                cboDestino.Focus()
                Exit Sub
            End If
            If TxtConcepto.Text.Trim.Length <= 0 Then
                MsgBox("El Campo Concepto es obligatorio", MsgBoxStyle.Critical, "Concepto Incorrecto")
                TxtConcepto.Focus()
                Exit Sub
            End If
        End If
        Select Case AccionMovtosInv
            Case 1 'Un Alta
                ' Builds the header array for the insert. Index 3 and index 9 hold the same date
                ' string, and index 8 copies the "0" in index 4. ReDim(12) makes 13 slots, but
                ' only 0 to 11 are filled.
                stra = Pub_FechayHora_Str(DpFecha.Value, 0)
                ReDim strb(12)
                strb(0) = Glb_Id_Empresa.Trim
                strb(1) = cboOrigen.Text.Trim
                strb(2) = cboDestino.Text.Trim
                strb(3) = stra
                strb(4) = CType(0, String)
                ' iTipoOpc selects the document type: 1 gives a sent transfer (TRAENV), and any
                ' other value gives a received one (TRAREC).
                If iTipoOpc = 1 Then strb(5) = "TRAENV" Else strb(5) = "TRAREC"
                strb(6) = TxtConcepto.Text.Trim
                strb(7) = txtComentarios.Text.Trim
                strb(8) = strb(4)
                strb(9) = stra
                strb(10) = ""
                strb(11) = ""
                ReDim strResp(4)
                ' Only the header is inserted here, because the detail argument is Nothing. The
                ' response holds the movement id in slot 0, the folio in slot 1 and a status in
                ' slot 2, where 0 means success.
                strResp = ALM_SP_Insertar_MovtosInvent(strb, Nothing)
                If Val(strResp(2)) = 0 Then
                    txtMovimiento.Text = strResp(0)
                    txtFolio.Text = strResp(1)
                    MsgBox("El Movimiento " & Trim(txtTipo.Text) & "- " & txtFolio.Text & "  Ha Sido Dado De Alta Correctamente", vbInformation, "Movimiento de Almacen ")
                    Cursor = Cursors.Default
                    ' Switching to mode 2 makes the next CmdAceptar press go through the
                    ' modification branch for this same document.
                    AccionMovtosInv = 2
                    RellenaGridDetalle(txtMovimiento.Text, "")
                    ' With no detail rows yet, the article frame is opened for capture. If rows
                    ' already exist, the frame is locked, and Actualizar runs only while the
                    ' stored status still reads CAPTURA.
                    If GridArti.Rows.Count <= 0 Then
                        FrameArticulos.Enabled = True
                    Else
                        FrameArticulos.Enabled = False
                        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, cboOrigen.Text.Trim, txtMovimiento.Text.Trim, "Estatus")
                        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                            Actualizar(txtTipo.Text, txtMovimiento.Text.Trim, cboOrigen.Text.Trim)
                        End If
                    End If
                Else
                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", vbInformation, "Movimiento de Almacen")
                End If
            Case 2 'Modificacion de Encabezados O detalles
                ' The document date is reset to today before the modification, so the modified
                ' header always carries the current date instead of the originally captured one.
                DpFecha.Value = CType(Pub_Muestra_Fecha(Now.Date, 0), Date)
                stra = Pub_FechayHora_Str(DpFecha.Value, 0)
                Dim strFolio As String
                Dim strMovto, strMovdet, strSucursal, strtipo1 As String
                ' A sent transfer is keyed by txtMovimiento and belongs to the origin branch. A
                ' received one is keyed by txtMovimiento1 and belongs to the destination branch,
                ' and it keeps txtMovimiento as the linked sent movement for the detail reload.
                If iTipoOpc = 1 Then
                    strMovto = txtMovimiento.Text.Trim
                    strMovdet = ""
                    stra = Pub_FechayHora_Str(DpFecha.Value, 0)
                    strFolio = "TRAENV-" & txtFolio.Text
                    strSucursal = cboOrigen.Text.Trim
                    strtipo1 = "TRAENV"
                Else
                    strMovto = txtMovimiento1.Text.Trim
                    strMovdet = txtMovimiento.Text.Trim
                    stra = Pub_FechayHora_Str(DpFecha.Value, 0)
                    strFolio = "TRAREC -" & txtFolio1.Text
                    strSucursal = cboDestino.Text.Trim
                    strtipo1 = "TRAREC"
                End If
                ' Answering No leaves the document and the mode unchanged.
                If MsgBox("Deseas Modificar el Documento : " & strFolio & "      [" & Trim(strMovto) & "] ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then Exit Sub
                ReDim strb(10)
                strb(0) = strMovto
                strb(1) = stra
                strb(2) = ""
                strb(3) = TxtConcepto.Text.Trim
                strb(4) = txtComentarios.Text.Trim
                strb(5) = ""
                strb(6) = stra
                strb(7) = ""
                strb(8) = ""
                strb(9) = Glb_Usuario
                ReDim strResp(2)

                ' The current detail table goes with the header. In this branch success is read
                ' from slot 0 of the response, not slot 2 as in the inserts.
                strResp = ALM_SP_Modificar_MovtosInvent(strb, dtDetalleMovtosInv)
                If Val(strResp(0)) = 0 Then
                    MsgBox("El Movimiento  " & strFolio & "      [" & Trim(strMovto) & "]  se ha modificado satisfactoriamente", vbInformation, "Actualizacion de Cotizacion")
                    RellenaGridDetalle(strMovto, strMovdet)
                    EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, strSucursal.Trim, Trim(strMovto), "Estatus")
                    If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                        Actualizar(strtipo1, strMovto.Trim, strSucursal.Trim)
                    End If
                    ' The mode must return to 0 before ResetTABS runs, because ResetTABS reads it
                    ' to choose the browse tab instead of the capture tab.
                    AccionMovtosInv = 0
                    Reset()
                    ActivaAcciones()
                    DesActivaOpciones()
                    DesActivaControles()
                    ResetTABS()
                Else
                    MsgBox("El documento no se actualizo verifique informacion  ", vbInformation, "Error al Actualizar Documento")
                    Exit Sub
                End If
            ' Creates the receiving movement for a sent transfer. It sends the detail table with
            ' the header and links the new receipt to the sent movement through index 11.
            Case 5 ' crear una entrada por traspaspo recibido
                stra = Pub_FechayHora_Str(DpFecha.Value, 0)
                ReDim strb(12)
                strb(0) = Glb_Id_Empresa.Trim
                strb(1) = cboOrigen.Text.Trim
                strb(2) = cboDestino.Text.Trim
                strb(3) = stra
                strb(4) = CType(0, String)
                strb(5) = "TRAREC"
                strb(6) = TxtConcepto.Text.Trim
                strb(7) = txtComentarios.Text.Trim
                strb(8) = strb(4)
                strb(9) = stra
                strb(10) = ""
                strb(11) = txtMovimiento.Text.Trim
                ReDim strResp(4)
                ' On success the new receipt id and folio go into the second set of boxes
                ' (txtMovimiento1 and txtFolio1), so the sent movement in txtMovimiento stays
                ' visible.
                strResp = ALM_SP_Insertar_MovtosInvent(strb, dtDetalleMovtosInv)
                If Val(strResp(2)) = 0 Then
                    txtMovimiento1.Text = strResp(0)
                    txtFolio1.Text = strResp(1)
                    MsgBox("El Movimiento " & Trim(txtTipo1.Text) & "- " & txtFolio1.Text & "  Ha Sido Dado De Alta Correctamente", vbInformation, "Movimiento de Almacen ")
                    Cursor = Cursors.Default
                    AccionMovtosInv = 2
                    RellenaGridDetalle(txtMovimiento1.Text.Trim, txtMovimiento.Text.Trim)
                    If GridArti.Rows.Count <= 0 Then
                        FrameArticulos.Enabled = True
                    Else
                        FrameArticulos.Enabled = False
                        ' The receipt's status is looked up under the destination branch, because
                        ' that is where the receipt is recorded.
                        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, cboDestino.Text.Trim, txtMovimiento1.Text.Trim, "Estatus")
                        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                            Actualizar(txtTipo1.Text, txtMovimiento1.Text.Trim, cboDestino.Text.Trim)
                        End If
                    End If
                Else
                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", vbInformation, "Movimiento de Almacen")
                End If
            Case Else
                AccionMovtosInv = 0
                Reset()
                ActivaAcciones()
                DesActivaOpciones()
                DesActivaControles()
                ResetTABS()
        End Select
    End Sub

    ''' <summary>
    ''' Drops any capture in progress. It reloads the browse grid, returns to mode 0 and clears the
    ''' header and article entry. ResetTABS comes after the mode change so that it selects the
    ''' browse tab.
    ''' </summary>
    Private Sub CmdCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancela.Click
        RellenaGrid()
        AccionMovtosInv = 0
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        Reset()
        resetArticulo()
        ResetTABS()
        CmdSalir.Enabled = True
        Me.Text = My.Application.Info.ProductName & " Consulta de Documentos de Clientes "
    End Sub

    ''' <summary>
    ''' Computes the current article line. For example, cost 10, quantity 3 and VAT 16 give importe
    ''' 30.00, impiva 4.80 and subtotal 34.80. Val turns non-numeric text into 0, which zeroes the
    ''' result instead of raising an error.
    ''' </summary>
    Sub CalcularTotalArticulo()
        Dim Canti As Double
        Dim Costo As Double
        Dim Imptot As Double
        Dim iva As Double
        Dim ImpIva As Double
        Costo = Val(TxtCosto.Text)
        Canti = Val(CmbCantidad.Text)
        iva = Val(CboIVA.Text)
        Imptot = Costo * Canti
        ImpIva = Imptot * (iva / 100)
        Dim iSubtotal As Double
        iSubtotal = Imptot + ImpIva
        TxtSubTotal.Text = FormatNumber(iSubtotal, 2)
        TxtImpIva.Text = FormatNumber(ImpIva, 2)
        TxtImporte.Text = FormatNumber(Imptot, 2)
    End Sub

    ''' <summary>
    ''' Loads the typed article for the origin branch. Any error raised here, such as a failed
    ''' Double conversion of a returned field, jumps to MError, which clears the code and puts focus
    ''' back on it.
    ''' </summary>
    Private Sub TxtCodigoArticulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodigoArticulo.LostFocus
        On Error GoTo MError
        If TxtCodigoArticulo.Text.Trim.Length <= 0 Then Exit Sub
        If Len(Trim(TxtCodigoArticulo.Text)) <= 0 Then Exit Sub
        Dim clv_suc_ori As String
        clv_suc_ori = pubTraerClaveSucursal(cboOrigen.Text)
        Dim strResp() As String
        strResp = TraeDatosArticuloVta("", Trim(TxtCodigoArticulo.Text), clv_suc_ori, Trim(cboOrigen.Text), Trim(Glb_Id_Empresa), Me.txtMovimiento.Text, 0, "MXN")
        ' The add button is enabled first and turned off again by each failing cost check. The
        ' duplicate exit below leaves it on, because cmdAgregaaArt repeats that check.
        cmdAgregaaArt.Enabled = True
        ' A first field of "0" means the article was not found; in that case no fields are filled.
        If strResp(0).Trim = "0" Then
            MsgBox("El Articulo no ha sido localizado")
        Else
            TxtNombreArticulo.Text = strResp(1)
            TxtUnidadVta.Text = strResp(4)
            TxtCosto.Text = CType(strResp(11), Double)
            txtCostoMin.Text = CType(strResp(19), Double)
            txtCostoMax.Text = CType(strResp(20), Double)
            CboIVA.Text = strResp(3).Trim
            txtDivision.Text = strResp(7).Trim
            txtDepto.Text = strResp(6).Trim
            txtFamilia.Text = strResp(5)
            txtInventariable.Text = strResp(13)
            TxtExistencia.Text = strResp(8)
            txtPedida.Text = strResp(10)
            ' Available quantity is stock minus quantity already ordered. For example, 50 in stock
            ' with 12 ordered shows 38.
            txtDisponible.Text = CType(strResp(8), Double) - CType(strResp(10), Double)
            ' Quantity defaults to 1, so the line totals show a single unit as soon as the article
            ' loads.
            CmbCantidad.Text = CType(1, String)
            CalcularTotalArticulo()
            If dtDetalleMovtosInv.Rows.Count > 0 Then
                ' Duplicates are rejected only for inventoried articles (inventariable above 0);
                ' non-inventoried articles may appear on several lines. And evaluates both sides,
                ' so the CDbl conversion runs even when no row matches.
                If dtDetalleMovtosInv.Select("Articulo='" & TxtCodigoArticulo.Text.Trim.Replace("'", "''") & "'").Count > 0 And CDbl(txtInventariable.Text) > 0 Then
                    MsgBox("El articulo ya se encuentra en el Traspaso,imposible de agregar ", vbExclamation, "Articulo duplicado")
                    Exit Sub
                End If
            End If
            ' The checks run in order: cost present, minimum present, maximum present, then cost
            ' within the range. For example, cost 12 with limits 10 and 15 passes, while cost 9
            ' stops at the minimum check.
            If TxtCosto.Text.Trim.Length <= 0 Or CDbl(TxtCosto.Text) = 0 Then
                MsgBox("El Articulo no tiene un Costo asignado verifiquelo antes de continuar")
                cmdAgregaaArt.Enabled = False
                Exit Sub
            End If
            If txtCostoMin.Text.Trim.Length <= 0 Or CDbl(txtCostoMin.Text) = 0 Then
                MsgBox("El Articulo no tiene un Costo Minimo como parametro de validacion verifiquelo antes de continuar")
                cmdAgregaaArt.Enabled = False
                Exit Sub
            End If
            If txtCostoMax.Text.Trim.Length <= 0 Or CDbl(txtCostoMax.Text) = 0 Then
                MsgBox("El Articulo no tiene un Costo Maximo como parametro de validacion verifiquelo antes de continuar")
                cmdAgregaaArt.Enabled = False
                Exit Sub
            End If
            If CDbl(TxtCosto.Text) < CDbl(txtCostoMin.Text) Then
                MsgBox("El Articulo tiene un Costo Menor al Costo Minimo Permitido, verifiquelo antes de continuar")
                cmdAgregaaArt.Enabled = False
                Exit Sub
            End If
            If CDbl(TxtCosto.Text) > CDbl(txtCostoMax.Text) Then
                MsgBox("El Articulo tiene un Costo Mayor al Costo Maximo Permitido, verifiquelo antes de continuar")
                cmdAgregaaArt.Enabled = False
                Exit Sub
            End If

            ' Missing division, department or family only turns the box red. It does not block
            ' adding the article.
            If txtDivision.Text.Trim.Length <= 0 Then
                txtDivision.BackColor = Color.Red
            Else
                txtDivision.BackColor = Color.White
            End If
            If txtDepto.Text.Trim.Length <= 0 Then
                txtDepto.BackColor = Color.Red
            Else
                txtDepto.BackColor = Color.White
            End If
            If txtFamilia.Text.Trim.Length <= 0 Then
                txtFamilia.BackColor = Color.Red
            Else
                txtFamilia.BackColor = Color.White
            End If
        End If
        Exit Sub
MError:
        MsgBox(Err.Description, MsgBoxStyle.Critical, Str(Err.Number) + "Al traer articulo")
        TxtCodigoArticulo.Text = ""
        TxtCodigoArticulo.Focus()
    End Sub

    ''' <summary>
    ''' Totals are recomputed only when the text is numeric, so an empty or partly typed quantity
    ''' keeps the last totals shown.
    ''' </summary>
    Private Sub CmbCantidad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCantidad.TextChanged
        If IsNumeric(CmbCantidad.Text) = True Then
            CalcularTotalArticulo()
        End If
    End Sub

    ''' <summary>
    ''' Appends the loaded article as a new detail row after checks for duplicates and availability.
    ''' Any runtime error is shown in a message, and no row is added.
    ''' </summary>
    Private Sub cmdAgregaaArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAgregaaArt.Click
        On Error GoTo MError
        If TxtCodigoArticulo.Text.Trim.Length <= 0 Then
            MsgBox("Debes especificar el Articulo a Agregar", MsgBoxStyle.Exclamation, "Agregando Articulo ")
            Exit Sub
        End If
        ' Both the temporary detail table and the main detail table are searched. An inventoried
        ' article already present in either one is refused.
        If dtDetalleMovtosInvTempo.Rows.Count > 0 Then
            If dtDetalleMovtosInvTempo.Select("Articulo='" & TxtCodigoArticulo.Text.Trim.Replace("'", "''") & "'").Count > 0 And CDbl(txtInventariable.Text) > 0 Then
                MsgBox("El articulo ya se encuentra en el movimiento temporal que se generara,imposible de agregar ", vbExclamation, "Articulo duplicado")
                Exit Sub
            End If
        End If
        If dtDetalleMovtosInv.Rows.Count > 0 Then
            If dtDetalleMovtosInv.Select("Articulo='" & TxtCodigoArticulo.Text.Trim.Replace("'", "''") & "'").Count > 0 And CDbl(txtInventariable.Text) > 0 Then
                MsgBox("El articulo ya se encuentra en el movimiento,imposible de agregar ", vbExclamation, "Articulo duplicado")
                Exit Sub
            End If
        End If
        ' Recomputing here makes the stored line amounts match the current quantity, even if the
        ' last quantity edit was not numeric.
        CalcularTotalArticulo()
        ' Availability is checked only for inventoried articles, at the origin branch. For
        ' example, 5 available with 8 requested is refused, and 0 available is refused for any
        ' quantity.
        If CDbl(txtInventariable.Text) > 0 Then
            Dim Disponibilidad As Decimal
            Disponibilidad = ValidaDisponibilidad_Articulo(Glb_Id_Empresa, cboOrigen.Text.Trim, TxtCodigoArticulo.Text)
            If Disponibilidad <= 0 Then
                MsgBox("No hay cantidad disponible para el articulo solicitado " & TxtCodigoArticulo.Text & " ", vbExclamation, "Articulo sin disponibilidad")
                Exit Sub
            ElseIf Val(CmbCantidad.Text) > Disponibilidad Then
                MsgBox("La cantidad solicitada supera la disponible (" & Disponibilidad & ") del articulo " & TxtCodigoArticulo.Text & " ", vbExclamation, "Articulo con disponibilidad menor a la solicitada")
                Exit Sub
            End If
        End If
        ' The new row takes the header movement id. Received starts at 0 and Renglon at 0 until
        ' the document is saved.
        Me.RowTemDetalle = dtDetalleMovtosInv.NewRow
        RowTemDetalle.Item("Movimiento") = Me.txtMovimiento.Text.Trim
        RowTemDetalle.Item("Articulo") = TxtCodigoArticulo.Text
        RowTemDetalle.Item("Descripcion") = TxtNombreArticulo.Text.Trim
        RowTemDetalle.Item("unidadvta") = TxtUnidadVta.Text.Trim
        RowTemDetalle.Item("enviada") = Val(CmbCantidad.Text)
        RowTemDetalle.Item("recibida") = CType(0, Integer)
        RowTemDetalle.Item("costo") = Val(TxtCosto.Text)
        RowTemDetalle.Item("iva") = Val(CboIVA.Text)
        RowTemDetalle.Item("impiva") = FormatNumber(TxtImpIva.Text, 2)
        RowTemDetalle.Item("importe") = FormatNumber(TxtImporte.Text, 2)
        RowTemDetalle.Item("subtotal") = FormatNumber(TxtSubTotal.Text, 2)
        RowTemDetalle.Item("Renglon") = CType(0, Integer)
        dtDetalleMovtosInv.Rows.Add(RowTemDetalle)
        ' Rebinding the grid and recomputing totals keeps both in step with the table. The entry
        ' fields are then cleared and focus returns to the code for the next article.
        GridArti.DataSource = dtDetalleMovtosInv
        TotalesCotizacion()
        resetArticulo()
        TxtCodigoArticulo.Focus()
        Exit Sub
MError:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub

    Private Sub CmbCantidad_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCantidad.LostFocus
    End Sub

    Private Sub cmdQuitarArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitarArt.Click
        On Error GoTo MError
        If GridArti.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevamente", MsgBoxStyle.Information, "No ahi Articulo seleccinado")
        Else
            ' The table row bound to the grid's current row is deleted. An error with no
            ' current row goes to the message below.
            CType(Me.GridArti.CurrentRow.DataBoundItem, System.Data.DataRowView).Row.Delete()
            ' After the row is removed, the grid is rebound and the totals are recomputed from the
            ' remaining rows.
            GridArti.DataSource = dtDetalleMovtosInv
            TotalesCotizacion()
        End If
        Exit Sub
MError:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub

    Private Sub CmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Sub EnviarCotizacion(ByVal iopc As Integer)

    End Sub

    ''' <summary>
    ''' Moves to the capture tab in modes 1 to 5, or to the browse tab when both modes are 0.
    ''' Otherwise no tab change is made. Each move first sets iSelectTab so that SSTab_Selecting
    ''' allows it.
    ''' </summary>
    Sub ResetTABS()
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 3 Or AccionMovtosInv = 4 Or AccionMovtosInv = 5 Then
            iSelectTab = 1
            SSTab.SelectTab(TabCaptura)
        Else
            If AccionClientes = 0 Then
                iSelectTab = 1
                SSTab.SelectTab(TabConsulta)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets a tab change through only once after iSelectTab has been set to 1, then clears the
    ''' flag. Every other change, including a user clicking a tab, is cancelled.
    ''' </summary>
    Private Sub SSTab_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles SSTab.Selecting
        If iSelectTab = 1 Then
            e.Cancel = False
            iSelectTab = 0
        Else
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Opens the article selector limited to active articles, then takes the code from Glb_Articulo
    ''' once the dialog closes. Errors are skipped because of Resume Next.
    ''' </summary>
    Private Sub BtnBuscarArticulo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarArticulo.Click
        On Error Resume Next
        frmSelArticulo.cmbEstatus.Text = "ACTIVO"
        frmSelArticulo.cmbEstatus.Enabled = False
        frmSelArticulo.ShowDialog()
        TxtCodigoArticulo.Text = Glb_Articulo
        TxtNombreArticulo.Text = TraeArticulo(TxtCodigoArticulo.Text, "")
        ' Setting the text does not raise LostFocus, so the handler is called directly to load
        ' stock, costs and VAT and to run its checks.
        TxtCodigoArticulo_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' Rebuilds the document totals from the detail table. TxtTotSubTotal gets the sum of importe
    ''' (amounts before VAT), and txtTotImporte gets the sum of subtotal (amounts including VAT).
    ''' With no rows, every total shows 0.
    ''' </summary>
    Sub TotalesCotizacion()
        If dtDetalleMovtosInv.Rows.Count > 0 Then
            ' count(Articulo) counts rows that have an article code, while TxtTotRenglones shows
            ' the raw row count.
            TxtTotArticulos.Text = FormatNumber(dtDetalleMovtosInv.Compute("count(Articulo)", ""), 0)
            TxtTotImpIva.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(impiva)", ""), 2)
            TxtTotRenglones.Text = FormatNumber(dtDetalleMovtosInv.Rows.Count, 0)
            TxtTotSubTotal.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(importe)", ""), 2)
            txtTotImporte.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(subtotal)", ""), 2)
        Else
            TxtTotArticulos.Text = CType(0, String)
            TxtTotImpIva.Text = CType(0, String)
            TxtTotRenglones.Text = CType(0, String)
            TxtTotSubTotal.Text = CType(0, String)
            txtTotImporte.Text = CType(0, String)
        End If
    End Sub

End Class
