' Loads, shows and updates workshop service orders against SQL Server. CmdConsultar_Click and
' Actualiza copy the order number, type and company from the current GridPedidos row into the form
' fields sPedido, TipoPedido and sEmpresa, and record the row in NetVariables.Fila.
' RellenaGridPedidosArti then reads those fields to fill the header controls and GridArti. On the
' update path, Actualiza checks pending articles, status and confirmation, BtnActualiza asks the
' user, ActualizaPedido runs sp_ActualizaPedidosTaller, and the new status is written back into
' the remembered grid row. NetVariables.AccionPedidos holds the active action and changes how the
' header query filters.
Imports System.Data.SqlClient
Partial Public Class FrmPedidosServicioTaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form for order sPedido in two passes: a header query fills the combos and text
    ''' boxes, then a detail query fills GridArti and appends a totals row. Any runtime error jumps
    ''' to the label at the end, which restores the cursor, closes whichever reader is open and
    ''' shows the error text.
    ''' </summary>
    Private Sub RellenaGridPedidosArti()
        On Error GoTo Error_RellenaGridPedidosArti
        'Case Pedido de Servicio
        Dim sql As String = ""

        ' Quantity totals are summed as Double over every detail row and shown in the totals row.
        Dim Cantidad As Double
        Dim Recibida As Double
        Dim Pendiente As Double
        Dim Devuelta As Double

        ' Money subtotals are summed as Decimal, so cents add exactly and do not pick up
        ' floating-point drift.
        Dim TotalSubtotalCosto As Decimal
        Dim TotalSubtotalPrecioVenta As Decimal

        sql = ""
        ' The header joins the reception to its machine, client, brand, model, machine type,
        ' company, both branches and the order. Any missing inner-join match drops the row, and
        ' the user then gets the not-found message.
        sql = sql & " Select  R.movimiento,R.Id_Maquinaria,R.Folio,R.FechaRecepcion, R.Concepto,R.Comentarios,"
        sql = sql & " C.id_cliente,C.nombre as Cliente, ST.Id_Sucursal as Sucursal_Taller,SP.Id_Sucursal as Sucursal_Proveedor ,"
        sql = sql & " E.Id_Empresa as Empresa,  M2.marca,T.TipoMaquinaria,m3.modelo,M.serie,Coalesce(U.nombre,'') as Recibio, "
        sql = sql & " P.Pedido, P.GrupoGastos, P.Tipo, P.Fecha,"
        sql = sql & " P.solicita, P.Estatus,"
        sql = sql & " P.confirmo, r.Concepto,"
        sql = sql & " P.moneda, P.CodigoAutorizacion, P.Articulos, P.Cantidad,"
        sql = sql & " P.TotalCosto, p.TotalPrecioVenta"
        sql = sql & " From RecepcionMaquinaria R    "
        sql = sql & " inner join Maquinaria M on M.Id_Maquinaria = R.Id_Maquinaria    "
        sql = sql & " inner join Clientes C on M.id_cliente=C.Id_cliente     "
        sql = sql & " inner join Marcas M2 on M.id_marca=M2.Id_marca    "
        sql = sql & " inner join ModeloMaquinaria  M3 on M.Id_Modelo =M3.Id_modelo   "
        sql = sql & " inner join TipoMaquinaria T on T.Id_TipoMaquinaria = M3.Id_TipoMaquinaria   "
        sql = sql & " inner join Gob_Empresas  E on E.Id = R.Id_Empresa    "
        '-------------------------------------------------------------
        sql = sql & " inner join (Select R.Id_Empresa,S.id,R.Clave,S.id_sucursal  "
        sql = sql & " From "
        sql = sql & " Gob_Rel_DirEmpSuc R inner join Gob_Sucursales S on R.Id_Sucursal =S.id_sucursal)ST"
        ' The same branch derived table is joined twice, as ST for the workshop branch and as SP
        ' for the supplier branch. Each copy is tied to the reception's company, so each branch
        ' resolves within that company only.
        sql = sql & " ON ST.Id  = R.Id_sucursal_Taller and ST.Id_Empresa=E.Id_empresa"
        '--------------------------------------------------------------------------------------------
        sql = sql & " inner join (Select R.Id_Empresa,S.id,R.Clave,S.id_sucursal  "
        sql = sql & " From "
        sql = sql & " Gob_Rel_DirEmpSuc R inner join Gob_Sucursales S on R.Id_Sucursal =S.id_sucursal)SP"
        sql = sql & " ON SP.Id = R.Id_sucursal_Proveedor  and SP.Id_Empresa=E.Id_empresa"
        '-------------------------------------------------------------
        sql = sql & " inner join PedidosTaller  P on r.Movimiento  = P.Movimiento "
        ' A left join keeps receptions that have no receiving employee, and Coalesce turns the
        ' missing name into an empty string.
        sql = sql & " left join Nom_Empleados U on r.id_usuario_Recibio=u.id_empleado    "

        ' With action 2 the @Tipo value is ignored, and only TALLER orders still in Captura match.
        ' Any other action filters on the order's own type.
        If NetVariables.AccionPedidos <> 2 Then
            sql = sql & " Where P.Pedido = @Pedido"
            sql = sql & " And P.Tipo     = @Tipo"
        Else
            sql = sql & " Where P.Pedido = @Pedido"
            sql = sql & " And P.Tipo     = 'TALLER' "
            sql = sql & " And P.Estatus = 'Captura'"
        End If

        Dim cmdTmpP As New SqlCommand(sql, Glb_cnnServer())
        cmdTmpP.Parameters.AddWithValue("@Pedido", Trim(sPedido))
        cmdTmpP.Parameters.AddWithValue("@Tipo", Trim(TipoPedido))
        Dim drTmpP As SqlDataReader = cmdTmpP.ExecuteReader()
        Dim rChk As Integer = 0

        ' Each matched row overwrites the same controls, so if several rows come back, the last
        ' row read is what stays on screen.
        If drTmpP.HasRows Then
            While drTmpP.Read
                rChk += 1

                ' Each combo is cleared and given just the order's own value, so it shows that
                ' value and offers no other choice.
                CmbEmpresa.Items.Clear()
                CmbEmpresa.Items.Add(Trim(drTmpP.Item("Empresa")))
                CmbEmpresa.Text = Trim(drTmpP.Item("empresa"))

                CmbSucursalAlmacen.Items.Clear()
                CmbSucursalAlmacen.Items.Add(Trim(drTmpP.Item("Sucursal_Proveedor")))
                CmbSucursalAlmacen.Text = Trim(drTmpP.Item("Sucursal_Proveedor"))

                CmbSucursalTaller.Items.Clear()
                CmbSucursalTaller.Items.Add(Trim(drTmpP.Item("Sucursal_Taller")))
                CmbSucursalTaller.Text = Trim(drTmpP.Item("Sucursal_Taller"))

                ' Trim on a DBNull column raises an error that jumps to the handler and leaves the
                ' form partly filled, so these columns are expected to hold values.
                TxtIdCliente1.Text = Trim(drTmpP.Item("Id_Cliente"))
                TxtServicioTaller.Text = Trim(drTmpP.Item("Movimiento"))

                TxtCliente1.Text = Trim(drTmpP.Item("Cliente"))
                TxtMarca1.Text = Trim(drTmpP.Item("Marca"))
                TxtTipoMaquinaria1.Text = Trim(drTmpP.Item("TipoMaquinaria"))
                TxtModelo1.Text = Trim(drTmpP.Item("Modelo"))
                TxtId_Maquinaria1.Text = Trim(drTmpP.Item("Id_Maquinaria"))
                TxtSerie1.Text = Trim(drTmpP.Item("Serie"))

                ' Quantities are shown with four decimals and costs with two. TotalPrecioVenta
                ' uses FormatNumber's default digit count.
                TxtArtPed.Text = FormatNumber(drTmpP.Item("articulos"), 4) & ""
                TxtCantPed.Text = FormatNumber(drTmpP.Item("cantidad"), 4) & ""

                txtTotal.Text = FormatNumber(drTmpP.Item("TotalCosto"), 2) & ""
                txtTotalPrecioVta.Text = FormatNumber(drTmpP.Item("TotalPrecioVenta")) & ""

                ' Status and confirmation are kept on the form; the group box caption below reads
                ' EstatusPedido.
                EstatusPedido = Trim(drTmpP.Item("Estatus"))
                EstatusConfirmoPedido = Trim(drTmpP.Item("Confirmo"))

            End While
        Else
            ' When the order is not found, the method returns before the detail pass, so GridArti
            ' keeps its previous contents and ResetTABS is not called.
            MsgBox("No se Encontro el Pedido Seleccionado", MsgBoxStyle.Exclamation, "Error al Traer Datos de pedido")
            drTmpP.Close()
            drTmpP = Nothing
            Exit Sub
        End If
        drTmpP.Close()
        drTmpP = Nothing
        ' For example, order 123 of type taller in status Captura gives "PEDIDO : 123 ...
        ' ESTATUS:CAPTURA ... TIPO :TALLER".
        gboxEncabezado.Text = " -----------------  PEDIDO : " & sPedido & "  ----------------- ESTATUS:" & Me.EstatusPedido.ToUpper & " ----------------- TIPO :" & TipoPedido.Trim().ToUpper()


        ' The header colour follows the trimmed, uppercased type, and TALLER and COTIZACION share
        ' the same colours. Any other type leaves the group box colours as they were.
        Select Case TipoPedido.Trim().ToUpper()
            Case "GARANTIA"
                With gboxEncabezado
                    .BackColor = Color.DarkSlateGray
                    .ForeColor = Color.White
                End With
            Case "ACOND"
                With gboxEncabezado
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Black
                End With
            Case "TALLER"
                With gboxEncabezado
                    .BackColor = Color.SaddleBrown
                    .ForeColor = Color.White
                End With
            Case "COTIZACION"
                With gboxEncabezado
                    .BackColor = Color.SaddleBrown
                    .ForeColor = Color.White
                End With
        End Select

        '***************************************************** LLENA DETALLE
        sql = ""

        ' The detail lines are filtered by order number only, not by type, and are returned in
        ' line order.
        sql = sql & "  Select Renglon,Pd.Factura,Pd.Cotizacion, Pd.Articulo,Pd.Descripcion,Estatus,"
        sql = sql & " Pd.Costo, Pd.PrecioVenta, Pd.ImporteCosto, Pd.ImportePrecioVenta,"
        sql = sql & " Pd.Iva, Pd.ImpIvacosto, Pd.ImpIvaPrecioVenta, Pd.Pedida, Pd.Recibida, Pd.Pendiente, Pd.Devuelta,"
        sql = sql & " Pd.SubtotalCosto, Pd.SubtotalPrecioVenta"

        sql = sql & " From PedidosTallerDet PD"
        sql = sql & " Where Pd.Pedido= @Pedido   "


        sql = sql & " Order By Pd.Renglon Asc   "

        Me.Cursor = Cursors.WaitCursor

        Dim cmd As New SqlCommand(sql, Glb_cnnServer())
        cmd.Parameters.AddWithValue("@Pedido", Trim(sPedido))
        Dim dr As SqlDataReader = cmd.ExecuteReader()

        ' The grid is cleared first, so consulting again replaces the rows instead of appending to
        ' them.
        GridArti.Rows.Clear()

        If dr.HasRows Then

            While dr.Read()
                ' The 18 values must follow GridArti's column order, and the totals row below uses
                ' the same 18 positions.
                GridArti.Rows.Add(dr.Item("Renglon"), Trim(dr.Item("Factura")), Trim(dr.Item("Cotizacion")), Trim(dr.Item("Articulo")), Trim(dr.Item("Descripcion")), FormatNumber(dr.Item("Pedida"), 4), FormatNumber(dr.Item("Costo"), 2), _
                                  FormatNumber(dr.Item("PrecioVenta"), 2), FormatNumber(dr.Item("Recibida"), 4), FormatNumber(dr.Item("Pendiente"), 4), FormatNumber(dr.Item("Devuelta"), 4), _
                                  FormatNumber(dr.Item("ImporteCosto"), 2), FormatNumber(dr.Item("ImportePrecioVenta"), 2), FormatNumber(dr.Item("Iva"), 2), FormatNumber(dr.Item("ImpIvacosto"), 2), FormatNumber(dr.Item("ImpIvaPrecioVenta"), 2), _
                                  FormatNumber(dr.Item("SubtotalCosto"), 2), FormatNumber(dr.Item("SubtotalPrecioVenta"), 2))

                ' These sums use late-bound addition of the reader values into Double. A DBNull
                ' here raises an error and goes to the handler.
                Cantidad += dr.Item("Pedida")
                Recibida += dr.Item("Recibida")
                Pendiente += dr.Item("Pendiente")
                Devuelta += dr.Item("Devuelta")

                ' For example, subtotals of 100.10 and 50.25 give 150.35 in the totals row.
                TotalSubtotalCosto = CDec(TotalSubtotalCosto) + CDec(dr.Item("SubtotalCosto"))
                TotalSubtotalPrecioVenta = CDec(TotalSubtotalPrecioVenta) + CDec(dr.Item("SubtotalPrecioVenta"))

            End While

        End If

        Me.Cursor = Cursors.Default

        ' The totals row is added even when there are no detail lines, and then it shows zeros.
        ' Quantity totals are left unformatted, while money totals get two decimals.
        GridArti.Rows.Add("", "", "", "", "", Cantidad, "", "", Recibida, Pendiente, Devuelta, "", "", "", "", "", FormatNumber(TotalSubtotalCosto, 2), FormatNumber(TotalSubtotalPrecioVenta, 2))
        ' The totals row is always the last row, so it is the one highlighted.
        GridArti.Rows(GridArti.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightYellow

        dr.Close()
        dr = Nothing

        ' Reached only after both queries succeed.
        ResetTABS(1)
        Exit Sub

Error_RellenaGridPedidosArti:

        Me.Cursor = Cursors.Default

        ' drTmpP is already Nothing once the header pass has finished, so only a reader still open
        ' at the time of the error gets closed.
        If drTmpP IsNot Nothing Then drTmpP.Close()
        If dr IsNot Nothing Then dr.Close()

        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error (RellenaGridPedidosArti)")


    End Sub

    ''' <summary>
    ''' Cancelling clears the form, restores the action buttons and window title, and reloads the
    ''' orders grid.
    ''' </summary>
    Private Sub CmdCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancela.Click

        MsgBox("Accion Cancelada", MsgBoxStyle.Exclamation, "Cancelar")

        Reset()
        ActivaAcciones()
        DesActivaOpciones()
        Me.Text = My.Application.Info.ProductName
        DesActivaControles()

        ResetTABS(2)


        RellenaGridPedidos()

    End Sub

    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        ResetTABS(2)
    End Sub

    Private Sub CmdConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdConsultar.Click

        ' A grid with one row or fewer is treated as having nothing to consult.
        If GridPedidos.Rows.Count <= 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        ' Action 3 is not 2, so the header query filters on the type taken from the row.
        NetVariables.AccionPedidos = 3

        ' The key values come from the row of the current cell, whichever column the user clicked;
        ' a row with an empty cell Value raises an error here.
        sPedido = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("ColPedido").Value.ToString)
        TipoPedido = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("ColTipo").Value.ToString)

        sEmpresa = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("Empresa").Value.ToString)

        ' The row is remembered so the update path can later write the new status back to it.
        NetVariables.Fila = GridPedidos.CurrentCell.RowIndex
        NetVariables.Columna = GridPedidos.CurrentCell.ColumnIndex

        ResetTABS(1)
        ActivaOpciones()
        DesActivaAcciones()
        Me.Text = My.Application.Info.ProductName & "( Consultando Pedido De Taller de Servicio " & Trim(sPedido) & " )"
        ' Called last, because it depends on sPedido and TipoPedido being set above.
        RellenaGridPedidosArti()


    End Sub


    Private Sub BtnActualiza()
        Dim ResMsg As Integer
        Dim GeneradoPedidoArticulo As Boolean

        ' Answering No leaves the order and the form untouched.
        ResMsg = MsgBox("Deseas Actualizar El Pedido : " & Trim(sPedido), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Actualizar Pedido")

        If ResMsg = vbNo Then Exit Sub

        ' ActualizaPedido sends the form field sPedido to the stored call, so sPedido must already
        ' hold the order being updated.
        GeneradoPedidoArticulo = ActualizaPedido(Trim(sEmpresa), "", Trim(sPedido))

        If GeneradoPedidoArticulo Then
            MsgBox("El Pedido '" & Trim(sPedido) & "' del Servicio '" & Trim(TxtServicioTaller.Text) & "' Se ha Actualizado, Las partidas con Cantidad 0 Fueron eliminadas del pedido ", MsgBoxStyle.Information, "Proceso de Actualización")
            Reset()

            DesActivaOpciones()

            ' Only after a successful update is the row at NetVariables.Fila given the new status
            ' text and a white background.
            If NetVariables.RefrescaEstatusPedidoNew = True Then

                GridPedidos.Rows(NetVariables.Fila).Cells("Estatus").Value = NetVariables.EstatusPedidoNew & ""

                GridPedidos.Rows(NetVariables.Fila).DefaultCellStyle.BackColor = Color.White
            End If

        End If

    End Sub
    ''' <summary>
    ''' Returns True only when sp_ActualizaPedidosTaller reports success. A False result or an
    ''' exception returns False, and an exception also shows a critical message.
    ''' </summary>
    Private Function ActualizaPedido(ByVal Empresa As String, ByVal Sucursal As String, ByVal Pedido As String) As Boolean


        Try

            ActualizaPedido = False

            '-------------------------------------------------------------------------------
            If sp_ActualizaPedidosTaller(sPedido) = False Then

                ActualizaPedido = False
                Exit Function

            Else

                ' This exact text is what ends up in the grid's Estatus cell, and the flag asks
                ' BtnActualiza to refresh that row.
                EstatusPedidoNew = "Actualizad"
                RefrescaEstatusPedidoNew = True

            End If

            ActualizaPedido = True

        Catch ex As Exception
            ActualizaPedido = False

            MsgBox(Err.Description, MsgBoxStyle.Critical, "Error ( ActualizaPedido )")

        End Try

    End Function

    Private Sub CmdActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdActualizar.Click
        Call Actualiza()

    End Sub
    ''' <summary>
    ''' Runs its checks in order (grid not empty, no pending articles, status CAPTURA, confirmation
    ''' SI) and stops at the first one that fails. Only when all pass does it lock the controls and
    ''' hand over to BtnActualiza.
    ''' </summary>
    Private Sub Actualiza()
        Dim EstatusToma As String

        ' Unlike the consult path, a grid with a single row is accepted here.
        If GridPedidos.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        NetVariables.AccionPedidos = 6

        sPedido = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("ColPedido").Value.ToString)
        TipoPedido = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("ColTipo").Value.ToString)
        sEmpresa = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("Empresa").Value.ToString)

        NetVariables.Fila = GridPedidos.CurrentCell.RowIndex
        NetVariables.Columna = GridPedidos.CurrentCell.ColumnIndex

        If ArticulosPendientesEntregar(sPedido) Then
            MsgBox("Imposible Actualizar Pedido de Taller de Servicio , Aun existen articulos pendientes de entregar ", MsgBoxStyle.Exclamation, "Articulos Pendientes de Entregar")
            Exit Sub
        End If

        ' Status is compared after trimming and uppercasing, so a stored " captura " passes as
        ' CAPTURA.
        EstatusToma = Trim(DameValorPedidoTaller(sPedido, "ESTATUS")).Trim().ToUpper()

        If EstatusToma <> "CAPTURA" Then
            ' Each failed status check resets the form before showing why the update was refused.
            Reset()
            MsgBox("El Pedido De Taller de Servicio Seleccionado : " & sPedido & " No Presenta un Estatus de Captura, no es Posible Actualizarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If

        'CONFIRMO, SI/NO
        EstatusToma = Trim(DameValorPedidoTaller(sPedido, "CONFIRMO")).Trim().ToUpper()

        If EstatusToma <> "SI" Then
            Reset()
            MsgBox("El Pedido De Taller de Servicio Seleccionado : " & sPedido & " No Presenta un Estatus de Confirmacion 'SI', no es Posible Actualizarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If

        DesActivaControles()

        Me.Text = My.Application.Info.ProductName & "(Actualizar Pedido De Taller de Servicio : " & Trim(sPedido) & " )"

        Call BtnActualiza()

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridPedidos.CellContentClick

    End Sub


    Private Sub Grid_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridPedidos.CellContentDoubleClick
    End Sub

    ''' <summary>
    ''' Refreshes the order number, confirmation and status from the current row, then Columna 1
    ''' runs the report and Columna 2 runs the update checks. Any other value only refreshes those
    ''' fields.
    ''' </summary>
    Private Sub ChecaPedido(Columna As Integer)

        NetVariables.NumPedido = UCase(Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("ColPedido").Value.ToString))
        ConfirmoPedidoSolicitud = DameValorPedidoTaller(NetVariables.NumPedido, "CONFIRMO")
        EstatusPedidoSolicitud = DameValorPedidoTaller(NetVariables.NumPedido, "ESTATUS")

        ' The order type here is always set to TALLER, whatever the row holds.
        NetVariables.GlbTipoPedido = "TALLER"

        Select Case Columna
            Case 1
                GenerarReporte()

            Case 2
                Actualiza()

        End Select

    End Sub

End Class
