' Lets the user delete or reject an inventory transfer chosen in the GridEnviados grid, and fills
' the form's header controls and detail grid for a single movement. The delete handler reads the
' movement type, number and branch from the current grid row, looks up the movement's status, and
' deletes only when that status fits the type; it then reloads the list through RellenaGrid.
' TraerDatosMovimientoInv loads the header and its linked counterpart movement, then calls
' RellenaGridDetalle to fill dtDetalleMovtosInv. The procedures share form-level state:
' sTipoMovto, set from the grid, drives the header caption, and AccionMovtosInv changes how
' received and pending quantities are computed.
Imports System.Data.SqlClient
Partial Public Class FrmTraspasosEnviados
    Inherits System.Windows.Forms.Form

#Region "Inicializa Variables a Usar"
#End Region

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Dim Fila As Integer, Sucursal As String, FMovimiento As String
        ' Sets the shared action code to 4 before anything else, so any detail load that follows
        ' does not take the AccionMovtosInv = 5 path in RellenaGridDetalle.
        AccionMovtosInv = 4

        ' Any runtime error, including one from CurrentRow being Nothing when no row is selected,
        ' jumps to the handler at the end and is shown as a message.
        On Error GoTo Err_Renamed

        Fila = GridEnviados.CurrentRow.Index

        If Fila >= 0 Then
            ' Kept in the shared sTipoMovto field, which TraerDatosMovimientoInv later reads to
            ' choose its header caption.
            sTipoMovto = GridEnviados.Rows(Fila).Cells("ColETipoMovimiento").Value
            ' Sent transfers and transfer requests take their number and branch from the origin
            ' columns. Received transfers take them from the counterpart and destination columns.
            If (UCase(Trim(sTipoMovto)) = ("TRAENV")) Or (UCase(Trim(sTipoMovto)) = ("SOLTRA")) Then
                FMovimiento = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento").Value.ToString
                Sucursal = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColESucursalOri").Value.ToString
            ElseIf UCase(Trim(sTipoMovto)) = ("TRAREC") Then
                FMovimiento = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento1").Value.ToString
                Sucursal = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColESucursalDes").Value.ToString
            End If

            ' The status is looked up for the same company, branch and movement that would be
            ' deleted, and it decides below whether the delete is allowed.
            EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, Sucursal, FMovimiento, "Estatus")

            ' Only TRAENV and SOLTRA reach a delete call. A TRAREC row gets its status looked up,
            ' but no branch below acts on it.
            If UCase(Trim(sTipoMovto)) = ("TRAENV") Then
                If MsgBox("Deseas Elmiminar  el Movimiento : " & Trim(sTipoMovto.ToUpper) & "-" & Trim(FMovimiento) & " ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then
                    Exit Sub
                Else
                    ' A sent transfer can be deleted only while its status is CAPTURA.
                    If EstatusMovimientoInv.Trim.ToUpper = ("CAPTURA") Then
                        ' The company is taken from the main window's company combo, not from
                        ' Glb_Id_Empresa, which was used for the status lookup. A False result
                        ' ends the handler without a message here and without refreshing the grid.
                        If SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, Sucursal.Trim, FMovimiento.Trim) = False Then
                            Exit Sub
                        Else
                            MsgBox("El Movimiento se Elimino satisfactoriamente ", vbExclamation, "Atencion")
                            Call RellenaGrid()
                        End If
                    Else
                        MsgBox("El Movimiento no cuenta con un estatus CAPTURA", vbExclamation, "Estatus Incorrecto")
                        Exit Sub
                    End If
                End If

            ElseIf UCase(Trim(sTipoMovto)) = ("SOLTRA") Then
                If MsgBox("Deseas Rechazar la Solicitud de Traspaso con Movimiento : " & Trim(sTipoMovto.ToUpper) & "-" & Trim(FMovimiento) & " ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then
                    Exit Sub
                Else
                    ' A transfer request is rejected, through the same delete call, only while its
                    ' status is PENDIENTE.
                    If EstatusMovimientoInv.Trim.ToUpper = ("PENDIENTE") Then
                        If SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, Sucursal.Trim, FMovimiento.Trim) = False Then
                            Exit Sub
                        Else
                            MsgBox("El Movimiento se Rechazó satisfactoriamente ", vbExclamation, "Atencion")
                            Call RellenaGrid()
                        End If
                    Else
                        MsgBox("El Movimiento no cuenta con un estatus PENDIENTE", vbExclamation, "Estatus Incorrecto")
                        Exit Sub
                    End If
                End If

            End If
        Else
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If

        Exit Sub
Err_Renamed:
        MsgBox(Err.Description, vbOKOnly, "Error ( Eliminar Movimiento )")
    End Sub

    Public Function TraerDatosMovimientoInv(ByVal MovimientoInv As String) As Boolean
        Dim sSql As String
        Dim Rs As SqlCommand
        Dim read As SqlDataReader

        On Error GoTo Err_Renamed
        ' Reset to 0 here and set to 1 only after a header row has been loaded, so the flag is 1
        ' only after a load that found data.
        iOpcEx1 = 0


        sSql = ""
        sSql += " Select M.Movimiento,M.id_sucursal,M.id_sucursal1,coalesce(M.TipoFactura,'') as MovimientoOrigen,coalesce(M.NumeroFactura,'') as FolioOrigen,"
        sSql += " coalesce(M1.Movimiento,'') as Movimiento1,coalesce(M.Fecha,getdate()) as Fecha1,coalesce(M1.Tipo,'') as MovimientoAlmacen1,coalesce(M1.Folio,'') as FolioAlmacen1,   "
        sSql += " M.Fecha, M.Tipo as MovimientoAlmacen,M.Folio as FolioAlmacen  ,M.estatus, "
        sSql += " coalesce(M.Pedido1,'') as OC,"
        sSql += " coalesce(M.coment1,'') as Concepto,"
        sSql += " coalesce(M.coment2,'') as Comentarios,"
        sSql += " coalesce(M.renglones,0) as Renglones,"
        sSql += " coalesce(M.cantart,0) as CantArt ,"
        sSql += " coalesce(M.costo,0)  as Subtotal,"
        sSql += " coalesce(M.ivacosto,0) as ImpIva,"
        sSql += " 0 as Descuento,"
        ' Importe is cost plus VAT. For example, costo 100 and ivacosto 16 give 116. Descuento is
        ' always 0.
        sSql += " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe,"
        sSql += " M.fum,"
        sSql += " M.id_usuario, "
        sSql += " O.Entrada_Salida "
        sSql += " From  movtosinvent M"
        ' The inner join to operacionesinv on type, company and branch means a movement whose type
        ' has no operation entry returns no row, and the function returns False.
        sSql += " inner join  operacionesinv O on M.tipo=O.Tipo and M.id_empresa=O.id_Empresa and M.id_sucursal=O.id_sucursal "
        ' The left join brings in the linked counterpart movement through movimiento1. When there
        ' is no counterpart, its columns come back as empty strings. Fecha1 falls back to the
        ' movement's own date, or to the current date if that is null.
        sSql += " left join movtosinvent M1 on M1.movimiento=M.movimiento1 "
        sSql += " Where "
        ' The filter is on the movement number alone. If several rows match, each one overwrites
        ' the controls and the last one read stays on screen.
        sSql += " M.movimiento = @Movimiento   "
        Rs = New SqlCommand(sSql, Glb_cnnServer)
        Rs.Parameters.AddWithValue("@Movimiento", Trim(MovimientoInv))
        read = Rs.ExecuteReader
        TraerDatosMovimientoInv = False
        If read.HasRows Then
            While read.Read
                ' For a sent transfer or request, the movement's own data goes into the unsuffixed
                ' controls and the counterpart's into the "1" controls, with origin taken from
                ' id_sucursal and destination from id_sucursal1.
                If Trim(read("MovimientoAlmacen").ToString.ToUpper) = ("TRAENV") Or Trim(read("MovimientoAlmacen").ToString.ToUpper) = ("SOLTRA") Then
                    iTipoOpc = 1
                    txtTipo.Text = read("MovimientoAlmacen")
                    Me.DpFecha.Value = Pub_Muestra_Fecha(read("Fecha"), 0)
                    txtMovimiento.Text = Trim(read("Movimiento"))
                    txtFolio.Text = Trim(read("FolioAlmacen"))
                    txtTipo1.Text = read("MovimientoAlmacen1")
                    Me.dpFecha1.Value = Pub_Muestra_Fecha(read("Fecha1"), 0)
                    txtMovimiento1.Text = Trim(read("Movimiento1"))
                    txtFolio1.Text = Trim(read("FolioAlmacen1"))
                    cboOrigen.Text = Trim(read("id_sucursal"))
                    cboDestino.Text = Trim(read("id_sucursal1"))
                    Me.TxtConcepto.Text = read("Concepto").ToString.Trim
                    txtComentarios.Text = read("Comentarios").ToString.Trim
                    Me.TxtTotRenglones.Text = read("Renglones")
                    Me.TxtTotArticulos.Text = read("CantArt")
                    TxtTotSubTotal.Text = FormatNumber(read("SubTotal"), 2)
                    Me.TxtTotImpIva.Text = FormatNumber(read("ImpIva"), 2)
                    Me.txtTotImporte.Text = FormatNumber(read("Importe"), 2)
                Else
                    ' For any other type the layout is mirrored: the loaded movement fills the "1"
                    ' controls, the counterpart fills the unsuffixed ones, and the origin and
                    ' destination branches are swapped.
                    iTipoOpc = 2
                    txtTipo1.Text = read("MovimientoAlmacen")
                    Me.dpFecha1.Value = Pub_Muestra_Fecha(read("Fecha"), 0)
                    txtMovimiento1.Text = Trim(read("Movimiento"))
                    txtFolio1.Text = Trim(read("FolioAlmacen"))
                    txtTipo.Text = read("MovimientoAlmacen1")
                    Me.DpFecha.Value = Pub_Muestra_Fecha(read("Fecha1"), 0)
                    txtMovimiento.Text = Trim(read("Movimiento1"))
                    txtFolio.Text = Trim(read("FolioAlmacen1"))
                    cboOrigen.Text = Trim(read("id_sucursal1"))
                    cboDestino.Text = Trim(read("id_sucursal"))
                    Me.TxtConcepto.Text = read("Concepto").ToString.Trim
                    txtComentarios.Text = read("Comentarios").ToString.Trim
                    Me.TxtTotRenglones.Text = read("Renglones")
                    Me.TxtTotArticulos.Text = read("CantArt")
                    TxtTotSubTotal.Text = FormatNumber(read("SubTotal"), 2)
                    Me.TxtTotImpIva.Text = FormatNumber(read("ImpIva"), 2)
                    Me.txtTotImporte.Text = FormatNumber(read("Importe"), 2)
                End If
            End While
            ' The caption and color follow sTipoMovto, set from the grid selection, not the type
            ' of the row just read. For other types the group box keeps its previous caption.
            If sTipoMovto = "TRAENV" Then
                gpoEnv.Text = "TRASPASO ENVIADO                           "
                gpoEnv.BackColor = Color.LightGreen
            ElseIf sTipoMovto = ("SOLTRA") Then
                gpoEnv.Text = "SOLICITUD TRASPASO                         "
                gpoEnv.BackColor = Color.Moccasin
            End If
            TraerDatosMovimientoInv = True
            iOpcEx1 = 1
            ' In both branches the movement that was loaded is passed first and its counterpart
            ' second, because the controls were mirrored above.
            If iTipoOpc = 1 Then
                RellenaGridDetalle(txtMovimiento.Text.Trim, txtMovimiento1.Text.Trim)
            Else
                RellenaGridDetalle(txtMovimiento1.Text.Trim, txtMovimiento.Text.Trim)
            End If
        End If
        read.Close()
        read = Nothing
        Exit Function
Err_Renamed:
        ' The reader is Nothing if the error happened before ExecuteReader, so it is closed only
        ' when it exists.
        If read IsNot Nothing Then read.Close()
        read = Nothing
        TraerDatosMovimientoInv = False
        MsgBox(Err.Description, vbOKOnly, "Error ( TraerDatosMovimientoInv )")
    End Function

    ''' <summary>
    ''' Fills dtDetalleMovtosInv with the lines of one movement, taking sent and received quantities
    ''' from that movement or from its counterpart (Movimiento1). It then binds GridArti, shows the
    ''' line count in the title and recalculates totals. Its errors are handled here, so a failure
    ''' does not make TraerDatosMovimientoInv return False.
    ''' </summary>
    Public Sub RellenaGridDetalle(ByVal Movimiento As String, ByVal Movimiento1 As String)
        '***************************
        '*   Accion Para La Tabla  *
        '***************************
        '1 = Solicitud Sin Confirmar
        '2 = Recibida Sin Confirmar
        '3 = Mostrar Para Autorizar
        '4 = Eliminar Tabla Temporal
        '5 = Solicitud Traspaso Pendiente

        Dim sSql As String
        Dim Rs As SqlCommand, read As SqlDataReader, iCont As Integer

        On Error GoTo Err_Renamed
        sSql = "SELECT d.movimiento,  d.renglon,  a.articulo,  a.nombre,  "
        sSql = sSql & " a.unidadvta,  d.costoneto  as costo,  "

        'ENVIADA
        sSql = sSql & " case when m.tipo='TRAENV'"

        sSql = sSql & " then "
        sSql = sSql & " d.cantidad "
        sSql = sSql & " else"
        ' For anything other than a sent transfer, the sent quantity is the counterpart's quantity
        ' for the same article, or 0 when the counterpart lacks it. A SOLTRA header takes both
        ' Enviada and Recibida from the counterpart.
        sSql = sSql & " Coalesce((select cantidad from movtosinventdet where articulo=d.articulo and movimiento =@Movimiento1),0)"
        sSql = sSql & " end as Enviada,"

        'RECIBIDA
        sSql = sSql & " case when m.tipo='TRAREC'"

        sSql = sSql & " then "
        sSql = sSql & " d.cantidad "
        sSql = sSql & " else"
        ' Received quantity is the line's own quantity only for TRAREC. Otherwise it is looked up
        ' in the counterpart the same way.
        sSql = sSql & " Coalesce((select cantidad from movtosinventdet where articulo=d.articulo and movimiento =@Movimiento1),0)"
        sSql = sSql & " end as Recibida,  "

        sSql = sSql & " d.costoneto  * d.cantidad as Importe,  d.iva,  "
        ' Tax is the line amount times iva/100. For example, costoneto 10, cantidad 3 and iva 16
        ' give Importe 30, Impuesto 4.8 and Subtotal 34.8.
        sSql = sSql & " ((d.costoneto * d.cantidad) * (d.iva/100)) as Impuesto, "
        sSql = sSql & " 0 as PorcDscto, 0 as Descuento, "
        sSql = sSql & " (d.costoneto  * d.cantidad)  + ((d.costoneto * d.cantidad) * (d.iva/100))   as Subtotal "

        sSql = sSql & " FROM "
        sSql = sSql & " movtosinvent m"
        sSql = sSql & " inner join movtosinventdet d on m.movimiento=d.movimiento "
        sSql = sSql & " inner join articulos  a on d.articulo=a.articulo and d.id_empresa=a.id_empresa "
        sSql = sSql & " WHERE M.id_empresa = d.id_empresa "
        sSql = sSql & " AND M.id_empresa = @Empresa"
        sSql = sSql & " AND d.movimiento = @Movimiento "

        Rs = New SqlCommand(sSql, Glb_cnnServer)
        Rs.Parameters.AddWithValue("@Movimiento1", Movimiento1.Trim)
        Rs.Parameters.AddWithValue("@Empresa", MdiPrincipal.CboEmpresas.Text.Trim)
        ' Concatenating with an empty string turns a Nothing argument into an empty string, so the
        ' parameter always has a value.
        Rs.Parameters.AddWithValue("@Movimiento", Movimiento & "")
        read = Rs.ExecuteReader
        iCont = 0
        Cursor = Cursors.WaitCursor

        ' Clearing first means the grid shows only this movement's lines, even when no rows are
        ' returned.
        dtDetalleMovtosInv.Rows.Clear()

        If read.HasRows Then
            While read.Read()
                RowTemDetalle = dtDetalleMovtosInv.NewRow
                RowTemDetalle("Renglon") = Trim(read("Renglon"))
                RowTemDetalle("Articulo") = Trim(read("articulo"))
                RowTemDetalle("Descripcion") = read("Nombre").ToString.Trim
                RowTemDetalle("unidadvta") = Trim(read("unidadvta"))
                RowTemDetalle("enviada") = read("enviada")

                ' In action 5 every sent unit counts as received, so nothing is pending.
                If AccionMovtosInv = 5 Then
                    RowTemDetalle("recibida") = read("enviada")
                    RowTemDetalle("pendiente") = 0

                Else
                    RowTemDetalle("recibida") = read("recibida")
                    ' Pending is sent minus received. For example, 10 sent and 7 received leave 3.
                    RowTemDetalle("pendiente") = Val(read("enviada") - read("recibida"))

                End If

                RowTemDetalle("costo") = Trim(read("costo"))
                RowTemDetalle("importe") = read("importe")
                RowTemDetalle("iva") = read("iva")
                RowTemDetalle("impiva") = read("impuesto")
                RowTemDetalle("porcdscto") = 0
                RowTemDetalle("dscto") = 0
                RowTemDetalle("subtotal") = read("subtotal")
                RowTemDetalle("movimiento") = Trim(read("movimiento"))
                dtDetalleMovtosInv.Rows.Add(RowTemDetalle)
            End While
        End If
        ' Reset both here and in the error handler, so the wait cursor does not stay on after a
        ' failure.
        Me.Cursor = Cursors.Default
        Me.GridArti.DataSource = dtDetalleMovtosInv
        iCont = dtDetalleMovtosInv.Rows.Count
        Barra.Value = Barra.Maximum
        Me.Text = My.Application.Info.ProductName & " (" & iCont & ") Renglones "
        read.Close()
        read = Nothing
        ' Called only after the table is filled and bound, so the totals are computed from the new
        ' lines.
        TotalesCotizacion()
        Exit Sub
Err_Renamed:
        Me.Cursor = Cursors.Default
        If read IsNot Nothing Then read.Close()
        read = Nothing
        MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGridDetalle )")
    End Sub


End Class
