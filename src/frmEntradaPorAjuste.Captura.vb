' Loads the detail lines of an inventory entry into the shared table dtDetalleMovtosInv, shows
' them in GridArti and refreshes the footer totals. The lines come either from a saved movement or
' from the quantities of a purchase order that are still waiting to be received. The accept button
' checks the header fields, then inserts or modifies the movement by passing a header array plus
' that same table to Conexiones. After saving it reloads the grid and, if the movement is still in
' Captura, offers to apply it through Actualizar. AccionMovtosInv selects the mode, and iSelectTab
' is a one-shot flag that ResetTABS sets and SSTab_Selecting consumes, so tabs change only from
' code.
Imports System.Data.SqlClient
Partial Public Class frmEntradaPorAjuste
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces every row of dtDetalleMovtosInv with the lines of one saved movement, in renglon
    ''' order. The company comes from the text of MdiPrincipal.CboEmpresas, not from Glb_Id_Empresa.
    ''' </summary>
    Public Sub RellenaGridDetalle(Movimiento As String)

        ' Any runtime error jumps to Errores, which restores the cursor, closes the reader and
        ' shows the message. The caller gets no signal, and the table may be left partly filled.
        On Error GoTo Errores


        Dim Sel_String As String = ""
        Dim Sel_Command As SqlCommand
        Dim Sel_Reader As SqlDataReader
        Dim iReng = 0


        ' The amounts are computed in SQL: Importe = costoneto*cantidad, Impuesto =
        ' Importe*iva/100, Subtotal = Importe+Impuesto, and discount is fixed at 0. For example,
        ' cost 10, quantity 3 and iva 16 give Importe 30, Impuesto 4.8 and Subtotal 34.8.
        ' Pendiente is pedida minus cantidad.
        Sel_String = "SELECT d.movimiento, "
        Sel_String += " d.renglon, "
        ' Only the "1" branch columns are coalesced to '' here, so id_sucursal and cve_sucursal
        ' reach the reader exactly as stored.
        Sel_String += " D.id_sucursal,coalesce(D.id_sucursal1,'') id_sucursal1, "
        Sel_String += " D.cve_sucursal,coalesce(D.cve_sucursal1,'') cve_sucursal1, "
        Sel_String += " a.articulo, "
        Sel_String += " a.nombre, "
        Sel_String += " a.unidadvta, "
        Sel_String += " d.costoneto  as costo, d.Pedida,"
        Sel_String += " d.cantidad, (d.pedida - d.cantidad) as pendiente,"
        Sel_String += " d.costoneto  * d.cantidad as Importe, "
        Sel_String += " d.iva, "
        Sel_String += " ((d.costoneto * d.cantidad) * (d.iva/100)) as Impuesto,"
        Sel_String += " 0 as PorcDscto, 0 as Descuento,"
        Sel_String += " (d.costoneto  * d.cantidad)  + ((d.costoneto * d.cantidad) * (d.iva/100))   as Subtotal"
        Sel_String += " FROM movtosinventdet d inner join alm.Articulos a on "
        Sel_String += " d.articulo = a.articulo "
        Sel_String += " WHERE d.id_empresa = @id_empresa"
        Sel_String += " AND d.movimiento = @movimiento "
        Sel_String += " ORDER BY renglon"


        Sel_Command = New SqlClient.SqlCommand(Sel_String, Glb_cnnServer)
        Sel_Command.Parameters.AddWithValue("@id_empresa", MdiPrincipal.CboEmpresas.Text.Trim())
        ' A Nothing movement is sent as an empty string, so the query runs and returns no rows
        ' instead of failing on the parameter.
        Sel_Command.Parameters.AddWithValue("@movimiento", If(Movimiento, ""))
        Sel_Reader = Sel_Command.ExecuteReader()
        iReng = 0

        Me.Cursor = Cursors.WaitCursor
        ' The table is cleared before the HasRows check, so an empty result leaves an empty grid
        ' and zero totals rather than the previous lines.
        dtDetalleMovtosInv.Rows.Clear()
        If Sel_Reader.HasRows Then
            Do While Sel_Reader.Read
                RowTemDetalle = dtDetalleMovtosInv.NewRow

                ' The reader columns map onto the table under different names: Pedida goes to
                ' "enviada", cantidad to "recibida", Nombre to "Descripcion", impuesto to "impiva"
                ' and descuento to "dscto".
                RowTemDetalle("Renglon") = Trim(Sel_Reader("Renglon"))
                RowTemDetalle("Id_Sucursal") = Trim(Sel_Reader("Id_Sucursal"))
                RowTemDetalle("Id_Sucursal1") = Trim(Sel_Reader("Id_Sucursal1"))
                RowTemDetalle("cve_sucursal") = Trim(Sel_Reader("cve_sucursal"))
                RowTemDetalle("cve_sucursal1") = Trim(Sel_Reader("cve_sucursal1"))
                RowTemDetalle("Articulo") = Trim(Sel_Reader("articulo"))
                RowTemDetalle("Descripcion") = Sel_Reader("Nombre").ToString.Trim
                RowTemDetalle("unidadvta") = Trim(Sel_Reader("unidadvta"))
                RowTemDetalle("enviada") = Sel_Reader("Pedida")
                RowTemDetalle("recibida") = Sel_Reader("cantidad")
                RowTemDetalle("pendiente") = Sel_Reader("pendiente")
                RowTemDetalle("costo") = Trim(Sel_Reader("costo"))
                RowTemDetalle("importe") = Sel_Reader("importe")
                RowTemDetalle("iva") = Sel_Reader("iva")
                RowTemDetalle("impiva") = Sel_Reader("impuesto")
                RowTemDetalle("porcdscto") = Sel_Reader("porcdscto")
                RowTemDetalle("dscto") = Sel_Reader("descuento")
                RowTemDetalle("subtotal") = Sel_Reader("subtotal")
                RowTemDetalle("movimiento") = Trim(Sel_Reader("movimiento"))

                dtDetalleMovtosInv.Rows.Add(RowTemDetalle)
            Loop
        End If
        Me.Cursor = Cursors.Default
        GridArti.DataSource = dtDetalleMovtosInv
        iReng = dtDetalleMovtosInv.Rows.Count
        Barra.Value = Barra.Maximum
        Me.Text = My.Application.Info.ProductName & " (" & iReng & ") Renglones "
        Sel_Reader.Close()
        Sel_Reader = Nothing
        ' Must run after the table is filled, because the totals are aggregated from
        ' dtDetalleMovtosInv itself.
        TotalesCotizacion()
        Exit Sub
Errores:
        Me.Cursor = Cursors.Default
        If Sel_Reader IsNot Nothing Then Sel_Reader.Close()
        Sel_Reader = Nothing
        MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGridDetalle )")
    End Sub
    ''' <summary>
    ''' Builds a proposed set of detail lines from a purchase order's pending quantities. It returns
    ''' True once the grid is filled and False when the error handler runs.
    ''' </summary>
    Public Function RellenaGridDetallePedidos(Pedido As String) As Boolean
        On Error GoTo Errores
        RellenaGridDetallePedidos = False

        Dim Sel_String As String = ""
        Dim Sel_Command As SqlCommand
        Dim Sel_Reader As SqlDataReader
        Dim iReng = 0


        Sel_String = "SELECT D.Pedido, "
        Sel_String += " D.renglon, "
        Sel_String += " D.id_sucursal,coalesce(D.id_sucursal1,'') id_sucursal1, "
        Sel_String += " coalesce(D.cve_sucursal,'') cve_sucursal,coalesce(D.cve_sucursal1,'') cve_sucursal1, "
        Sel_String += " a.articulo, "
        Sel_String += " a.nombre, "
        Sel_String += " a.unidadvta, "
        Sel_String += " D.costoneto  as costo, "
        Sel_String += " D.Pedida, "
        ' Sums the quantity of the same article and order already placed on other movements still
        ' in Captura. The current movement (@movimiento) is excluded so that editing it does not
        ' count its own lines, and Coalesce gives 0 when there are none.
        Sel_String += " Coalesce((select sum(Md.cantidad) from movtosinventdet Md "
        Sel_String += " inner join movtosinvent M on M.Movimiento=Md.Movimiento"
        Sel_String += " where Md.pedido=D.Pedido and M.estatus = 'Captura' and M.movimiento <>@movimiento and Md.articulo=D.articulo),0) as ArtRecCaptura, "
        Sel_String += " D.cantpendiente,"
        Sel_String += " D.iva, "
        Sel_String += " 0 as PorcDscto, 0 as Descuento"
        Sel_String += " FROM PedidosDet D inner join  alm.Articulos A on "
        Sel_String += " D.articulo = a.articulo "
        Sel_String += " WHERE D.id_empresa = @id_empresa"
        Sel_String += " AND D.Pedido = @pedido "
        Sel_String += " ORDER BY renglon"


        Sel_Command = New SqlClient.SqlCommand(Sel_String, Glb_cnnServer)
        ' @movimiento comes from txtMovimiento, so for a movement not yet saved, no movement is
        ' excluded from the subquery sum.
        Sel_Command.Parameters.AddWithValue("@movimiento", txtMovimiento.Text.Trim())
        Sel_Command.Parameters.AddWithValue("@id_empresa", If(Glb_Id_Empresa, ""))
        Sel_Command.Parameters.AddWithValue("@pedido", If(Pedido, ""))
        Sel_Reader = Sel_Command.ExecuteReader()
        iReng = 0

        Me.Cursor = Cursors.WaitCursor
        dtDetalleMovtosInv.Rows.Clear()
        Dim PendRecibir, ArtiRecxCaptura As Decimal
        PendRecibir = 0
        ArtiRecxCaptura = 0

        Dim costo, imp, impiva, dImporte, dSubtotal As Double
        Dim descuento, dPorcDscto As Double

        impiva = 0 : descuento = 0 : dImporte = 0 : dPorcDscto = 0 : dSubtotal = 0 : imp = 0

        If Sel_Reader.HasRows Then
            Do While Sel_Reader.Read

                ' What is still left to receive is the order's pending quantity minus what other
                ' captures already claim; pending 10 with 4 already in capture gives 6. Lines
                ' whose result is 0 or less are skipped, so fully claimed lines never appear.
                PendRecibir = (Sel_Reader("cantpendiente") - Sel_Reader("ArtRecCaptura"))
                ' Both "enviada" and "recibida" get the full remaining amount and "pendiente" is
                ' 0, so the proposal receives everything outstanding.
                ArtiRecxCaptura = PendRecibir
                If PendRecibir > 0 Then
                    RowTemDetalle = dtDetalleMovtosInv.NewRow

                    costo = Sel_Reader("costo")
                    imp = Sel_Reader("iva")
                    ' These mirror the SQL formulas of RellenaGridDetalle but use the remaining
                    ' quantity and also subtract a discount. Because PorcDscto always comes back
                    ' as 0, the discount is 0. For example, cost 10, remaining 6 and iva 16 give
                    ' importe 60, impiva 9.6 and subtotal 69.6.
                    dImporte = Sel_Reader("costo") * PendRecibir
                    impiva = (costo * PendRecibir) * (imp / 100)

                    dPorcDscto = Sel_Reader("porcdscto")
                    descuento = (costo * PendRecibir) * (dPorcDscto / 100)

                    dSubtotal = (dImporte + impiva) - descuento
                    RowTemDetalle("Renglon") = Trim(Sel_Reader("Renglon"))
                    RowTemDetalle("Id_Sucursal") = Trim(Sel_Reader("Id_Sucursal"))
                    RowTemDetalle("Id_Sucursal1") = Trim(Sel_Reader("Id_Sucursal1"))
                    RowTemDetalle("cve_sucursal") = Trim(Sel_Reader("cve_sucursal"))
                    RowTemDetalle("cve_sucursal1") = Trim(Sel_Reader("cve_sucursal1"))
                    RowTemDetalle("Articulo") = Trim(Sel_Reader("articulo"))
                    RowTemDetalle("Descripcion") = Sel_Reader("Nombre").ToString.Trim
                    RowTemDetalle("unidadvta") = Trim(Sel_Reader("unidadvta"))
                    RowTemDetalle("enviada") = PendRecibir
                    RowTemDetalle("recibida") = ArtiRecxCaptura
                    RowTemDetalle("pendiente") = 0
                    RowTemDetalle("costo") = costo
                    RowTemDetalle("importe") = dImporte
                    RowTemDetalle("iva") = imp
                    RowTemDetalle("impiva") = impiva
                    RowTemDetalle("porcdscto") = Sel_Reader("porcdscto")
                    RowTemDetalle("dscto") = Sel_Reader("descuento")
                    RowTemDetalle("subtotal") = dSubtotal
                    ' The movement key is the current text of txtMovimiento, which is empty while
                    ' a new movement is being captured.
                    RowTemDetalle("movimiento") = txtMovimiento.Text.Trim

                    dtDetalleMovtosInv.Rows.Add(RowTemDetalle)
                End If
            Loop
        End If
        Me.Cursor = Cursors.Default
        GridArti.DataSource = dtDetalleMovtosInv
        iReng = dtDetalleMovtosInv.Rows.Count
        Barra.Value = Barra.Maximum
        Me.Text = My.Application.Info.ProductName & " (" & iReng & ") Renglones "
        Sel_Reader.Close()
        Sel_Reader = Nothing
        RellenaGridDetallePedidos = True
        TotalesCotizacion()
        Exit Function
Errores:
        Me.Cursor = Cursors.Default
        If Sel_Reader IsNot Nothing Then Sel_Reader.Close()
        Sel_Reader = Nothing
        MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGridDetalle )")
    End Function
    ''' <summary>
    ''' The header checks run only in modes 1 and 2, and each failed check shows a message and stops
    ''' before anything is saved. The last check asks ValidarOCxRecibir whether the order in txtOC
    ''' still has lines to receive.
    ''' </summary>
    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Then
            If TxtProovedor.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una cotizacion sin haber especificado el cliente, Verifica Codigo de Cliente Para Continuar", vbCritical, "Cliente Incorrecto para Cotizacion")
                TxtProovedor.Focus()
                Exit Sub
            End If
            If Glb_Id_Empresa.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una cotizacion sin haber especificado la Empresa, Favor de Verificar", vbCritical, "Empresa Incorrecta")
                Exit Sub
            End If
            If cboSucursal.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una cotizacion sin haber especificado la sucursal, Favor de Verificar", vbCritical, "Sucursal Incorrecta")
                cboSucursal.Focus()
                Exit Sub
            End If
            If TxtConcepto.Text.Trim.Length <= 0 Then
                MsgBox("El Campo Concepto es obligatorio", vbCritical, "Concepto Incorrecto")
                TxtConcepto.Focus()
                Exit Sub
            End If
            If Not ValidarOCxRecibir(txtOC.Text.Trim) Then
                MsgBox("El Pedido de Compra No tiene Partidas Pendientes Por Recibir", vbExclamation, "OC Incorrecta")
                Exit Sub
            End If
        End If
        Dim Resultado() As String
        Dim sFecha As String
        Select Case AccionMovtosInv
            Case 1
                sFecha = Conexiones.Pub_FechayHora_Str(DpFecha.Value, 0)
                ' The array has slots 0 to 13, but only 0 to 11 are filled, so 12 and 13 stay
                ' Nothing. Slot 5 carries the fixed type code "EAJ" and slot 2 is sent empty.
                Dim Datos(13) As String
                Datos(0) = Glb_Id_Empresa.Trim
                Datos(1) = cboSucursal.Text.Trim
                Datos(2) = ""
                Datos(3) = sFecha
                Datos(4) = TxtProovedor.Text.Trim
                Datos(5) = "EAJ"
                Datos(6) = TxtConcepto.Text.Trim
                Datos(7) = txtComentarios.Text.Trim
                Datos(8) = CboDoctoOrigen.Text
                Datos(9) = Conexiones.Pub_FechayHora_Str(DateTime.Now, 0)
                Datos(10) = CStr(0)
                Datos(11) = txtOC.Text
                ReDim Resultado(4)
                ' The result is read as follows: index 0 is the new movement key, index 1 the
                ' folio, and index 2 a code where 0 means success. The ReDim above is replaced by
                ' this assignment.
                Resultado = Conexiones.ALM_SP_Insertar_MovtosInvent_RecPed(Datos, dtDetalleMovtosInv)
                If Val(Resultado(2)) = 0 Then
                    txtMovimiento.Text = Resultado(0)
                    txtFolio.Text = Resultado(1)
                    MsgBox("El Movimiento " & Trim(txtTipo.Text) & "- " & txtFolio.Text & "  Ha Sido Dado De Alta Correctamente", vbInformation, "Movimiento de Almacen ")
                    Me.Cursor = Cursors.Default
                    ' The form switches to mode 2 so the next accept modifies this same movement.
                    ' The grid is then reloaded from the saved lines, replacing the in-memory
                    ' proposal.
                    AccionMovtosInv = 2
                    RellenaGridDetalle(txtMovimiento.Text)
                    ' The status is read back from the database. Only if it is still Captura does
                    ' Actualizar ask whether to apply the movement, using "RECPED" as the type
                    ' shown in its prompt.
                    EstatusMovimientoInv = Conexiones.DameValorMovtoAlmacen(Glb_Id_Empresa, cboSucursal.Text.Trim, txtMovimiento.Text.Trim, "Estatus")
                    If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                        Actualizar("RECPED", txtMovimiento.Text.Trim, cboSucursal.Text.Trim)
                    End If
                Else
                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", vbInformation, "Movimiento de Almacen")
                End If
            Case 2
                If MsgBox("Deseas Modificar el Documento : " & Trim(txtMovimiento.Text) & " ?", vbYesNo + vbQuestion, "Confirmar") <> vbNo Then
                    ' Before saving a modification, the date picker is reset to today's date from
                    ' Pub_Muestra_Fecha, so the saved date is always the day of the edit.
                    DpFecha.Value = CDate(Conexiones.Pub_Muestra_Fecha(Now.Date, 0))
                    sFecha = Conexiones.Pub_FechayHora_Str(DpFecha.Value, 0)
                    Dim DatosMod(10) As String
                    DatosMod(0) = txtMovimiento.Text.Trim
                    DatosMod(1) = sFecha
                    DatosMod(2) = TxtProovedor.Text.Trim
                    DatosMod(3) = TxtConcepto.Text.Trim
                    DatosMod(4) = txtComentarios.Text.Trim
                    DatosMod(5) = CboDoctoOrigen.Text
                    DatosMod(6) = Conexiones.Pub_FechayHora_Str(Now.Date, 0)
                    DatosMod(7) = CStr(0)
                    DatosMod(8) = txtOC.Text
                    DatosMod(9) = Glb_Usuario
                    ReDim Resultado(2)
                    ' Here the success code is at index 0, unlike index 2 of the insert result.
                    Resultado = Conexiones.ALM_SP_Modificar_MovtosInvent_RecPed(DatosMod, dtDetalleMovtosInv)
                    If Val(Resultado(0)) = 0 Then
                        MsgBox("El Movimiento  " & Trim(txtMovimiento.Text) & "  se ha modificado satisfactoriamente", vbInformation, "Actualizacion de Cotizacion")
                        RellenaGridDetalle(txtMovimiento.Text)
                        ' This path takes the company from MdiPrincipal.CboEmpresas, while the
                        ' insert path uses Glb_Id_Empresa.
                        EstatusMovimientoInv = Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, cboSucursal.Text.Trim, txtMovimiento.Text.Trim, "Estatus")
                        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                            Actualizar("RECPED", txtMovimiento.Text.Trim, cboSucursal.Text.Trim)
                        End If
                        ' After a successful modification the form goes back to idle: mode 0,
                        ' cleared fields, idle buttons and the consult tab.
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
                End If
            ' In any other mode, accept only returns the form to idle without saving.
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
    ''' Reloads the movement list with RellenaGrid and returns the form to idle, re-enabling the
    ''' exit button that capture mode leaves as it is.
    ''' </summary>
    Private Sub CmdCancela_Click(sender As Object, e As EventArgs) Handles CmdCancela.Click
        RellenaGrid()
        AccionMovtosInv = 0
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        Reset()
        ResetTABS()
        CmdSalir.Enabled = True
        Me.Text = My.Application.Info.ProductName + " Consulta de Documentos de Clientes "
    End Sub
    Private Sub CmdReporte_Click(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Aggregates the whole table with DataTable.Compute. TxtTotSubTotal shows the sum of importe
    ''' before tax, while txtTotImporte shows the sum of subtotal with tax. The article count counts
    ''' non-null Articulo values, while renglones counts rows.
    ''' </summary>
    Public Sub TotalesCotizacion()
        If (dtDetalleMovtosInv.Rows.Count > 0) Then
            TxtTotArticulos.Text = FormatNumber(dtDetalleMovtosInv.Compute("count(Articulo)", ""), 0)
            txtTotDescuentos.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(dscto)", ""), 2)
            TxtTotImpIva.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(impiva)", ""), 2)
            TxtTotRenglones.Text = FormatNumber(dtDetalleMovtosInv.Rows.Count, 0)
            TxtTotSubTotal.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(importe)", ""), 2)
            txtTotImporte.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(subtotal)", ""), 2)
        Else
            TxtTotArticulos.Text = 0
            txtTotDescuentos.Text = 0
            TxtTotImpIva.Text = 0
            TxtTotRenglones.Text = 0
            TxtTotSubTotal.Text = 0
            txtTotImporte.Text = 0
        End If
    End Sub
    Public Sub EnviarCotizacion(iopc As Integer)
    End Sub
    ''' <summary>
    ''' iSelectTab is set to 1 before SelectTab so that SSTab_Selecting lets the change through.
    ''' Modes 1 to 4 show the capture tab, and otherwise the consult tab is shown only when
    ''' AccionClientes is 0.
    ''' </summary>
    Public Sub ResetTABS()
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 3 Or AccionMovtosInv = 4 Then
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
    ''' Each tab change is allowed once per iSelectTab = 1, and the flag is reset right away, so a
    ''' user clicking a tab is cancelled.
    ''' </summary>
    Private Sub SSTab_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles SSTab.Selecting
        If iSelectTab = 1 Then
            e.Cancel = False
            iSelectTab = 0
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the movement, branch and type from the selected row of the list. It stores the
    ''' movement's status in EstatusMovimientoInv, which Actualizar checks next.
    ''' </summary>
    Private Sub BtnActualizar_Click(sender As Object, e As EventArgs) Handles BtnActualizar.Click
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
        Else
            Dim iRow As Integer
            iRow = Grid.CurrentRow.Index
            Dim sMovto, sTipo, sId_Sucursal As String
            sMovto = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
            sId_Sucursal = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString()
            EstatusMovimientoInv = Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim(), sId_Sucursal, sMovto, "Estatus")
            sTipo = Grid.Rows(iRow).Cells("ColTipoMovimiento").Value
            Actualizar(sTipo, sMovto, sId_Sucursal)
        End If

    End Sub
    ''' <summary>
    ''' Depends on EstatusMovimientoInv having been set by the caller just before. Only a Captura
    ''' movement is applied, using Glb_Id_Empresa as the company, and on success the list is
    ''' reloaded. When the apply call returns False, nothing is shown here.
    ''' </summary>
    Public Sub Actualizar(sTipo As String, sMovto As String, sId_Sucursal As String)
        If MsgBox("Deseas Actualizar  el Movimiento : " _
                     + Trim(sTipo.ToUpper) + "-" + Trim(sMovto) + " ?", vbYesNo + vbQuestion, "Confirmar") <> vbNo Then
            If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                If Conexiones.ALM_SP_Actualizar_MovtosInvent(Glb_Id_Empresa, sId_Sucursal.Trim, sMovto.Trim) Then
                    MsgBox("El Movimiento se Actualizo satisfactoriamente ", vbExclamation, "Atencion")
                    RellenaGrid()
                End If
            Else
                MsgBox("El Movimiento no cuenta con un estatus CAPTURA", vbExclamation, "Estatus Incorrecto")
            End If
        End If
    End Sub
    ''' <summary>
    ''' The summary report button delegates entirely to GenerarReporte.
    ''' </summary>
    Private Sub CmdReporteResumido_Click(sender As Object, e As EventArgs) Handles CmdReporteResumido.Click
        GenerarReporte()

    End Sub


End Class
