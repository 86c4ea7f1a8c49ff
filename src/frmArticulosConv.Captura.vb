' Windows form for inventory documents: it lists them in a grid, opens one for viewing, deletes
' it, creates or edits a header and its article lines, and looks up an article's data while a line
' is being entered. The shared field AccionMovtosInv is the form's mode: 3 while viewing, 4 while
' deleting, 1 and 2 while saving, 0 after a reset, and 5 changes how received quantities are
' loaded. TraerDatosMovimientoInv fills the header controls and then calls RellenaGridDetalle,
' which rebuilds dtDetalleMovtosInv, binds it to GridArti and refreshes the totals.
' CmdAceptar_Click saves a new or edited document and, when its status is CAPTURA and it has
' lines, moves it on through EnviarENPROCESO. All queries run on the shared connection
' Glb_cnnServer, so each reader is closed before the next command runs.
Partial Public Class frmArticulosConv
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Exit button; CmdCancela_Click enables it again when the form returns to its idle state.
    ''' </summary>
    Private WithEvents CmdSalir As System.Windows.Forms.Button

#End Region

    Private Sub cmdConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsultar.Click

        ' An empty grid has no current cell, so reading CurrentCell.RowIndex below would fail.
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        ' Mode 3 marks the document as opened read-only. The controls are locked only if the load
        ' succeeds.
        AccionMovtosInv = 3
        Me.MovimientoInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString

        If Me.TraerDatosMovimientoInv(Me.MovimientoInv) Then

            DesActivaControles()
            ActivaOpciones()
            DesActivaAcciones()
            ResetTABS()

            Me.Text = My.Application.Info.ProductName & " ( Consultando DOCUMENTO )"

        Else
            MsgBox("El DOCUMENTO Seleccionado no se localizo, refresca los datos e intenta de nuevo", MsgBoxStyle.Critical, "DOCUMENTO no Localizado")
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected document only if its status in the database is CAPTURA. The status is
    ''' read again before the user confirms, so a stale grid value is never used.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Dim iRow As Integer
        Dim Movimiento As String
        Dim Sucursal As String

        Dim Tipo As String

        AccionMovtosInv = 4
        ' Any runtime error jumps to FIN and is shown as a message, including the error raised
        ' when the grid has no current row.
        On Error GoTo FIN

        iRow = Grid.CurrentRow.Index

        If iRow >= 0 Then
            Movimiento = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
            Sucursal = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursalOri").Value.ToString

            Tipo = Grid.Rows(iRow).Cells("ColTipoMovimiento").Value

            ' The current status comes from the database, keyed by company, origin branch and
            ' document number.
            EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Sucursal, Movimiento, "Estatus")

            If MsgBox("Deseas Elmiminar  el Movimiento : " & Trim(Tipo.ToUpper) & "-" & Trim(Movimiento) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The check ignores case and surrounding spaces, so " captura" also allows the delete.
            If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then

                ' If the stored procedure reports failure, the handler exits without its own
                ' message and leaves the grid as it is.
                If Not SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, Sucursal.Trim, Movimiento.Trim) Then
                    Exit Sub
                End If

                MsgBox("El Movimiento se Elimino satisfactoriamente ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Atencion")
                ' The list is reloaded so the deleted document disappears from the grid.
                RellenaGrid()
            Else
                MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Estatus Incorrecto")
            End If

        Else
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
        End If

        Exit Sub
FIN:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( Eliminar Movimiento )")
    End Sub
#Region "Recupera Movimiento a Modificar"
    ''' <summary>
    ''' Loads one document header by its number into the form's controls. It returns True only when
    ''' a row is found. iOpcEx1 is 0 while loading and becomes 1 on success; iTipoOpc is set to 1.
    ''' </summary>
    Public Function TraerDatosMovimientoInv(ByVal MovimientoInv As String) As Boolean

        Dim cmd As SqlClient.SqlCommand
        Dim RsDatos As SqlClient.SqlDataReader
        Dim sSql As String

        On Error GoTo A

        iOpcEx1 = 0    'Bandera usada para saber si entro al modificar

        sSql = ""
        sSql = ""
        ' The SELECT uses COALESCE so that missing values come back as '' or 0 and the assignments
        ' below don't receive nulls. The left join adds the linked document named in movimiento1,
        ' if there is one.
        sSql &= " Select M.Movimiento,M.id_sucursal,M.id_sucursal1,coalesce(M.TipoFactura,'') as MovimientoOrigen,coalesce(M.NumeroFactura,'') as FolioOrigen,"
        sSql &= " coalesce(M1.Movimiento,'') as Movimiento1,coalesce(M.Fecha,getdate()) as Fecha1,coalesce(M1.Tipo,'') as MovimientoAlmacen1,coalesce(M1.Folio,'') as FolioAlmacen1,   "
        sSql &= " M.Fecha, M.Tipo as MovimientoAlmacen,M.Folio as FolioAlmacen  ,M.estatus, "
        sSql &= " coalesce(M.Pedido1,'') as OC,"
        sSql &= " coalesce(M.coment1,'') as Concepto,"
        sSql &= " coalesce(M.coment2,'') as Comentarios,"
        sSql &= " coalesce(M.renglones,0) as Renglones,"
        sSql &= " coalesce(M.cantart,0) as CantArt ,"
        sSql &= " coalesce(M.costo,0)  as Subtotal,"
        sSql &= " coalesce(M.ivacosto,0) as ImpIva,"
        sSql &= " 0 as Descuento,"
        ' Importe is net cost plus its tax. For example, costo 100 and ivacosto 16 give 116.
        sSql &= " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe,"
        sSql &= " M.fum,"
        sSql &= " M.id_usuario, "
        sSql &= " O.Entrada_Salida "
        sSql &= " From  movtosinvent M"
        ' The inner join on operacionesinv means a document whose type has no operation row for
        ' its company and branch is reported as not found.
        sSql &= " inner join  operacionesinv O on M.tipo=O.Tipo and M.id_empresa=O.id_Empresa and M.id_sucursal=O.id_sucursal "
        sSql &= " left join movtosinvent M1 on M1.movimiento=M.movimiento1 "
        sSql &= " Where "
        sSql &= " M.movimiento = @Movimiento   "


        cmd = New SqlClient.SqlCommand(sSql, Glb_cnnServer)
        ' The number is trimmed before it is matched, so padding from the grid cell does not stop
        ' the match.
        cmd.Parameters.AddWithValue("@Movimiento", Trim(MovimientoInv))
        RsDatos = cmd.ExecuteReader
        TraerDatosMovimientoInv = False
        If RsDatos.HasRows Then

            Do While RsDatos.Read

                iTipoOpc = 1
                txtTipo.Text = RsDatos("MovimientoAlmacen")

                ' Formatting to a day-first string and parsing it back drops the time of day. This
                ' relies on the current culture reading dates day first.
                Me.DpFecha.Value = CDate(Format(RsDatos("Fecha"), "dd/MM/yyyy"))

                txtMovimiento.Text = Trim(RsDatos("Movimiento"))
                txtFolio.Text = Trim(RsDatos("FolioAlmacen"))

                cboOrigen.Text = Trim(RsDatos("id_sucursal"))
                cboDestino.Text = Trim(RsDatos("id_sucursal1"))

                TxtConcepto.Text = RsDatos("Concepto").ToString.Trim
                txtComentarios.Text = RsDatos("Comentarios").ToString.Trim
                TxtTotRenglones.Text = RsDatos("Renglones")
                TxtTotArticulos.Text = RsDatos("CantArt")

                TxtTotSubTotal.Text = FormatNumber(RsDatos("SubTotal"), 2)

                TxtTotImpIva.Text = FormatNumber(RsDatos("ImpIva"), 2)
                txtTotImporte.Text = FormatNumber(RsDatos("Importe"), 2)

            Loop

            ' The reader must be closed before RellenaGridDetalle opens its own on the same
            ' connection.
            RsDatos.Close()
            TraerDatosMovimientoInv = True
            iOpcEx1 = 1

            If iTipoOpc = 1 Then
                RellenaGridDetalle(txtMovimiento.Text.Trim, "")
            End If

        End If

        RsDatos.Close()
        RsDatos = Nothing
        Exit Function

A:
        If RsDatos IsNot Nothing Then RsDatos.Close()
        RsDatos = Nothing
        TraerDatosMovimientoInv = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosMovimientoInv )")
    End Function
#End Region

    ''' <summary>
    ''' Rebuilds the article lines of one document from movtosinventdet. Only lines with entrada
    ''' greater than 0 are loaded, and only for the company chosen in the main window's combo. The
    ''' Movimiento1 argument is not used in the query.
    ''' </summary>
    Public Sub RellenaGridDetalle(ByVal Movimiento As String, ByVal Movimiento1 As String)

        Dim cmd As SqlClient.SqlCommand
        Dim RsDatos As SqlClient.SqlDataReader
        Dim sSql As String
        Dim Filas As Integer = 0

        On Error GoTo error_Renamed

        ' Amounts are computed in SQL. For example, costoneto 10, cantidad 3 and iva 16 give
        ' Importe 30, Impuesto 4.8 and Subtotal 34.8.
        sSql = "SELECT d.movimiento,  d.renglon,  a.articulo,  a.nombre,  "
        ' Solicitada and Recibida are always 0 here, so outside mode 5 the pendiente column equals
        ' the sent quantity.
        sSql &= " a.unidadvta,  d.costoneto  as costo, 0 as Solicitada, "
        sSql &= " d.cantidad  as Enviada,0 as Recibida,"
        sSql &= " d.costoneto  * d.cantidad as Importe,  d.iva,  "
        sSql &= " ((d.costoneto * d.cantidad) * (d.iva/100)) as Impuesto, "
        sSql &= " 0 as PorcDscto, 0 as Descuento, "
        sSql &= " (d.costoneto  * d.cantidad)  + ((d.costoneto * d.cantidad) * (d.iva/100))   as Subtotal "
        sSql &= " FROM "
        sSql &= " movtosinvent m"
        sSql &= " inner join movtosinventdet d on m.movimiento=d.movimiento "
        sSql &= " inner join alm.Articulos  a on d.articulo=a.articulo "
        sSql &= " WHERE M.id_empresa = d.id_empresa "
        sSql &= " AND M.id_empresa = @Empresa"
        sSql &= " AND d.movimiento = @Movimiento and d.entrada>0 "

        cmd = New SqlClient.SqlCommand(sSql, Glb_cnnServer)
        cmd.Parameters.AddWithValue("@Empresa", MdiPrincipal.CboEmpresas.Text.Trim)
        ' A Nothing number becomes an empty string, which simply matches no lines.
        cmd.Parameters.AddWithValue("@Movimiento", If(Movimiento, ""))
        RsDatos = cmd.ExecuteReader
        Filas = 0
        Me.Cursor = Cursors.WaitCursor
        ' The table is cleared before it is filled, so calling this again never duplicates lines.
        dtDetalleMovtosInv.Rows.Clear()

        If RsDatos.HasRows Then

            Do While RsDatos.Read

                RowTemDetalle = dtDetalleMovtosInv.NewRow

                RowTemDetalle.Item("Renglon") = Trim(RsDatos("Renglon"))
                RowTemDetalle.Item("Articulo") = Trim(RsDatos("articulo"))
                RowTemDetalle.Item("Descripcion") = RsDatos("Nombre").ToString.Trim
                RowTemDetalle.Item("unidadvta") = Trim(RsDatos("unidadvta"))
                RowTemDetalle.Item("solicitada") = RsDatos("solicitada")
                RowTemDetalle.Item("enviada") = RsDatos("enviada")

                ' In mode 5 each line counts as fully received: recibida copies enviada and
                ' pendiente is 0.
                If AccionMovtosInv = 5 Then
                    RowTemDetalle.Item("recibida") = RsDatos("enviada")
                    RowTemDetalle.Item("pendiente") = 0
                Else
                    RowTemDetalle.Item("recibida") = RsDatos("recibida")
                    RowTemDetalle.Item("pendiente") = Val(RsDatos("enviada") - RsDatos("recibida"))
                End If


                RowTemDetalle.Item("costo") = Trim(RsDatos("costo"))
                RowTemDetalle.Item("importe") = RsDatos("importe")
                RowTemDetalle.Item("iva") = RsDatos("iva")
                RowTemDetalle.Item("impiva") = RsDatos("impuesto")
                RowTemDetalle.Item("porcdscto") = 0
                RowTemDetalle.Item("dscto") = 0
                RowTemDetalle.Item("subtotal") = RsDatos("subtotal")
                RowTemDetalle.Item("movimiento") = Trim(RsDatos("movimiento"))

                dtDetalleMovtosInv.Rows.Add(RowTemDetalle)
            Loop

        End If

        Me.Cursor = Cursors.Default
        ' The table is rebound after filling. The title then shows the line count, for example
        ' "(3) Renglones".
        GridArti.DataSource = dtDetalleMovtosInv
        Filas = dtDetalleMovtosInv.Rows.Count
        Barra.Value = Barra.Maximum
        Me.Text = My.Application.Info.ProductName & " (" & Filas & ") Renglones "

        RsDatos.Close()
        RsDatos = Nothing

        ' TotalesCotizacion runs after the rebinding, so the totals reflect the lines just loaded.
        Call TotalesCotizacion()

        Exit Sub

error_Renamed:
        Me.Cursor = Cursors.Default
        If RsDatos IsNot Nothing Then RsDatos.Close()
        RsDatos = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridDetalle )")
    End Sub

    ''' <summary>
    ''' Saves the form according to the mode. In modes 1, 2 and 5 the company, both branches and the
    ''' concept must be filled in first. Mode 5 then falls through to the reset branch like any
    ''' other mode.
    ''' </summary>
    Private Sub CmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAceptar.Click

        Dim Movimiento As String
        Dim Movimiento1 As String
        Dim MovOri As String
        Dim FolOri As String
        Dim Fecha As String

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

            Case 1

                ' The same date string is used for both date positions of the insert array.
                Fecha = Pub_FechayHora_Str(DpFecha.Value, 0)

                ' The array order is the parameter order expected by ALM_SP_Insertar_MovtosInvent.
                ' The document type is fixed to "ENVASE", and the trailing Nothing fills the last
                ' position.
                Dim varTmp() As String = {Glb_Id_Empresa.Trim, cboOrigen.Text.Trim, cboDestino.Text.Trim, Fecha, 0, "ENVASE", TxtConcepto.Text.Trim, txtComentarios.Text.Trim, _
                                          "0", Fecha, "0", "0", Nothing}

                Dim varResp(4) As String 'RESPUESTA CON 5 POSICIONES
                varResp = ALM_SP_Insertar_MovtosInvent(varTmp, Nothing)

                ' The insert succeeded when position 2 of the response is 0. Positions 0 and 1
                ' then hold the new document number and its folio.
                If Val(varResp(2)) = 0 Then
                    txtMovimiento.Text = varResp(0) : txtFolio.Text = varResp(1)
                    MsgBox("El Movimiento " & Trim(txtTipo.Text) & "- " & txtFolio.Text & "  Ha Sido Dado De Alta Correctamente", MsgBoxStyle.Information, "Movimiento de Almacen ")
                    Me.Cursor = Cursors.Default
                    ' After the insert the form switches to edit mode, so the next accept modifies
                    ' the document instead of inserting it again.
                    AccionMovtosInv = 2
                    Call RellenaGridDetalle(txtMovimiento.Text, "")

                    ' A document with no lines keeps the article frame enabled so lines can be
                    ' added. Otherwise the frame is locked and a document still in CAPTURA is
                    ' passed to EnviarENPROCESO.
                    If GridArti.Rows.Count <= 0 Then

                        Me.FrameArticulos.Enabled = True
                    Else

                        Me.FrameArticulos.Enabled = False
                        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, cboOrigen.Text.Trim, txtMovimiento.Text.Trim, "Estatus")

                        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                            Call EnviarENPROCESO()
                        End If

                    End If


                Else
                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information, "Movimiento de Almacen")
                    Exit Sub
                End If

            Case 2

                ' In edit mode the date is always reset to today before saving, whatever the
                ' picker showed.
                Me.DpFecha.Value = CDate(Pub_Muestra_Fecha(Now.Date, 0))
                Fecha = Pub_FechayHora_Str(DpFecha.Value, 0)

                If iTipoOpc = 1 Then  'Modificando
                    Movimiento = txtMovimiento.Text.Trim : Movimiento1 = ""
                    ' MovOri is used only in the messages. FolOri holds the origin branch, which
                    ' the status lookup below needs as the branch key.
                    MovOri = "ENVASE-" & txtFolio.Text : FolOri = cboOrigen.Text.Trim
                Else
                    Movimiento = txtMovimiento.Text.Trim : Movimiento1 = ""
                    MovOri = "ENVASE-" & txtFolio.Text : FolOri = cboOrigen.Text.Trim
                End If

                If MsgBox("Deseas Modificar el Documento : " & MovOri & "      [" & Trim(Movimiento) & "] ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.No Then
                    Exit Sub
                End If

                Dim varTmp() As String = {Movimiento, Fecha, "", TxtConcepto.Text.Trim, txtComentarios.Text.Trim, _
                                         "", Fecha, "", "", Glb_Usuario, Nothing}

                Dim varResp(2) As String

                ' The current line table is sent with the header, so edits to the lines are saved
                ' together with it. Position 0 of the response equal to 0 means success.
                varResp = ALM_SP_Modifica_MovtosInvent(varTmp, dtDetalleMovtosInv)

                If Val(varResp(0)) = 0 Then
                    MsgBox("El Movimiento  " & MovOri & "      [" & Trim(Movimiento) & "]  se ha modificado satisfactoriamente", MsgBoxStyle.Information, "Actualizacion de Cotizacion")
                    Call RellenaGridDetalle(Movimiento, Movimiento1)

                    EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, FolOri.Trim, Trim(Movimiento), "Estatus")

                    If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                        Call EnviarENPROCESO()
                    End If

                    ' After a successful edit the form goes back to mode 0 and its idle layout.
                    AccionMovtosInv = 0
                    Call Reset()
                    Call ActivaAcciones()
                    Call DesActivaOpciones()
                    Call DesActivaControles()
                    Call ResetTABS()

                Else
                    MsgBox("El documento no se actualizo verifique informacion  ", MsgBoxStyle.Information, "Error al Actualizar Documento")
                    Exit Sub
                End If

            Case Else
                AccionMovtosInv = 0
                Call Reset()
                Call ActivaAcciones()
                Call DesActivaOpciones()
                Call DesActivaControles()
                Call ResetTABS()

        End Select

    End Sub

    ''' <summary>
    ''' Discards any pending work: the document list is reloaded, the mode returns to 0, and the
    ''' header, the article entry and the tabs are cleared.
    ''' </summary>
    Private Sub CmdCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancela.Click
        Call RellenaGrid()
        AccionMovtosInv = 0
        Call ActivaAcciones()
        Call DesActivaOpciones()
        Call DesActivaControles()
        Call Reset()
        Call resetArticulo()
        Call ResetTABS()
        CmdSalir.Enabled = True
        Me.Text = My.Application.Info.ProductName & " Consulta de Documentos de Clientes "
    End Sub

    ''' <summary>
    ''' Recomputes the totals of the article being entered. Non-numeric text counts as 0 through
    ''' Val. For example, cost 12.5, quantity 4 and 16% tax give TxtImporte 50.00, TxtImpIva 8.00
    ''' and TxtSubTotal 58.00; the subtotal includes tax, as in the detail query.
    ''' </summary>
    Public Sub CalcularTotalArticulo()

        Dim iCosto As Double = Val(TxtCosto.Text)
        Dim iCantidad As Double = Val(CmbCantidad.Text)
        Dim iPorcIVA As Double = Val(CboIVA.Text)
        Dim iImpoteTra As Double
        Dim iImpoteIva As Double
        Dim iImporteFinal As Double

        iImpoteTra = iCosto * iCantidad
        iImpoteIva = iImpoteTra * (iPorcIVA / 100)
        iImporteFinal = iImpoteTra + iImpoteIva

        TxtSubTotal.Text = FormatNumber(iImporteFinal, 2)
        TxtImpIva.Text = FormatNumber(iImpoteIva, 2)
        TxtImporte.Text = FormatNumber(iImpoteTra, 2)

    End Sub

    ''' <summary>
    ''' When the article code field loses focus, looks the article up for the origin branch and
    ''' fills its descriptive, stock and cost fields. It then warns about duplicate lines, marks
    ''' missing classification data in red, and replaces the cost with the packaging cost.
    ''' </summary>
    Private Sub TxtCodigoArticulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodigoArticulo.LostFocus


        Dim aDataArt() As String
        Dim sSucursal As String

        On Error GoTo FIN

        If TxtCodigoArticulo.Text.Trim.Length <= 0 Then
            Exit Sub
        End If

        If Len(Trim(TxtCodigoArticulo.Text)) <= 0 Then
            Exit Sub
        End If
        sSucursal = pubTraerClaveSucursal(cboOrigen.Text)

        ' The lookup uses the branch key resolved from the origin combo, the current document
        ' number and the currency "MXN".
        aDataArt = TraeDatosArticuloVta("", Trim(TxtCodigoArticulo.Text), sSucursal, Trim(cboOrigen.Text), Trim(Glb_Id_Empresa), txtMovimiento.Text, 0, "MXN")

        ' A value of "0" in position 0 means the article was not found, and nothing else is filled
        ' in.
        If aDataArt(0).Trim = "0" Then
            MsgBox("El Articulo no ha sido localizado", MsgBoxStyle.OkOnly)
            Exit Sub
        Else

            TxtNombreArticulo.Text = aDataArt(1)

            TxtUnidadVta.Text = aDataArt(4)

            TxtCosto.Text = CDbl(aDataArt(11))
            txtCostoMin.Text = CDbl(aDataArt(19))
            txtCostoMax.Text = CDbl(aDataArt(20))

            CboIVA.Text = aDataArt(3).Trim

            txtDivision.Text = aDataArt(7).Trim
            txtDepto.Text = aDataArt(6).Trim

            txtFamilia.Text = aDataArt(5)

            txtInventariable.Text = aDataArt(13)
            TxtExistencia.Text = aDataArt(8)
            txtPedida.Text = aDataArt(10)
            ' Available stock is existence minus ordered. For example, 100 existing and 30 ordered
            ' give 70.
            txtDisponible.Text = CDbl(aDataArt(8)) - CDbl(aDataArt(10))

            ' Setting the quantity to 1 also raises CmbCantidad_TextChanged when the text changes,
            ' so the totals may be computed twice.
            CmbCantidad.Text = 1
            Call CalcularTotalArticulo()

        End If

        If dtDetalleMovtosInv.Rows.Count > 0 Then
            ' A repeated code is rejected only when its inventariable value is greater than 0.
            ' Other articles may appear on more than one line.
            If dtDetalleMovtosInv.Select("Articulo='" & TxtCodigoArticulo.Text.Trim & "'").Count > 0 And CDbl(txtInventariable.Text) > 0 Then

                MsgBox("El articulo ya se encuentra en el Traspaso,imposible de agregar ", MsgBoxStyle.Exclamation, "Articulo duplicado")
                Exit Sub
            End If

        End If

        ' A red background marks an empty division, department or family, so the user can see the
        ' article lacks that classification.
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

        Dim varResp() As String

        ' The cost from the article lookup is replaced by the packaging cost for the same branch.
        ' The totals computed above used the earlier cost, and this method does not compute them
        ' again.
        varResp = TraeCostoEnvasado(TxtCodigoArticulo.Text, sSucursal)
        TxtCosto.Text = CDbl(varResp(0))

        Exit Sub

' On any error the code field is cleared and focused again, so the lookup can be retried.
FIN:
        MsgBox(Err.Description, MsgBoxStyle.Critical, Str(Err.Number) & "Al traer articulo")
        TxtCodigoArticulo.Text = ""
        TxtCodigoArticulo.Focus()

    End Sub

    ''' <summary>
    ''' Recalculates only for numeric text, so a partly typed or empty quantity leaves the previous
    ''' totals shown.
    ''' </summary>
    Private Sub CmbCantidad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCantidad.TextChanged
        If IsNumeric(CmbCantidad.Text) Then
            CalcularTotalArticulo()
        End If
    End Sub

End Class
