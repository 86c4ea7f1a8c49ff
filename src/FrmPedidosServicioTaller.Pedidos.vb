' Saves received, pending and returned quantities for a workshop order's items, lists confirmed
' workshop orders with colour cues, and answers three yes/no questions against the order detail
' and inventory movement tables. Every query runs on the shared connection Glb_cnnServer. Only
' ModificaArticulosEntregados opens a transaction: it writes each GridArti row to PedidosTallerDet
' and then recomputes the PedidosTaller header totals from those detail rows, so the header update
' must come after the detail loop. RellenaGridPedidos builds its WHERE clause from the filter
' controls and fills GridPedidos, ending with a totals row. Errors go to On Error handlers that
' close readers, roll back where a transaction exists and show a message box instead of throwing.
Partial Public Class FrmPedidosServicioTaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after every saved grid row passes both quantity checks, each row's UPDATE
    ''' touches at least one detail line, and the header UPDATE matches the order. Any failure rolls
    ''' back the whole transaction, shows a message and returns False, so no partial delivery is
    ''' left saved.
    ''' </summary>
    Private Function ModificaArticulosEntregados(ByVal Pedido As String) As Boolean
        Dim Sql As String
        Dim Tran As SqlClient.SqlTransaction
        Dim CantidadPendiente As Double = 0
        Dim CantidadRecibida As Double = 0
        Dim CantidadPedida As Double = 0
        Dim CantidadDevuelta As Double = 0
        Dim Cmd As SqlClient.SqlCommand

        On Error GoTo Errores

        ModificaArticulosEntregados = False
        Glb_cnnServer.Dispose()
        Tran = Glb_cnnServer.BeginTransaction

        For Each Row As DataGridViewRow In GridArti.Rows
            ' The grid's last row is never saved, because the loop stops as soon as it reaches
            ' index Count - 1.
            If Row.Index = GridArti.Rows.Count - 1 Then Exit For
            CantidadRecibida = Row.Cells("ColRecibida").Value()
            CantidadPedida = Row.Cells("ColCantidad").Value()
            CantidadDevuelta = Row.Cells("ColDevuelta").Value()
            CantidadPendiente = Row.Cells("ColPendiente").Value()
            ' Pendiente must be what GridArti_CellEndEdit leaves: Pedida minus Recibida plus
            ' Devuelta. For example, Pedida 10 and Recibida 4 leave Pendiente 6.
            If CantidadPendiente <> CantidadPedida - CantidadRecibida + CantidadDevuelta Then
                Tran.Rollback()
                MsgBox("La Cantidad Pendiente no Corresponde a la Pedida - Entregada", MsgBoxStyle.Exclamation, "Cantidad Pendiente Incorrecta")
                Exit Function
            End If
            ' Restates the same balance solved for Pedida: with Recibida 4, Pendiente 6 and
            ' Devuelta 0, Pedida must be 10.
            If CantidadPedida <> CantidadRecibida + CantidadPendiente - CantidadDevuelta Then
                Tran.Rollback()
                MsgBox("La Cantidad Pedida no Corresponde a la Entregada + Pendiente - Devuelta", MsgBoxStyle.Exclamation, "Cantidad Pendiente Incorrecta")
                Exit Function
            End If
            Sql = ""
            Sql &= " Update PedidosTallerdet Set "
            Sql &= " Pedida= @Pedida,     "
            Sql &= " Recibida= @Recibida,     "
            Sql &= " Pendiente         = @Pendiente,              "
            Sql &= " devuelta         = @Devuelta,              "
            ' Amounts are recomputed in SQL from the line's stored Costo, PrecioVenta and IVA,
            ' using the new Pedida. For Pedida 2, Costo 100 and IVA 16 this gives ImporteCosto
            ' 200, ImpIvaCosto 32 and SubtotalCosto 232, and the PrecioVenta columns follow the
            ' same pattern. Recibida, Pendiente and Devuelta do not enter the amounts.
            Sql &= " ImpIvaCosto=(@Pedida * Costo)* (IVA/100),"
            Sql &= " ImpIvaPrecioVenta=(@Pedida * PrecioVenta) * (IVA/100),"
            Sql &= " ImporteCosto =@Pedida * Costo,"
            Sql &= " ImportePrecioVenta = @Pedida * PrecioVenta ,"
            Sql &= " SubtotalCosto=(@Pedida * Costo) +(@Pedida * Costo)* (IVA/100),"
            Sql &= " SUBTOTALPRECIOVENTA = (@Pedida * PrecioVenta) + (@Pedida * PrecioVenta) * (IVA / 100),"
            Sql &= " Fum           = @Fum, "
            Sql &= " Id_Usuario    = @Id_Usuario                         "
            Sql &= " Where Pedido    = @Pedido                             "
            Sql &= " And Articulo = @Articulo"
            Cmd = New SqlClient.SqlCommand(Sql, Glb_cnnServer, Tran)
            Cmd.Parameters.AddWithValue("@Pedida", CantidadPedida)
            Cmd.Parameters.AddWithValue("@Recibida", CantidadRecibida)
            Cmd.Parameters.AddWithValue("@Pendiente", CantidadPendiente)
            Cmd.Parameters.AddWithValue("@Devuelta", CantidadDevuelta)
            ' Fum receives the current local time as text in year/month/day hour:minute:second
            ' form.
            Cmd.Parameters.AddWithValue("@Fum", Format(Date.Now, "yyyy/MM/dd HH:mm:ss"))
            Cmd.Parameters.AddWithValue("@Id_Usuario", Trim(Glb_Usuario))
            Cmd.Parameters.AddWithValue("@Pedido", Trim(Pedido))
            ' Appending an empty string turns a Nothing article cell into empty text instead of
            ' passing a null.
            Cmd.Parameters.AddWithValue("@Articulo", Row.Cells("ColArticulo").Value & "")
            ' Zero affected rows means no detail line matches this order and article, and that is
            ' treated as a failure rather than skipped.
            If Cmd.ExecuteNonQuery <= 0 Then
                Tran.Rollback()
                MsgBox("Ocurrió Un Error Al Actualizar los Datos", MsgBoxStyle.Critical, "Error En Proceso de Entrega Cantidad de Articulos")
                Exit Function
            End If
        Next

        ' Rebuilds the header totals from all detail rows of the order, read inside the same
        ' transaction so the updates above are included. Cantidad sums Pedida, Renglones counts
        ' lines and Articulos counts distinct articles, so lines for articles A, A and B give
        ' Renglones 3 and Articulos 2. TotalCosto sums SubtotalCosto, which already includes IVA.
        Sql = ""
        Sql &= " uPDATE p"
        Sql &= " SET "
        Sql &= " P.Articulos=D.Articulos,P.Cantidad =D.Cantidad ,p.Renglones=d.renglones,"
        Sql &= " p.SubtotalCosto =d.SubtotalC ,p.SubtotalPrecioVenta=d.SubtotalP,p.ImpuestosCosto =d.ImpC ,P.ImpuestosVenta=d.impP,"
        Sql &= " p.TotalCosto =d.TotC ,p.TotalPrecioVenta =d.TotP "
        Sql &= " From "
        Sql &= " PedidosTaller P"
        Sql &= " Left Join "
        Sql &= " ("
        Sql &= " select sum(Pedida )Cantidad,count(articulo) as Renglones,count(distinct(articulo)) as Articulos,sum(importecosto)as SubtotalC ,sum(importeprecioventa )as SubtotalP,sum(impivacosto) as ImpC,sum(ImpIvaPrecioVenta) as ImpP,"
        Sql &= " sum(SubtotalCosto) as TotC,sum(SubtotalPrecioVenta) as TotP, Pedido"
        Sql &= " from PedidosTallerDet   group by Pedido) D on D.Pedido=P.pedido "
        Sql &= " WHERE P.PEDIDO = @Pedido"
        Cmd = New SqlClient.SqlCommand(Sql, Glb_cnnServer, Tran)
        Cmd.Parameters.AddWithValue("@Pedido", Trim(Pedido))
        ' Zero rows here means no PedidosTaller header exists for the order.
        If Cmd.ExecuteNonQuery <= 0 Then
            Tran.Rollback()
            MsgBox("Ocurrió Un Error Al Actualizar los Datos", MsgBoxStyle.Critical, "Error En Proceso de Entrega Cantidad de Articulos")
            Exit Function
        End If

        Tran.Commit()
        Return True
' Reached from any runtime error in the method; the transaction is rolled back and False returned.
Errores:
        ModificaArticulosEntregados = False
        Tran.Rollback()
        MsgBox("Ocurrió Un Error Al Actualizar los Datos", MsgBoxStyle.Critical, "Error En Proceso de Entrega Cantidad de Articulos")
    End Function
    ''' <summary>
    ''' Reloads GridPedidos with orders that have an authorization code, are confirmed SI, are not
    ''' of type TRASLADO and belong to the company selected in CboEmpresa, narrowed by whichever
    ''' filter controls are set. The grid is cleared before rows are added, so each call replaces
    ''' the previous listing.
    ''' </summary>
    Private Sub RellenaGridPedidos()
        Dim Sql As String
        Dim cmmd As SqlClient.SqlCommand
        Dim dw_Renglon As SqlClient.SqlDataReader
        Dim Estatus As String
        Dim Cont As Integer
        Dim SubTotalTotal As Decimal
        Dim TotalCostoTotal As Decimal
        Dim TotalPrecioVentaTotal As Decimal
        Dim Articulos As Double
        Dim Pendientes As Double
        Dim Facturados As Double

        On Error GoTo Errores

        Sql = ""
        Sql &= " Select Pe.movimiento as ServicioTaller,  Pe.Fecha, Pe.Pedido,Pe.id_empresa,  Pe.id_Sucursal, Pe.GrupoGastos ,  "
        Sql &= " Pe.Tipo,Pe.Tipo ,Pe.CodigoAutorizacion,Pe.Confirmo, "
        Sql &= " Pe.Solicita, Pe.Estatus,    Pe.Fum,coalesce( R.concepto,'') as concepto,"
        Sql &= " case when r.id_empleado <=0 then 'No Especificado ' else (select e.nombre from Nom_Empleados e where e.id_empleado=r.id_empleado) end  as mecanico ,"
        Sql &= " Pe.id_Usuario,  Pe.Articulos,Pe.Cantidad, Pe.TotalCosto, Pe.ImpuestosCosto ,Pe.ImpuestosVenta  ,Pe.TotalPrecioVenta,"
        Sql &= " Pe.Articulos as Art_Totales, "
        ' The three counts cover every order of the same service movement (R.movimiento), not only
        ' this order, and consider only lines with Pedida above zero that are neither Cancelado
        ' nor Eliminado. Pendientes have a quotation and an invoice that are each blank, null or
        ' starting with X. Facturados have an invoice containing FACT.
        Sql &= " (select count(Articulo) from pedidostallerdet d inner join pedidostaller P on p.pedido=d.pedido  where P.movimiento =R.movimiento and d.pedida>0 and d.estatus<>'Cancelado'  and d.estatus<>'Eliminado' and (upper(d.Cotizacion) like 'X%' or d.Cotizacion is null or len(rtrim(d.Cotizacion)) =0) and (upper(d.Factura ) like 'X%' or d.Factura  is null or len(rtrim(d.Factura )) =0)) as Art_Pendientes,"
        Sql &= " (select count(Articulo) from pedidostallerdet d inner join pedidostaller P on p.pedido=d.pedido  where P.movimiento =R.movimiento and d.pedida>0 and d.estatus<>'Cancelado'  and d.estatus<>'Eliminado' and d.Factura not like '%FACT%' and  len(rtrim(d.Cotizacion)) >0 ) as Art_enCotizacion,"
        Sql &= " (select count(Articulo) from pedidostallerdet d inner join pedidostaller P on p.pedido=d.pedido  where P.movimiento =R.movimiento and d.pedida>0 and d.estatus<>'Cancelado'  and d.estatus<>'Eliminado' and d.Factura like '%FACT%' ) as Art_Facturados"
        Sql &= " From PedidosTaller Pe   "
        Sql &= " inner join RecepcionMaquinaria R on r.movimiento = Pe.movimiento  "
        Sql &= " inner join Maquinaria M on M.Id_Maquinaria = R.Id_Maquinaria "
        Sql &= " inner join Clientes C on M.id_cliente=C.Id_cliente  "
        Sql &= " inner join Marcas M2 on M.id_marca=M2.Id_marca"
        Sql &= " inner join ModeloMaquinaria  M3 on M.Id_Modelo = M3.Id_modelo  "
        Sql &= " inner join TipoMaquinaria T on T.Id_TipoMaquinaria = M3.Id_TipoMaquinaria "
        Sql &= " inner join Gob_Empresas  E on E.id = R.Id_Empresa"
        Sql &= " inner join (Select R.Id_Empresa,S.id,R.Clave,S.id_sucursal  "
        Sql &= " From "
        Sql &= " Gob_Rel_DirEmpSuc R inner join Gob_Sucursales S on R.Id_Sucursal =S.id_sucursal)SP"
        Sql &= " ON SP.Id = R.Id_sucursal_Proveedor  and SP.Id_Empresa=E.Id_Empresa"
        Sql &= " Where Pe.codigoAutorizacion is not null  And Pe.confirmo='SI' AND Pe.Tipo <>'TRASLADO'"
        Sql &= " And  E.ID = @Empresa                    "
        If CboEstatusConsulta.Text.Trim.ToUpper <> "TODOS" And CboEstatusConsulta.Text.Trim.Length > 0 Then
            Sql &= " And Pe.Estatus = @Estatus"
        End If
        If CboMarcaFiltro.SelectedValue <> 0 And CboMarcaFiltro.SelectedValue.ToString.Trim.Length > 0 Then
            Sql &= " And M2.id_marca = @Marca"
        End If
        If CboTipoFiltro.SelectedValue <> 0 Then
            Sql &= " And T.id_TipoMaquinaria = @Tipo"
        End If
        If CboModeloFiltro.SelectedValue <> 0 Then
            Sql &= " And M3.id_modelo = @Modelo"
        End If
        If txtId_ClienteFiltro.Text.Length > 0 Then
            Sql &= " And  Pe.id_cliente = @Id_Cliente         "
        End If
        If txtFiltrar.Text.Trim.Length > 0 Then
            If CboFiltrar.Text.Trim.ToUpper = "SERVICIOTALLER" Then
                Sql &= "  AND R.movimiento like '%' + @Filtrar + '%'"
            Else
                Sql &= "  AND Pe.Pedido like '%' + @Filtrar + '%'"
            End If
        End If
        If chk_EsPropiaFiltro.Checked = True Then
            Sql &= " AND  M.Es_Propia =1 "
        End If

        Sql &= " Order By id_empresa, id_sucursal, Fecha Desc, Pedido Desc   "
        cmmd = New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        ' Every parameter is supplied whatever filters were chosen; those whose condition was not
        ' appended are simply not referenced by the statement.
        cmmd.Parameters.AddWithValue("@Empresa", CboEmpresa.SelectedValue & "")
        cmmd.Parameters.AddWithValue("@Marca", CboMarcaFiltro.SelectedValue & "")
        cmmd.Parameters.AddWithValue("@Tipo", CboTipoFiltro.SelectedValue & "")
        cmmd.Parameters.AddWithValue("@Modelo", CboModeloFiltro.SelectedValue & "")
        cmmd.Parameters.AddWithValue("@Estatus", CboEstatusConsulta.Text)
        cmmd.Parameters.AddWithValue("@Id_Cliente", txtId_ClienteFiltro.Text)
        cmmd.Parameters.AddWithValue("@Filtrar", txtFiltrar.Text.Trim)
        dw_Renglon = cmmd.ExecuteReader
        Cont = 0
        Cursor = Cursors.WaitCursor
        GridPedidos.Rows.Clear()
        If dw_Renglon.HasRows = True Then
            While dw_Renglon.Read
                Cont = Cont + 1
                Articulos = dw_Renglon.Item("Art_Totales")
                Pendientes = dw_Renglon.Item("Art_Pendientes")
                Facturados = dw_Renglon.Item("Art_Facturados")
                Estatus = UCase(Trim(dw_Renglon.Item("Estatus")))
                ' The third column shows Act only for orders still in CAPTURA; every other status
                ' leaves it blank.
                If Estatus = "CAPTURA" Then
                    Estatus = "Act"
                Else
                    Estatus = ""
                End If
                ' =--------------------Agrega al grid de Pedidos------------------------------------------------------------------------------------------------------
                GridPedidos.Rows.Add(New Object() {Trim(dw_Renglon.Item("ServicioTaller")),
                                             Trim(dw_Renglon.Item("Pedido")),
                                             Trim(Estatus),
                                             Trim(dw_Renglon.Item("id_empresa")),
                                             Trim(dw_Renglon.Item("id_sucursal")),
                                             Format(dw_Renglon.Item("fecha"), "dd/MM/yyyy"),
                                             Trim(dw_Renglon.Item("Tipo")),
                                             Trim(dw_Renglon.Item("Confirmo")),
                                             Trim(dw_Renglon.Item("CodigoAutorizacion")),
                                             Trim(dw_Renglon.Item("Estatus")),
                                             FormatNumber(dw_Renglon.Item("Articulos"), 2),
                                             FormatNumber(dw_Renglon.Item("Cantidad"), 2),
                                             FormatNumber(dw_Renglon.Item("TotalCosto"), 2),
                                             FormatNumber(dw_Renglon.Item("TotalPrecioVenta"), 2),
                                             Trim(dw_Renglon.Item("Concepto")),
                                             Trim(dw_Renglon.Item("Mecanico")),
                                             Trim(dw_Renglon.Item("Solicita")),
                                             Format(dw_Renglon.Item("fum"), "dd/MM/yyyy HH:mm:ss"),
                                             Trim(dw_Renglon.Item("Id_Usuario"))
                                             })
                ' Running totals for the summary row appended after the loop.
                SubTotalTotal += dw_Renglon.Item("Cantidad")
                TotalCostoTotal += dw_Renglon.Item("TotalCosto")
                TotalPrecioVentaTotal += dw_Renglon.Item("TotalPrecioVenta")
                ' Row colour compares the header's article count with the counts for the service
                ' movement. With Articulos 3, Facturados 3 gives forest green, Pendientes 1 with
                ' Facturados 2 gives orange, and no invoiced lines gives light yellow. Orders with
                ' no articles keep the default colour.
                If Articulos > 0 Then
                    If Articulos = Facturados And Articulos > 0 Then
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.ForestGreen
                    ElseIf Pendientes > 0 And Facturados > 0 Then
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Orange
                    Else
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightYellow
                    End If
                End If
                ' The status cell overrides the row colour: red for cancelled, white for
                ' ACTUALIZAD, and for CAPTURA light green, yellow or light gray depending on
                ' whether Confirmo is SI, NO or anything else.
                Select Case Trim(UCase(dw_Renglon.Item("Estatus")))
                    Case "CANCELADO", "CANCPOS"
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("Estatus").Style.BackColor = Color.Red
                    Case "CAPTURA"
                        Select Case UCase(Trim(dw_Renglon.Item("CONFIRMO")))
                            Case "SI"
                                GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("Estatus").Style.BackColor = Color.LightGreen
                            Case "NO"
                                GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("Estatus").Style.BackColor = Color.Yellow
                            Case Else
                                GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("Estatus").Style.BackColor = Color.LightGray
                        End Select
                    Case "ACTUALIZAD"
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("Estatus").Style.BackColor = Color.White
                End Select
                ' GARANTIA, ACOND and TALLER or COTIZACION each get their own colours on the
                ' service and type cells; other types keep the row colour.
                Select Case Trim(UCase(dw_Renglon.Item("Tipo")))
                    Case "GARANTIA"
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColServicio").Style.BackColor = Color.DarkSlateGray
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColTipo").Style.BackColor = Color.DarkSlateGray
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColServicio").Style.ForeColor = Color.White
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColTipo").Style.ForeColor = Color.White
                    Case "ACOND"
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColServicio").Style.BackColor = Color.Yellow
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColTipo").Style.BackColor = Color.Yellow
                    Case "TALLER", "COTIZACION"
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColServicio").Style.BackColor = Color.SaddleBrown
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColTipo").Style.BackColor = Color.SaddleBrown
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColServicio").Style.ForeColor = Color.White
                        GridPedidos.Rows(GridPedidos.Rows.Count - 1).Cells("ColTipo").Style.ForeColor = Color.White
                End Select
            End While
        End If
        ' The summary row is added even when no orders were found, carrying zero totals under the
        ' Cantidad, cost and sale price columns.
        GridPedidos.Rows.Add(New Object() {"", "", "", "", "", "", "", "", "", "", "", FormatNumber(SubTotalTotal, 2), FormatNumber(TotalCostoTotal, 2), FormatNumber(TotalPrecioVentaTotal, 2), "", "", "", ""})
        GridPedidos.Rows(GridPedidos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightCyan

        ' The window title reports how many orders were listed, not counting the summary row.
        Text = My.Application.Info.ProductName & " (" & Cont & ") Pedido De Taller de Servicio Encontrados "
        Cursor = Cursors.Default
        dw_Renglon.Close()
        dw_Renglon = Nothing
        Exit Sub
' On error the reader is closed and the cursor restored; rows already added stay in the grid and
' no summary row is appended.
Errores:
        If dw_Renglon IsNot Nothing Then dw_Renglon.Close()
        dw_Renglon = Nothing
        Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridPedidos )")
    End Sub

    ''' <summary>
    ''' Returns True when any inventory movement in movtosinvent references this order through
    ''' Pedido1 for the company in sEmpresa. On a database error it shows the message and returns
    ''' False, so a caller cannot tell an error from having no movements.
    ''' </summary>
    Private Function RevizarSiHayRecPed(ByVal Pedido1 As String) As Boolean
        Dim Sql As String
        Dim cmmd As SqlClient.SqlCommand
        Dim Dr As SqlClient.SqlDataReader
        On Error GoTo Errores
        Sql = ""
        Sql &= " Select   movimiento  From movtosinvent "
        Sql &= " Where Pedido1 = @Pedido1 and Empresa=@Empresa"
        cmmd = New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        cmmd.Parameters.AddWithValue("@Pedido1", Trim(Pedido1))
        cmmd.Parameters.AddWithValue("@Empresa", sEmpresa & "")
        Dr = cmmd.ExecuteReader
        If Dr.HasRows = True Then
            RevizarSiHayRecPed = True
        Else
            RevizarSiHayRecPed = False
        End If
        Dr.Close()
        Exit Function
Errores:
        If Dr IsNot Nothing Then Dr.Close()
        RevizarSiHayRecPed = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error (RevizarSiHayRecPed)")
    End Function

    ''' <summary>
    ''' Returns True when at least one detail line of the order has a non-zero Pendiente, negative
    ''' values included. The loop only drains the reader, since the first row already settles the
    ''' result. On error the message is shown and the function returns its default, False.
    ''' </summary>
    Public Function ArticulosPendientesEntregar(ByVal sPedido As String) As Boolean
        Dim Sql As String
        Dim cmmd As SqlClient.SqlCommand = Nothing
        Dim Dr As SqlClient.SqlDataReader
        On Error GoTo Errores
        Sql = ""
        Sql &= " Select Articulo From PedidosTallerdet  "
        Sql &= " Where Pedido = @Pedido"
        Sql &= " and Pendiente <>0 "
        cmmd = New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        cmmd.Parameters.AddWithValue("@Pedido", Trim(sPedido))
        Dr = cmmd.ExecuteReader
        If Dr.HasRows = True Then
            While Dr.Read
                ArticulosPendientesEntregar = True
            End While
        Else
            ArticulosPendientesEntregar = False
        End If
        Dr.Close()
        Dr = Nothing
        Exit Function
Errores:
        If Dr IsNot Nothing Then Dr.Close()
        Dr = Nothing
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al Verificar articulos Entregados")
    End Function
    ''' <summary>
    ''' Returns True when any detail line of the order has an invoice containing Fact or a non-blank
    ''' quotation, so a quoted but uninvoiced line counts too, unlike the Art_Facturados count in
    ''' the order listing. On error it shows the message and returns the default False.
    ''' </summary>
    Public Function ArticulosFacturados(ByVal sPedido As String) As Boolean
        Dim Sql As String
        Dim cmmd As SqlClient.SqlCommand = Nothing
        Dim Dr As SqlClient.SqlDataReader
        On Error GoTo Errores
        Sql = ""
        Sql &= " Select Articulo From PedidosTallerdet  "
        Sql &= " Where Pedido = @Pedido"
        Sql &= " and (Factura like '%Fact%' or (Cotizacion is not null and len(rtrim(Cotizacion)) >0) )"
        cmmd = New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        cmmd.Parameters.AddWithValue("@Pedido", Trim(sPedido))
        Dr = cmmd.ExecuteReader
        If Dr.HasRows = True Then
            While Dr.Read
                ArticulosFacturados = True
            End While
        Else
            ArticulosFacturados = False
        End If

        Dr.Close()
        Dr = Nothing
        Exit Function
Errores:
        If Dr IsNot Nothing Then Dr.Close()
        Dr = Nothing
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al Verificar articulos Facturados")
    End Function
End Class
