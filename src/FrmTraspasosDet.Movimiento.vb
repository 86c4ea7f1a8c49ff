' Loads inventory transfer movements of types TRAENV, SOLTRA and TRAREC into this form, and
' handles the new, modify, view, delete or reject actions on them. Acciones chooses the mode and
' sets AccionMovtosInv. It then calls TraerDatosMovimientoInv, which fills the header controls
' from movtosinvent and then calls RellenaGridDetalle to rebuild dtDetalleMovtosInv and bind it to
' GridArti. AccionMovtosInv must be set before loading, because the grid fill reads it to decide
' the received and pending quantities. sTipoMovto, MovimientoInv and glb_iAccionTraspasos are form
' or global state that these methods read but never set.
Partial Public Class FrmTraspasosDet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one action by code: 1 new, 2 modify after a status check, 3 view only, 4 delete or
    ''' reject, and 5 and 6 load for editing. Any other value does nothing. Any runtime error in any
    ''' branch jumps to lError, which shows the message under the "Eliminar Movimiento" title
    ''' whatever the action was.
    ''' </summary>
    Public Sub Acciones(ByVal iAccion As Int32)
        Dim sSucursalModificar As String = Nothing, sSucursalOrden As String = Nothing

        On Error GoTo lError
        ' Sets the mode first, then enables and clears the controls, so the new document starts
        ' empty with focus on the origin branch.
        If iAccion = 1 Then        '**** Nueo Movimiento
            AccionMovtosInv = 1
            ActivaControles()
            Reset()
            Me.Text = My.Application.Info.ProductName & " ( Nuevo DOCUMENTO )"
            Me.cboOrigen.Focus()
        End If

        ' Clears both the header and the article entry before loading, so nothing from a previous
        ' document is left in the controls.
        If iAccion = 2 Then
            AccionMovtosInv = 2
            Reset()
            resetArticulo()
            EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sSucursalModificar, MovimientoInv, "Estatus")

            ' The status check applies only to TRAENV and TRAREC, and the comparison is trimmed
            ' and case-insensitive. For example, a TRAENV whose status is "AUTORIZADO" shows the
            ' message and exits before loading. A SOLTRA is loaded whatever its status.
            If (sTipoMovto = "TRAENV" Or sTipoMovto = "TRAREC") AndAlso UCase(Trim(EstatusMovimientoInv)) <> "CAPTURA" Then
                MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Estatus Incorrecto")
                Exit Sub
            End If

            ' A True result means the header was found and the grid is already filled; only then
            ' are the controls enabled for editing.
            If TraerDatosMovimientoInv(MovimientoInv) = True Then
                ActivaControles()
                Me.Text = My.Application.Info.ProductName & " ( Modificar Movimiento )"
            Else
                MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Movimiento no Localizado")
            End If
        End If

        ' Loads without calling Reset. Controls are disabled after loading, so the data can only
        ' be viewed.
        If iAccion = 3 Then
            AccionMovtosInv = 3
            If TraerDatosMovimientoInv(MovimientoInv) = True Then
                DesActivaControles()
                Me.Text = My.Application.Info.ProductName & " ( Consultando DOCUMENTO )"
            Else
                MsgBox("El DOCUMENTO Seleccionado no se localizo, refresca los datos e intenta de nuevo", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "DOCUMENTO no Localizado")
            End If
        End If

        ' Reads the status with sId_SucursalO as the branch. Types other than TRAENV and SOLTRA
        ' only set the mode here and do nothing else.
        If iAccion = 4 Then '   Eliminar Solicitud o Traspaso 
            '   ---     Eliminar Solicitud de Traspaso  ( SOLTRA )
            '   ---     Eliminar Orden de Traspaso      ( TRAENV )
            AccionMovtosInv = 4
            EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sId_SucursalO, MovimientoInv, "Estatus")

            If UCase(Trim(sTipoMovto)) = "TRAENV" Then
                ' Confirmation is asked before the status is checked, so after answering Yes the
                ' user may still get the wrong-status message. The form closes only when the
                ' deletion routine returns True.
                If MsgBox("Deseas Elmiminar  el Movimiento : " & Trim(sTipoMovto.ToUpper) & "-" & Trim(MovimientoInv) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.Yes Then
                    If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then   '   Verifica que el Estatus del Movimiento sea el Adecuado
                        If SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_SucursalO.Trim, MovimientoInv.Trim) Then
                            MsgBox("El Movimiento se Elimino satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                            Me.Close()
                        End If
                    Else
                        MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
                    End If
                End If
            ElseIf UCase(Trim(sTipoMovto)) = "SOLTRA" Then
                ' A request can be rejected only while its status is PENDIENTE. It uses the same
                ' deletion routine as TRAENV, but the form stays open afterwards.
                If MsgBox("Deseas Rechazar la Solicitud de Traspaso con Movimiento : " & Trim(sTipoMovto.ToUpper) & "-" & Trim(MovimientoInv) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.Yes Then
                    If EstatusMovimientoInv.Trim.ToUpper = "PENDIENTE" Then
                        If SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_SucursalO.Trim, MovimientoInv.Trim) Then
                            MsgBox("El Movimiento se Rechazó satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                        End If
                    Else
                        MsgBox("El Movimiento no cuenta con un estatus PENDIENTE", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
                    End If
                End If
            End If

        End If

        ' Loads with no status check. AccionMovtosInv = 5 makes RellenaGridDetalle prefill each
        ' line's received quantity with the sent quantity and set pending to 0.
        If iAccion = 5 Then
            AccionMovtosInv = 5
            Reset()
            resetArticulo()
            If TraerDatosMovimientoInv(MovimientoInv) = True Then
                ActivaControles()
                Me.Text = My.Application.Info.ProductName & " ( Modificar Movimiento )"
            Else
                MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Movimiento no Localizado")
            End If
        End If

        ' Loads for editing. The status read here is not tested in this branch. The grid's Enviada
        ' column becomes editable in RellenaGridDetalle when glb_iAccionTraspasos is 6.
        If iAccion = 6 Then
            AccionMovtosInv = 6
            Reset()
            resetArticulo()
            EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sSucursalOrden, MovimientoInv, "Estatus")
            If TraerDatosMovimientoInv(MovimientoInv) = True Then
                ActivaControles()
                Me.Text = My.Application.Info.ProductName & " ( Modificar Movimiento )"
            Else
                MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Movimiento no Localizado")
            End If
        End If


        ' Keeps normal flow from falling into the error handler.
        Exit Sub
lError:
        MsgBox(Err.Description, vbOKOnly, "Error ( Eliminar Movimiento )")
    End Sub


    ''' <summary>
    ''' Reads one movement header by its id and copies it into the form controls. Returns True only
    ''' when at least one row comes back. iOpcEx1 goes from 0 to 1 only on a successful load, and
    ''' the detail grid is filled only in that case.
    ''' </summary>
    Public Function TraerDatosMovimientoInv(ByVal MovimientoInv As String) As Boolean

        On Error GoTo lError
        iOpcEx1 = 0
        Dim Sql As String
        Dim drRs As SqlClient.SqlDataReader
        Dim cmmConsulta As SqlClient.SqlCommand
        TraerDatosMovimientoInv = False

        Sql = ""
        Sql = ""
        ' Coalesce turns missing text into "" and missing numbers into 0. Importe is costo plus
        ' ivacosto (for example 100 + 16 = 116), and Descuento is always 0. The inner join to
        ' operacionesinv means a movement whose tipo has no operation row for the same company and
        ' branch returns no row, so the method returns False.
        Sql = Sql & " Select M.Movimiento,M.id_sucursal,M.id_sucursal1,coalesce(M.TipoFactura,'') as MovimientoOrigen,coalesce(M.NumeroFactura,'') as FolioOrigen,"
        Sql = Sql & " coalesce(M1.Movimiento,'') as Movimiento1,coalesce(M.Fecha,getdate()) as Fecha1,coalesce(M1.Tipo,'') as MovimientoAlmacen1,coalesce(M1.Folio,'') as FolioAlmacen1,   "
        Sql = Sql & " M.Fecha, M.Tipo as MovimientoAlmacen,M.Folio as FolioAlmacen  ,M.estatus, "
        Sql = Sql & " coalesce(M.Pedido1,'') as OC,"
        Sql = Sql & " coalesce(M.coment1,'') as Concepto,"
        Sql = Sql & " coalesce(M.coment2,'') as Comentarios,"

        Sql = Sql & " coalesce(M.renglones,0) as Renglones,"
        Sql = Sql & " coalesce(M.cantart,0) as CantArt ,"
        Sql = Sql & " coalesce(M.costo,0)  as Subtotal,"
        Sql = Sql & " coalesce(M.ivacosto,0) as ImpIva,"
        Sql = Sql & " 0 as Descuento,"
        Sql = Sql & " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe,"
        Sql = Sql & " M.fum,"
        Sql = Sql & " M.id_usuario, "
        Sql = Sql & " O.Entrada_Salida "
        Sql = Sql & " From  movtosinvent M"
        Sql = Sql & " inner join  operacionesinv O on M.tipo=O.Tipo and M.id_empresa=O.id_Empresa and M.id_sucursal=O.id_sucursal "
        ' The left join brings in the linked movement named in movimiento1; when there is none,
        ' its columns come back as "".
        Sql = Sql & " left join movtosinvent M1 on M1.movimiento=M.movimiento1 "

        Sql = Sql & " Where "
        ' Filters by movement id only, not by company, and the id is trimmed before being bound.
        Sql = Sql & " M.movimiento = @Movimiento   "

        cmmConsulta = New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        cmmConsulta.Parameters.AddWithValue("@Movimiento", Trim(MovimientoInv))
        drRs = cmmConsulta.ExecuteReader
        TraerDatosMovimientoInv = False

        ' If more than one row matches, each row overwrites the controls, so the last row read is
        ' what is shown.
        If drRs.HasRows Then
            While drRs.Read
                ' For TRAENV and SOLTRA, origin is id_sucursal and destination is id_sucursal1.
                ' Any other type, such as TRAREC, shows them the other way round: origin is
                ' id_sucursal1 and destination is id_sucursal.
                If Trim(drRs("MovimientoAlmacen").ToString.ToUpper) = "TRAENV" Or Trim(drRs("MovimientoAlmacen").ToString.ToUpper) = "SOLTRA" Then
                    txtTipo.Text = drRs("MovimientoAlmacen")
                    DpFecha.Value = Pub_Muestra_Fecha(drRs("Fecha"), 0)
                    txtMovimiento.Text = Trim(drRs("Movimiento"))
                    txtFolio.Text = Trim(drRs("FolioAlmacen"))
                    cboOrigen.Text = Trim(drRs("id_sucursal"))
                    cboDestino.Text = Trim(drRs("id_sucursal1"))
                    TxtConcepto.Text = drRs("Concepto").ToString.Trim
                    txtComentarios.Text = drRs("Comentarios").ToString.Trim
                    TxtTotRenglones.Text = drRs("Renglones")
                    TxtTotArticulos.Text = drRs("CantArt")
                    ' Amounts are shown with two decimals, grouped per the current culture; for
                    ' example 1234.5 becomes "1,234.50".
                    TxtTotSubTotal.Text = FormatNumber(drRs("SubTotal"), 2)
                    TxtTotImpIva.Text = FormatNumber(drRs("ImpIva"), 2)
                    txtTotImporte.Text = FormatNumber(drRs("Importe"), 2)
                Else
                    txtTipo.Text = drRs("MovimientoAlmacen")
                    DpFecha.Value = Pub_Muestra_Fecha(drRs("Fecha"), 0)
                    txtMovimiento.Text = Trim(drRs("Movimiento"))
                    txtFolio.Text = Trim(drRs("FolioAlmacen"))
                    cboOrigen.Text = Trim(drRs("id_sucursal1"))
                    cboDestino.Text = Trim(drRs("id_sucursal"))
                    TxtConcepto.Text = drRs("Concepto").ToString.Trim
                    txtComentarios.Text = drRs("Comentarios").ToString.Trim
                    TxtTotRenglones.Text = drRs("Renglones")
                    TxtTotArticulos.Text = drRs("CantArt")
                    TxtTotSubTotal.Text = FormatNumber(drRs("SubTotal"), 2)
                    TxtTotImpIva.Text = FormatNumber(drRs("ImpIva"), 2)
                    txtTotImporte.Text = FormatNumber(drRs("Importe"), 2)
                End If

            End While
            ' The caption and colour come from the form's sTipoMovto, not from the type in the
            ' loaded row. The trailing spaces pad the group box caption.
            If sTipoMovto = "TRAENV" Then
                gpoEnv.Text = "TRASPASO ENVIADO                           "
                gpoEnv.BackColor = Color.LightGreen
            ElseIf sTipoMovto = "SOLTRA" Then
                gpoEnv.Text = "SOLICITUD TRASPASO                         "
                gpoEnv.BackColor = Color.Moccasin
            ElseIf sTipoMovto = "TRAREC" Then
                gpoEnv.Text = "TRASPASO RECIBIDO                          "
                gpoEnv.BackColor = Color.Khaki
            End If
            TraerDatosMovimientoInv = True
            iOpcEx1 = 1
            ' The grid is loaded from the movement id as shown in the text box, and only after the
            ' header has loaded.
            RellenaGridDetalle(txtMovimiento.Text.Trim)
        End If

        ' Reached on both the found and the not-found paths.
        drRs.Close()
        drRs = Nothing

        Exit Function


lError:
        ' On error, closes the reader if it is still open, reports the message and returns False.
        If drRs IsNot Nothing AndAlso Not drRs.IsClosed Then drRs.Close()
        drRs = Nothing
        TraerDatosMovimientoInv = False
        MsgBox(Err.Description, vbOKOnly, "Error ( TraerDatosMovimientoInv )")
    End Function

    ''' <summary>
    ''' Fills dtDetalleMovtosInv with one row per detail line and binds it to GridArti. Solicitada
    ''' and Enviada come from the line itself for SOLTRA and TRAENV. For other types they come from
    ''' the same article's line in the linked movement (movimiento1), or 0 when there is none.
    ''' Recibida uses the line's own cantidad only for TRAREC.
    ''' </summary>
    Public Sub RellenaGridDetalle(ByVal Movimiento As String)

        On Error GoTo lError

        Dim Sql As String
        Dim drRs As SqlClient.SqlDataReader
        Dim cmmConsulta As SqlClient.SqlCommand
        Dim iRow As Int32

        Sql = "SELECT d.movimiento, "
        Sql = Sql & " d.renglon, "
        Sql = Sql & " a.articulo, "
        Sql = Sql & " a.nombre,  "
        Sql = Sql & " a.unidadvta, "
        Sql = Sql & " d.costoneto  as costo,  "
        Sql = Sql & " case when m.tipo='SOLTRA'"
        Sql = Sql & " then "
        Sql = Sql & " d.Pedida "
        Sql = Sql & " when m.tipo='TRAENV'"
        Sql = Sql & " then "
        Sql = Sql & " d.Pedida "
        Sql = Sql & " else"
        Sql = Sql & " Coalesce((select Pedida from movtosinventdet where articulo=d.articulo and movimiento =m.movimiento1),0)"
        Sql = Sql & " end as Solicitada,"
        Sql = Sql & " case when m.tipo='SOLTRA'"
        Sql = Sql & " then "
        Sql = Sql & " d.cantidad "
        Sql = Sql & " when m.tipo='TRAENV'"
        Sql = Sql & " then "
        Sql = Sql & " d.cantidad "
        Sql = Sql & " else"
        Sql = Sql & " Coalesce((select cantidad from movtosinventdet where articulo=d.articulo and movimiento =m.movimiento1),0)"
        Sql = Sql & " end as Enviada,"
        Sql = Sql & " case when m.tipo='TRAREC'"
        Sql = Sql & " then "
        Sql = Sql & " d.cantidad "
        Sql = Sql & " else"
        Sql = Sql & " Coalesce((select cantidad from movtosinventdet where articulo=d.articulo and movimiento =m.movimiento1),0)"
        Sql = Sql & " end as Recibida,  "
        ' Importe is costoneto × cantidad, and Impuesto is Importe × iva / 100. For example, cost
        ' 10, quantity 3 and iva 16 give importe 30, impuesto 4.8 and subtotal 34.8.
        Sql = Sql & " d.costoneto  * d.cantidad as Importe, "
        Sql = Sql & " d.iva,  "
        Sql = Sql & " ((d.costoneto * d.cantidad) * (d.iva/100)) as Impuesto, "
        Sql = Sql & " 0 as PorcDscto, 0 as Descuento, "
        Sql = Sql & " (d.costoneto  * d.cantidad)  + ((d.costoneto * d.cantidad) * (d.iva/100))   as Subtotal "
        Sql = Sql & " FROM "
        Sql = Sql & " movtosinvent m"
        Sql = Sql & " inner join movtosinventdet d on m.movimiento=d.movimiento "
        Sql = Sql & " inner join alm.Articulos  a on d.articulo=a.articulo "
        Sql = Sql & " WHERE M.id_empresa = d.id_empresa "
        Sql = Sql & " AND M.id_empresa = @Empresa"
        Sql = Sql & " AND d.movimiento = @Movimiento "

        cmmConsulta = New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        ' If(x, "") replaces a Nothing value with an empty string, so each parameter always has a
        ' value.
        cmmConsulta.Parameters.AddWithValue("@Empresa", If(Glb_Id_Empresa, ""))
        cmmConsulta.Parameters.AddWithValue("@Movimiento", If(Movimiento, ""))
        drRs = cmmConsulta.ExecuteReader
        iRow = 0
        Me.Cursor = Cursors.WaitCursor
        ' Clears the table before filling, so loading again does not duplicate rows.
        dtDetalleMovtosInv.Rows.Clear()

        If drRs.HasRows Then
            While drRs.Read
                RowTemDetalle = dtDetalleMovtosInv.NewRow
                RowTemDetalle("Renglon") = Trim(drRs("Renglon"))
                RowTemDetalle("Articulo") = Trim(drRs("articulo"))
                RowTemDetalle("Descripcion") = drRs("Nombre").ToString.Trim
                RowTemDetalle("unidadvta") = Trim(drRs("unidadvta"))
                RowTemDetalle("solicitada") = drRs("solicitada")
                RowTemDetalle("enviada") = drRs("enviada")
                ' In action 5, the quantity sent is taken as fully received. Otherwise pending is
                ' sent minus received; for example, 10 sent and 7 received gives 3.
                If AccionMovtosInv = 5 Then
                    RowTemDetalle("recibida") = drRs("enviada")
                    RowTemDetalle("pendiente") = 0
                Else
                    RowTemDetalle("recibida") = drRs("recibida")
                    RowTemDetalle("pendiente") = Val(drRs("enviada") - drRs("recibida"))
                End If
                RowTemDetalle("costo") = Trim(drRs("costo"))
                RowTemDetalle("importe") = drRs("importe")
                RowTemDetalle("iva") = drRs("iva")
                RowTemDetalle("impiva") = drRs("impuesto")
                RowTemDetalle("porcdscto") = 0
                RowTemDetalle("dscto") = 0
                RowTemDetalle("subtotal") = drRs("subtotal")
                RowTemDetalle("movimiento") = Trim(drRs("movimiento"))
                dtDetalleMovtosInv.Rows.Add(RowTemDetalle)
            End While
        End If

        Me.Cursor = Cursors.Default
        GridArti.DataSource = dtDetalleMovtosInv
        ' Only this mode unlocks the Enviada column; every other mode keeps the column's existing
        ' ReadOnly setting.
        If glb_iAccionTraspasos = 6 Then GridArti.Columns("Enviada").ReadOnly = False

        iRow = dtDetalleMovtosInv.Rows.Count
        ' The caption shows the row count. When called through Acciones, the mode caption set
        ' right after loading replaces it.
        Me.Text = My.Application.Info.ProductName & " (" & iRow & ") Renglones "

        drRs.Close()
        drRs = Nothing
        ' Runs only after the table has been filled and bound to the grid.
        TotalesCotizacion()

        Exit Sub

lError:
        ' The error path restores the cursor and closes the reader before reporting.
        Me.Cursor = Cursors.Default
        If drRs IsNot Nothing AndAlso Not drRs.IsClosed Then drRs.Close()
        drRs = Nothing
        MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGridDetalle )")

    End Sub


End Class
