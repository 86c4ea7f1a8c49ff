' Drives the capture screen for a warehouse transfer movement, with a header (branches, date,
' concept, comments) and a grid of article lines held in dtDetalleMovtosInv. The shared
' AccionMovtosInv value picks the Accept path: 1 inserts a new header, 5 inserts a TRAREC movement
' with its lines, 2 saves changes and 6 accepts a request. Entering an article code looks up the
' article, checks its cost against its minimum and maximum, and computes line amounts. Adding
' checks for duplicates and stock before appending a row and refreshing the totals. After a
' successful insert the form stays open in action 2, so the next Accept saves changes.
Partial Public Class FrmTraspasosDet
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Validates the header, builds the parameter array that the chosen action expects, calls the
    ''' matching stored-procedure wrapper, and decides from the returned array whether to stay open
    ''' or close.
    ''' </summary>
    Private Sub CmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAceptar.Click

        Dim AnswerTxt As MsgBoxResult
        ' Datos and Datos5 share the 12-slot layout read by ALM_SP_Insertar_MovtosInvent, and
        ' Datos2 uses the 10-slot layout for modify and accept. DatosMov receives whatever array
        ' the wrapper returns.
        Dim Datos(12) As String

        Dim Datos2(10) As String

        Dim Datos5(12) As String
        Dim DatosMov(4) As String

        'VALDIDACION DE PARAMETROS OBLIGATORIOS PARA EL MOVIMIENTO
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 5 Then
            ' Only actions 1, 2 and 5 are validated here; action 6 reaches its stored procedure
            ' without these header checks.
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
        ' Any action other than 1, 2, 5 or 6, such as 0, matches no case and falls straight
        ' through to Me.Close.
        Select Case AccionMovtosInv

            Case 1  'ALTA

                Dim FechayHora As String
                ' The movement date comes from the picker as the user left it, unlike actions 2
                ' and 6, which reset it to today first.
                FechayHora = Pub_FechayHora_Str(DpFecha.Value, 0)


                Datos(0) = Glb_Id_Empresa.Trim
                Datos(1) = cboOrigen.Text.Trim
                Datos(2) = cboDestino.Text.Trim
                Datos(3) = FechayHora
                ' Slot 4 is stored as the string "0" and copied into slot 8, so both carry the
                ' same starting value.
                Datos(4) = 0
                Datos(5) = sTipoMovto
                Datos(6) = TxtConcepto.Text.Trim
                Datos(7) = txtComentarios.Text.Trim
                Datos(8) = Datos(4)
                Datos(9) = FechayHora
                Datos(10) = ""
                Datos(11) = ""

                ReDim DatosMov(4)
                ' Only the header is inserted here, because Nothing is passed instead of the
                ' detail table; lines are added later through the articles frame.
                DatosMov = Conexiones.ALM_SP_Insertar_MovtosInvent(Datos, Nothing)

                ' Success is judged by slot 2 of the result, with Val of a non-numeric or empty
                ' value giving 0. On success, slot 0 holds the new movement id and slot 1 the
                ' folio.
                If Val(DatosMov(2)) = 0 Then

                    txtMovimiento.Text = DatosMov(0)
                    txtFolio.Text = DatosMov(1)

                    MsgBox("El Movimiento " & Trim(txtTipo.Text) & "- " & txtFolio.Text & "  Ha Sido Dado De Alta Correctamente", MsgBoxStyle.Information, "Movimiento de Almacen ")
                    Me.Cursor = Cursors.Default
                    ' Switching to action 2 keeps the form open, so a later Accept goes down the
                    ' modify path for the same movement.
                    AccionMovtosInv = 2

                    RellenaGridDetalle(txtMovimiento.Text)

                    ' The articles frame stays editable only while the reloaded movement has no
                    ' lines; otherwise it is locked and the movement's status is read back.
                    If GridArti.Rows.Count <= 0 Then
                        FrameArticulos.Enabled = True
                    Else
                        FrameArticulos.Enabled = False
                        EstatusMovimientoInv = Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, cboOrigen.Text.Trim, txtMovimiento.Text.Trim, "Estatus")
                    End If

                Else
                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information, "Movimiento de Almacen")

                End If
                ' Inserts leave the form open; only the modify and accept paths reach Me.Close.
                Exit Sub

            Case 2 'Edicion discrecional del movimiento a voluntad


                ' The picker is overwritten with today's date, so the saved movement date is
                ' always the current day and not whatever the user picked.
                DpFecha.Value = Pub_Muestra_Fecha(Now.Date, 0)
                Dim FechayHora2 As String
                FechayHora2 = Pub_FechayHora_Str(DpFecha.Value, 0)


                AnswerTxt = MsgBox("Deseas Modificar el Documento : " & sTipoMovto & "-" & txtFolio.Text & "      [" & Trim(txtMovimiento.Text) & "] ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar")

                If AnswerTxt = MsgBoxResult.No Then
                    Exit Sub
                End If


                Datos2(0) = Trim(txtMovimiento.Text)
                Datos2(1) = FechayHora2
                Datos2(2) = ""
                Datos2(3) = TxtConcepto.Text.Trim
                Datos2(4) = txtComentarios.Text.Trim
                Datos2(5) = ""
                Datos2(6) = FechayHora2
                Datos2(7) = ""
                Datos2(8) = ""
                Datos2(9) = Glb_Usuario

                ReDim DatosMov(2)
                ' The whole detail table goes with the header, so rows added, changed or marked
                ' deleted on the grid are sent together.
                DatosMov = Conexiones.ALM_SP_Modifica_MovtosInvent(Datos2, dtDetalleMovtosInv)

                ' Here success is judged by slot 0 of the result, unlike the insert paths, which
                ' check slot 2. A failure exits so the form stays open for correction.
                If Val(DatosMov(0)) = 0 Then

                    MsgBox("El Movimiento  " & sTipoMovto & "-" & txtFolio.Text & "      [" & Trim(txtMovimiento.Text) & "]  se ha modificado satisfactoriamente", MsgBoxStyle.Information, "Actualiza Movimiento")

                Else

                    MsgBox("El documento no se actualizo verifique informacion  ", MsgBoxStyle.Information, "Error al Actualizar Documento")
                    Exit Sub

                End If

            ' Same flow as action 1, except that the movement type is fixed to TRAREC and the
            ' detail table is sent with the header.
            Case 5
                Dim FechayHora As String
                FechayHora = Pub_FechayHora_Str(DpFecha.Value, 0)


                Datos5(0) = Glb_Id_Empresa.Trim
                Datos5(1) = cboOrigen.Text.Trim
                Datos5(2) = cboDestino.Text.Trim
                Datos5(3) = FechayHora
                Datos5(4) = 0
                Datos5(5) = "TRAREC"
                Datos5(6) = TxtConcepto.Text.Trim
                Datos5(7) = txtComentarios.Text.Trim
                Datos5(8) = Datos5(4)
                Datos5(9) = FechayHora
                Datos5(10) = ""
                Datos5(11) = txtMovimiento.Text.Trim

                ReDim DatosMov(4)
                DatosMov = Conexiones.ALM_SP_Insertar_MovtosInvent(Datos5, dtDetalleMovtosInv)

                If Val(DatosMov(2)) = 0 Then

                    txtMovimiento.Text = DatosMov(0)
                    txtFolio.Text = DatosMov(1)

                    MsgBox("El Movimiento " & Trim(txtTipo.Text) & "- " & txtFolio.Text & "  Ha Sido Dado De Alta Correctamente", MsgBoxStyle.Information, "Movimiento de Almacen ")
                    Me.Cursor = Cursors.Default
                    AccionMovtosInv = 2

                    RellenaGridDetalle(txtMovimiento.Text.Trim)

                    If GridArti.Rows.Count <= 0 Then
                        FrameArticulos.Enabled = True
                    Else
                        FrameArticulos.Enabled = False
                        EstatusMovimientoInv = Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, cboOrigen.Text.Trim, txtMovimiento.Text.Trim, "Estatus")
                    End If

                Else
                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information, "Movimiento de Almacen")

                End If
                Exit Sub
            ' Accepting a request reuses the action 2 layout and date reset but calls
            ' ALM_SP_Acepta_SOLTRA. A success falls through to close the form.
            Case 6


                DpFecha.Value = Pub_Muestra_Fecha(Now.Date, 0)
                Dim FechayHora2 As String
                FechayHora2 = Pub_FechayHora_Str(DpFecha.Value, 0)


                AnswerTxt = MsgBox("Deseas Aceptar la Solicitud : " & sTipoMovto & "-" & txtFolio.Text & "      [" & Trim(txtMovimiento.Text) & "] ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar")

                If AnswerTxt = MsgBoxResult.No Then
                    Exit Sub
                End If


                Datos2(0) = Trim(txtMovimiento.Text)
                Datos2(1) = FechayHora2
                Datos2(2) = ""
                Datos2(3) = TxtConcepto.Text.Trim
                Datos2(4) = txtComentarios.Text.Trim
                Datos2(5) = ""
                Datos2(6) = FechayHora2
                Datos2(7) = ""
                Datos2(8) = ""
                Datos2(9) = Glb_Usuario

                ReDim DatosMov(2)
                DatosMov = Conexiones.ALM_SP_Acepta_SOLTRA(Datos2, dtDetalleMovtosInv)

                If Val(DatosMov(0)) = 0 Then

                    MsgBox("El Movimiento  " & sTipoMovto & "-" & txtFolio.Text & "      [" & Trim(txtMovimiento.Text) & "]  se ha modificado satisfactoriamente", MsgBoxStyle.Information, "Actualizacion de Cotizacion")

                Else

                    MsgBox("El documento no se actualizo verifique informacion  ", MsgBoxStyle.Information, "Error al Actualizar Documento")
                    Exit Sub

                End If

        End Select

        Me.Close()

    End Sub

    ''' <summary>
    ''' Clears the action before the reset helpers run, so any code that checks AccionMovtosInv sees
    ''' no pending operation.
    ''' </summary>
    Private Sub CmdCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancela.Click

        AccionMovtosInv = 0
        DesActivaControles()
        Reset()
        Me.resetArticulo()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Val reads the leading number of each box and gives 0 for blank or non-numeric text. For
    ''' example, cost 100, quantity 3 and IVA 16 give importe 300, impiva 48 and a subtotal of 348.
    ''' Note that TxtSubTotal holds the amount with tax included.
    ''' </summary>
    Public Sub CalcularTotalArticulo()
        Dim CostoArti, CantidadArti, TotalArti, ImporteArti, ImpIva, IvaArti As Double

        CostoArti = Val(TxtCosto.Text)
        CantidadArti = Val(CmbCantidad.Text)
        IvaArti = Val(CboIVA.Text)

        ImporteArti = CostoArti * CantidadArti
        ImpIva = ImporteArti * (IvaArti / 100)

        TotalArti = ImporteArti + ImpIva

        TxtSubTotal.Text = FormatNumber(TotalArti, 2)
        TxtImpIva.Text = FormatNumber(ImpIva, 2)
        TxtImporte.Text = FormatNumber(ImporteArti, 2)

    End Sub

    ''' <summary>
    ''' Fills the article fields from TraeDatosArticuloVta and validates cost. Any runtime error,
    ''' such as CDbl on a non-numeric field or a short result array, jumps to Error_.
    ''' </summary>
    Private Sub TxtCodigoArticulo_LostFocus(sender As Object, e As EventArgs) Handles TxtCodigoArticulo.LostFocus

        Dim results() As String
        Dim cliente As String

        On Error GoTo Error_

        If TxtCodigoArticulo.Text.Trim.Length <= 0 Then
            Exit Sub
        End If

        If Len(Trim(TxtCodigoArticulo.Text)) <= 0 Then
            Exit Sub
        End If

        ' The origin branch is converted to its key before the lookup, and the lookup is priced in
        ' MXN.
        cliente = pubTraerClaveSucursal(cboOrigen.Text)
        results = Conexiones.TraeDatosArticuloVta("", Trim(TxtCodigoArticulo.Text), cliente, Trim(cboOrigen.Text), Trim(Glb_Id_Empresa), txtMovimiento.Text, 0, "MXN")
        cmdAgregaaArt.Enabled = True

        ' A "0" in the first slot means not found. The add button is turned on first and off again
        ' on each rejection below.
        If results(0).Trim = "0" Then
            MsgBox("El Articulo no ha sido localizado")
            cmdAgregaaArt.Enabled = False
        Else

            TxtNombreArticulo.Text = results(1)
            TxtUnidadVta.Text = results(4)
            TxtCosto.Text = CDbl(results(11))
            txtCostoMin.Text = CDbl(results(19))
            txtCostoMax.Text = CDbl(results(20))
            CboIVA.Text = results(3).Trim
            txtDivision.Text = results(7).Trim
            txtDepto.Text = results(6).Trim
            txtFamilia.Text = results(5)
            txtInventariable.Text = results(13)
            TxtExistencia.Text = results(8)
            txtPedida.Text = results(10)
            ' Available stock is stock on hand minus the ordered quantity; for example, results of
            ' 10 and 4 give 6.
            txtDisponible.Text = CDbl(results(8)) - CDbl(results(10))
            CmbCantidad.Text = 1
            CalcularTotalArticulo()


            If dtDetalleMovtosInv.Rows.Count > 0 Then
                ' Duplicates are refused only for inventory-tracked articles (inventariable above
                ' 0); other articles may appear on several lines. And does not short-circuit, so
                ' CDbl runs even when no row matches.
                If dtDetalleMovtosInv.Select("Articulo='" + TxtCodigoArticulo.Text.Trim + "'").Count > 0 And CDbl(txtInventariable.Text) > 0 Then
                    MsgBox("El articulo ya se encuentra en el Traspaso,imposible de agregar ", MsgBoxStyle.Exclamation, "Articulo duplicado")
                    ' Unlike the cost checks below, this exit leaves the add button enabled;
                    ' cmdAgregaaArt_Click repeats the duplicate test itself.
                    Exit Sub
                End If
            End If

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

            ' The cost must lie within the article's minimum and maximum, both ends included, and
            ' neither limit may be zero.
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

            ' Missing division, department or family does not block the article; the field is only
            ' painted red.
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

Error_:

        ' Clears the code and puts focus back on it, so the user must enter a code that loads
        ' without errors.
        MsgBox(Err.Description, MsgBoxStyle.Critical, Str(Err.Number) & "Al traer articulo")
        TxtCodigoArticulo.Text = ""
        TxtCodigoArticulo.Focus()

    End Sub

    ''' <summary>
    ''' Recalculates on each keystroke only while the text is numeric, so partial input such as "-"
    ''' or "" leaves the last totals shown.
    ''' </summary>
    Private Sub CmbCantidad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCantidad.TextChanged
        If IsNumeric(CmbCantidad.Text) Then
            CalcularTotalArticulo()
        End If
    End Sub

    ''' <summary>
    ''' Appends the current article as a new detail row after duplicate and stock checks, then
    ''' refreshes the totals and clears the entry fields.
    ''' </summary>
    Private Sub cmdAgregaaArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAgregaaArt.Click
        On Error GoTo Err_

        If TxtCodigoArticulo.Text.Trim.Length <= 0 Then
            MsgBox("Debes especificar el Articulo a Agregar", MsgBoxStyle.Exclamation, "Agregando Articulo ")
            Exit Sub
        End If

        ' Both the temporary table and the main detail table are searched, and both checks apply
        ' only to inventory-tracked articles.
        If dtDetalleMovtosInvTempo.Rows.Count > 0 Then
            If dtDetalleMovtosInvTempo.Select("Articulo='" + TxtCodigoArticulo.Text.Trim + "'").Count > 0 And CDbl(txtInventariable.Text) > 0 Then
                MsgBox("El articulo ya se encuentra en la cotizacion temporal que se generara,imposible de agregar ", MsgBoxStyle.Exclamation, "Articulo duplicado")
                Exit Sub
            End If
        End If

        If dtDetalleMovtosInv.Rows.Count > 0 Then
            If dtDetalleMovtosInv.Select("Articulo='" + TxtCodigoArticulo.Text.Trim + "'").Count > 0 And CDbl(txtInventariable.Text) > 0 Then
                MsgBox("El articulo ya se encuentra en la cotizacion,imposible de agregar ", MsgBoxStyle.Exclamation, "Articulo duplicado")
                Exit Sub
            End If
        End If

        ' Recomputed here so the row takes amounts that match the current cost, quantity and IVA,
        ' even if they were edited after the lookup.
        CalcularTotalArticulo()
        'AGREGANDO EL RENGLON AL GRID 
        If CDbl(txtInventariable.Text) > 0 Then
            Dim Disponible As Decimal

            ' Availability is queried live for the origin branch. For example, with 5 available
            ' and a requested quantity of 7 the line is refused; with 0 available any quantity is
            ' refused.
            Disponible = Conexiones.ValidaDisponibilidad_Articulo(MdiPrincipal.CboEmpresas.Text.Trim, cboOrigen.Text.Trim, TxtCodigoArticulo.Text)
            If Disponible <= 0 Then
                MsgBox("No hay cantidad disponible para el articulo solicitado " & TxtCodigoArticulo.Text & " ", MsgBoxStyle.Exclamation, "Articulo sin disponibilidad")
                Exit Sub
            Else
                If Val(CmbCantidad.Text) > Disponible Then
                    MsgBox("La cantidad solicitada supera la disponible (" & Disponible & ") del articulo " & TxtCodigoArticulo.Text & " ", MsgBoxStyle.Exclamation, "Articulo con disponibilidad menor a la solicitada")
                    Exit Sub
                End If
            End If
        End If

        ' New lines start with nothing sent or received and Renglon 0, and the movement id is
        ' taken from the header box, which is empty until the header has been inserted.
        RowTemDetalle = dtDetalleMovtosInv.NewRow

        RowTemDetalle("Movimiento") = txtMovimiento.Text.Trim
        RowTemDetalle("Articulo") = TxtCodigoArticulo.Text
        RowTemDetalle("Descripcion") = TxtNombreArticulo.Text.Trim
        RowTemDetalle("unidadvta") = TxtUnidadVta.Text.Trim
        RowTemDetalle("solicitada") = Val(CmbCantidad.Text)
        RowTemDetalle("enviada") = 0
        RowTemDetalle("recibida") = 0
        RowTemDetalle("costo") = Val(TxtCosto.Text)
        RowTemDetalle("iva") = Val(CboIVA.Text)
        RowTemDetalle("impiva") = FormatNumber(TxtImpIva.Text, 2)
        RowTemDetalle("importe") = FormatNumber(TxtImporte.Text, 2)
        RowTemDetalle("subtotal") = FormatNumber(TxtSubTotal.Text, 2)
        RowTemDetalle("Renglon") = 0


        dtDetalleMovtosInv.Rows.Add(RowTemDetalle)
        GridArti.DataSource = dtDetalleMovtosInv

        TotalesCotizacion()
        resetArticulo()

        TxtCodigoArticulo.Focus()

        Exit Sub

Err_:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")

    End Sub

    Private Sub CmbCantidad_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCantidad.LostFocus

    End Sub

    Private Sub cmdQuitarArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitarArt.Click

        On Error GoTo Error_

        If GridArti.Rows.Count < 1 Then

            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevamente", MsgBoxStyle.Information, "No ahi Articulo seleccinado")
            Exit Sub

        End If

        ' Delete on a row added in this session removes it from the table; a row loaded from the
        ' database stays as Deleted, so the modify call can see the removal.
        CType(GridArti.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
        GridArti.DataSource = dtDetalleMovtosInv

        TotalesCotizacion()

        Exit Sub

Error_:

        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")

    End Sub

    Private Sub BtnBuscarArticulo_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBuscarArticulo.Click


        ' ShowDialog is modal, so the lines after it run only once the selection form closes, and
        ' they pick up the code it left in Glb_Articulo.
        frmSelArticulo.ShowDialog()
        frmSelArticulo.cmbEstatus.Text = "ACTIVO"

        TxtCodigoArticulo.Text = Glb_Articulo
        TxtNombreArticulo.Text = Conexiones.TraeArticulo(TxtCodigoArticulo.Text, "")

        ' Calling the LostFocus handler directly runs the full lookup and cost validation for the
        ' chosen code.
        TxtCodigoArticulo_LostFocus(sender, e)

    End Sub

    ''' <summary>
    ''' Rows.Count counts every row in the collection, including any marked Deleted by cmdQuitarArt,
    ''' while Compute works on current rows. count(Articulo) skips null codes.
    ''' </summary>
    Public Sub TotalesCotizacion()

        If dtDetalleMovtosInv.Rows.Count > 0 Then

            TxtTotArticulos.Text = FormatNumber(dtDetalleMovtosInv.Compute("count(Articulo)", ""), 0)
            TxtTotImpIva.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(impiva)", ""), 2)
            TxtTotRenglones.Text = FormatNumber(dtDetalleMovtosInv.Rows.Count, 0)
            ' The totals keep the line naming: the sum of importe (pre-tax) goes to
            ' TxtTotSubTotal, and the sum of subtotal (with tax) goes to txtTotImporte.
            TxtTotSubTotal.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(importe)", ""), 2)
            txtTotImporte.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(subtotal)", ""), 2)

        Else
            TxtTotArticulos.Text = 0
            TxtTotImpIva.Text = 0
            TxtTotRenglones.Text = 0
            TxtTotSubTotal.Text = 0
            txtTotImporte.Text = 0

        End If

    End Sub

    Private Sub GridArti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles GridArti.CellBeginEdit

    End Sub

    ''' <summary>
    ''' After the requested quantity is edited, keeps the sent quantity within 0 to Solicitada. For
    ''' example, Solicitada 4 with Enviada 6 becomes 4, and a blank or non-numeric request becomes
    ''' 0, which forces Enviada to 0.
    ''' </summary>
    Private Sub GridArti_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridArti.CellEndEdit
        Dim Solicitada As Integer = 0
        Dim Enviada As Integer = 0

        On Error GoTo Err_

        If GridArti.Rows.Count > 0 And GridArti.Columns(e.ColumnIndex).Name.ToUpper = "SOLICITADA" Then
            If IsDBNull(GridArti.Rows(e.RowIndex).Cells("Solicitada").Value) Or Not IsNumeric(GridArti.Rows(e.RowIndex).Cells("Solicitada").Value) Then
                GridArti.Rows(e.RowIndex).Cells("Solicitada").Value = 0
            End If
            Solicitada = GridArti.Rows(e.RowIndex).Cells("Solicitada").Value
            Enviada = GridArti.Rows(e.RowIndex).Cells("Enviada").Value

            If Enviada > Solicitada Then
                Enviada = Solicitada
            End If
            If Enviada < 0 Then
                Enviada = 0
            End If

            GridArti.Rows(e.RowIndex).Cells("Enviada").Value = Enviada
            ' Writes the value to the table row at the same index as the grid row, which relies on
            ' the grid showing the table's rows in their original order.
            dtDetalleMovtosInv.Rows(e.RowIndex).Item("Enviada") = Enviada
        End If

        Exit Sub
Err_:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error al Capturar Cantidad Recibida")
    End Sub

    Private Sub GridArti_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles GridArti.RowsAdded
        ' And binds tighter than Or, so Recibida becomes editable in action 5 for any type, or in
        ' action 2 only when the type is TRAREC.
        If AccionMovtosInv = 5 Or AccionMovtosInv = 2 And sTipoMovto = "TRAREC" Then
            ' Setting CurrentCell for each added row moves the grid's selection to the last row
            ' added.
            GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("Recibida")
            GridArti.CurrentCell.ReadOnly = False
            GridArti.Rows(e.RowIndex).Cells("Recibida").Style.BackColor = Color.LightYellow
        Else
            GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("Recibida")
            GridArti.CurrentCell.ReadOnly = True
            GridArti.Rows(e.RowIndex).Cells("Recibida").Style.BackColor = Color.White
        End If
    End Sub
End Class
