' Manages the movements behind a form for stock transfers received between branches: it deletes a
' selected movement, loads a movement's header and detail lines from SQL Server, saves edits to a
' TRAREC receipt or inserts a new one, cancels, and keeps totals and the active tab in step. Each
' selected row of GridRecibidos gives its movement id and branch from one of two column pairs,
' chosen by the ColRES marker "TS" or "TE". TraerDatosMovimientoInv fills the header controls and
' then calls RellenaGridDetalle, which rebuilds dtDetalleMovtosInv and ends by calling
' TotalesCotizacion. The shared field AccionMovtosInv steers CmdAceptar, RellenaGridDetalle and
' ResetTABS, and iSelectTab gates tab changes so that only code can switch tabs.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Web

Partial Public Class FrmTraspasosRecibidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the movement of the selected row, but only after the user confirms and only if its
    ''' stored status is CAPTURA; a successful delete reloads the list through RellenaGrid.
    ''' </summary>
    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Dim Rowindice As Integer
        Dim sMovimiento As String
        Dim sSucursal As String
        Dim sTipoFactur As String

        ' The action is set before any check and stays 4 even when the user declines or an error
        ' occurs, so a later ResetTABS still picks the capture tab.
        AccionMovtosInv = 4
        ' Any runtime error from here on, such as a missing current row or an empty cell value,
        ' jumps to err_Eliminar and is shown as a message box.
        On Error GoTo err_Eliminar
        Rowindice = GridRecibidos.CurrentRow.Index
        If Rowindice < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        ' "TS" rows take the movement from ColRMovimiento and the branch from ColRSucursalOri;
        ' "TE" rows take ColRMovimiento1 and ColRSucursalDes. The check trims and uppercases, so "
        ' ts" also matches.
        If GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRES").Value.ToString.Trim.ToUpper() = "TS" Then
            sMovimiento = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento").Value.ToString
            sSucursal = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRSucursalOri").Value.ToString
            sTipoFactur = GridRecibidos.Rows(Rowindice).Cells("ColRTipoMovimiento").Value
        ElseIf GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRES").Value.ToString.Trim.ToUpper() = "TE" Then
            sMovimiento = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento1").Value.ToString
            sSucursal = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRSucursalDes").Value.ToString
            sTipoFactur = GridRecibidos.Rows(Rowindice).Cells("ColRTipoMovimiento1").Value
        End If

        ' The status is read from the database with the same company, branch and movement that the
        ' delete will use, and is stored in the shared field before the confirmation prompt.
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sSucursal, sMovimiento, "Estatus")
        If MsgBox("Deseas Elmiminar  el Movimiento : " & Trim(sTipoFactur.ToUpper) & "-" & Trim(sMovimiento) & " ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then Exit Sub
        ' Comparison is trimmed and case-insensitive, so a stored "captura " still allows the
        ' delete.
        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
            ' When the stored procedure wrapper returns False the handler leaves with no message
            ' of its own.
            If SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, sSucursal.Trim, sMovimiento.Trim) = False Then
                Exit Sub
            Else
                MsgBox("El Movimiento se Elimino satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
            Exit Sub
        End If
        Exit Sub
err_Eliminar:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( Eliminar Movimiento )")
    End Sub
    ''' <summary>
    ''' Loads one movement by id into the header controls and returns True only when the query
    ''' returns at least one row. After that it fills the detail grid with the loaded movement as
    ''' the main id and its linked movement as the counterpart.
    ''' </summary>
    Public Function TraerDatosMovimientoInv(ByVal MovimientoInv As String) As Boolean
        On Error GoTo err_TraerDatosCotizacionCliente

        Dim Consulta As String
        Dim Rs As SqlDataReader
        Dim Cmd As SqlCommand

        ' iOpcEx1 is cleared here and set to 1 only after a row was loaded, so it tells other code
        ' whether the last load worked.
        iOpcEx1 = 0
        Consulta = ""
        Consulta = ""

        ' Joins the movement M to its operation type O and left-joins the linked movement M1
        ' through M.movimiento1. The coalesce calls turn a missing link into empty strings and the
        ' current date.
        Consulta = Consulta & " Select M.Movimiento,M.id_sucursal,M.id_sucursal1,coalesce(M.TipoFactura,'') as MovimientoOrigen,coalesce(M.NumeroFactura,'') as FolioOrigen,"
        Consulta = Consulta & " coalesce(M1.Movimiento,'') as Movimiento1,coalesce(M1.Fecha,getdate()) as Fecha1,coalesce(M1.Tipo,'') as MovimientoAlmacen1,coalesce(M1.Folio,'') as FolioAlmacen1,   "
        Consulta = Consulta & " M.Fecha, M.Tipo as MovimientoAlmacen,M.Folio as FolioAlmacen  ,M.estatus, "
        Consulta = Consulta & " coalesce(M.Pedido1,'') as OC,"
        Consulta = Consulta & " coalesce(M.coment1,'') as Concepto,"
        Consulta = Consulta & " coalesce(M.coment2,'') as Comentarios,"
        Consulta = Consulta & " coalesce(M.renglones,0) as Renglones,"
        Consulta = Consulta & " coalesce(M.cantart,0) as CantArt ,"
        Consulta = Consulta & " coalesce(M.costo,0)  as Subtotal,"
        Consulta = Consulta & " coalesce(M.ivacosto,0) as ImpIva,"
        Consulta = Consulta & " 0 as Descuento,"
        ' Importe is cost plus VAT, e.g. costo 100 and ivacosto 16 give 116; Descuento is fixed at
        ' 0.
        Consulta = Consulta & " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe,"
        Consulta = Consulta & " M.fum,"
        Consulta = Consulta & " M.id_usuario, "
        Consulta = Consulta & " O.Entrada_Salida "
        Consulta = Consulta & " From  movtosinvent M"
        Consulta = Consulta & " inner join  operacionesinv O on M.tipo=O.Tipo and M.id_empresa=O.id_Empresa and M.id_sucursal=O.id_sucursal "
        Consulta = Consulta & " left join movtosinvent M1 on M1.movimiento=M.movimiento1 "
        Consulta = Consulta & " Where "
        Consulta = Consulta & " M.movimiento = @MovimientoInv   "
        ' Runs on the shared connection Glb_cnnServer, which must already be open for
        ' ExecuteReader; the id is trimmed and passed as a parameter.
        Cmd = New SqlCommand(Consulta, Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@MovimientoInv", Trim(MovimientoInv))
        Rs = Cmd.ExecuteReader
        TraerDatosMovimientoInv = False
        If Rs.HasRows Then
            ' If several rows come back, each one overwrites the controls, so the last row read
            ' wins.
            While Rs.Read()
                ' A TRAENV movement is the sending side: its own data goes to the plain controls
                ' (txtTipo, dpFecha, txtMovTraEnv, cboOrigen from id_sucursal) and the linked
                ' movement fills the "1" controls.
                If Trim(Rs!MovimientoAlmacen.ToString.ToUpper) = "TRAENV" Then
                    iTipoOpc = 1
                    txtTipo.Text = Rs!MovimientoAlmacen
                    dpFecha.Value = Pub_Muestra_Fecha(Rs!Fecha, 0)
                    txtMovTraEnv.Text = Trim(Rs!Movimiento)
                    txtFolio.Text = Trim(Rs!FolioAlmacen)
                    txtTipo1.Text = Rs!MovimientoAlmacen1
                    dpFecha1.Value = Pub_Muestra_Fecha(Rs!Fecha1, 0)
                    txtMovTraRec.Text = Trim(Rs!Movimiento1)
                    txtFolio1.Text = Trim(Rs!FolioAlmacen1)
                    cboOrigen.Text = Trim(Rs!id_sucursal)
                    cboDestino.Text = Trim(Rs!id_sucursal1)
                    TxtConcepto.Text = Rs!Concepto.ToString.Trim
                    txtComentarios.Text = Rs!Comentarios.ToString.Trim
                    TxtTotRenglones.Text = Rs!Renglones
                    TxtTotArticulos.Text = Rs!CantArt
                    TxtTotSubTotal.Text = FormatNumber(Rs!Subtotal, 2)
                    TxtTotImpIva.Text = FormatNumber(Rs!ImpIva, 2)
                    txtTotImporte.Text = FormatNumber(Rs!Importe, 2)
                Else
                    ' Any other type is treated as the receiving side: its own data goes to the
                    ' "1" controls and txtMovTraRec, the linked movement fills the sending
                    ' controls, and the branches swap so that cboOrigen gets id_sucursal1.
                    iTipoOpc = 2
                    txtTipo1.Text = Rs!MovimientoAlmacen
                    dpFecha1.Value = Pub_Muestra_Fecha(Rs!Fecha, 0)
                    txtMovTraRec.Text = Trim(Rs!Movimiento)
                    txtFolio1.Text = Trim(Rs!FolioAlmacen)
                    txtTipo.Text = Rs!MovimientoAlmacen1
                    dpFecha.Value = Pub_Muestra_Fecha(Rs!Fecha1, 0)
                    txtMovTraEnv.Text = Trim(Rs!Movimiento1)
                    txtFolio.Text = Trim(Rs!FolioAlmacen1)
                    cboOrigen.Text = Trim(Rs!id_sucursal1)
                    cboDestino.Text = Trim(Rs!id_sucursal)
                    TxtConcepto.Text = Rs!Concepto.ToString.Trim
                    txtComentarios.Text = Rs!Comentarios.ToString.Trim
                    TxtTotRenglones.Text = Rs!Renglones
                    TxtTotArticulos.Text = Rs!CantArt
                    TxtTotSubTotal.Text = FormatNumber(Rs!Subtotal, 2)
                    TxtTotImpIva.Text = FormatNumber(Rs!ImpIva, 2)
                    txtTotImporte.Text = FormatNumber(Rs!Importe, 2)
                End If
            End While
            TraerDatosMovimientoInv = True
            iOpcEx1 = 1
            ' In both branches the first argument is the id of the loaded movement itself, so the
            ' detail rows always come from that movement and the other id only supplies
            ' counterpart quantities.
            If iTipoOpc = 1 Then
                RellenaGridDetalle(txtMovTraEnv.Text.Trim, txtMovTraRec.Text.Trim)
            Else
                RellenaGridDetalle(txtMovTraRec.Text.Trim, txtMovTraEnv.Text.Trim)
            End If
        End If
        Rs.Close()
        Rs = Nothing
        Exit Function
err_TraerDatosCotizacionCliente:
        If Rs IsNot Nothing Then Rs.Close()
        Rs = Nothing
        TraerDatosMovimientoInv = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosMovimientoInv )")
    End Function

    ''' <summary>
    ''' Rebuilds dtDetalleMovtosInv from the detail lines of Movimiento, using Movimiento1 only to
    ''' look up matching quantities for the same article. It then binds the grid, updates the title
    ''' and recomputes the totals.
    ''' </summary>
    Public Sub RellenaGridDetalle(ByVal Movimiento As String, ByVal Movimiento1 As String)
        On Error GoTo Err_RellenaGrid

        Dim Consulta As String
        Dim Rs As SqlDataReader
        Dim Cmd As SqlCommand
        Dim iContador As Integer

        Consulta = "SELECT d.movimiento,  d.renglon,  a.articulo,  a.nombre,  "
        Consulta = Consulta & " a.unidadvta,  d.costoneto  as costo,  "
        ' Enviada is the line's own pendiente when the movement is TRAENV; otherwise it is the
        ' quantity of the same article in Movimiento1, or 0 if that article is not there.
        Consulta = Consulta & " case when m.tipo='TRAENV'"
        Consulta = Consulta & " then "
        Consulta = Consulta & " d.pendiente "

        Consulta = Consulta & " else"
        Consulta = Consulta & " Coalesce((select cantidad from movtosinventdet where articulo=d.articulo and movimiento =@Movimiento1),0)"
        Consulta = Consulta & " end as Enviada,"

        ' Recibida mirrors this: the line's own cantidad for TRAREC, otherwise the counterpart
        ' quantity. For example, a receipt line of 8 whose send line has 10 gives Enviada 10 and
        ' Recibida 8.
        Consulta = Consulta & " case when m.tipo='TRAREC'"
        Consulta = Consulta & " then "
        Consulta = Consulta & " d.cantidad "
        Consulta = Consulta & " else"
        Consulta = Consulta & " Coalesce((select cantidad from movtosinventdet where articulo=d.articulo and movimiento =@Movimiento1),0)"
        Consulta = Consulta & " end as Recibida,  "
        ' Importe is costoneto × cantidad, Impuesto is Importe × iva/100 and Subtotal is their
        ' sum; e.g. 5.00 × 8 = 40, with iva 16 → 6.40, Subtotal 46.40.
        Consulta = Consulta & " d.costoneto  * d.cantidad as Importe,  d.iva,  "
        Consulta = Consulta & " ((d.costoneto * d.cantidad) * (d.iva/100)) as Impuesto, "
        Consulta = Consulta & " 0 as PorcDscto, 0 as Descuento, "
        Consulta = Consulta & " (d.costoneto  * d.cantidad)  + ((d.costoneto * d.cantidad) * (d.iva/100))   as Subtotal "

        Consulta = Consulta & " FROM "
        Consulta = Consulta & " movtosinvent m"
        Consulta = Consulta & " inner join movtosinventdet d on m.movimiento=d.movimiento "
        Consulta = Consulta & " inner join articulos  a on d.articulo=a.articulo and d.id_empresa=a.id_empresa "
        Consulta = Consulta & " WHERE M.id_empresa = d.id_empresa "
        Consulta = Consulta & " AND M.id_empresa = @Empresa"
        Consulta = Consulta & " AND d.movimiento = @Movimiento "
        Cmd = New SqlCommand(Consulta, Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Movimiento1", Movimiento1.Trim)
        Cmd.Parameters.AddWithValue("@Empresa", MdiPrincipal.CboEmpresas.Text.Trim)
        ' A Nothing movement id is replaced by an empty string before binding.
        Cmd.Parameters.AddWithValue("@Movimiento", If(Movimiento, ""))
        Rs = Cmd.ExecuteReader
        iContador = 0
        Cursor = Cursors.WaitCursor
        ' The table is cleared before the loop so that reloading does not stack rows from an
        ' earlier movement.
        dtDetalleMovtosInv.Rows.Clear()
        If Rs.HasRows Then
            While Rs.Read()
                RowTemDetalle = dtDetalleMovtosInv.NewRow
                RowTemDetalle("Renglon") = Trim(Rs!Renglon)
                RowTemDetalle("Articulo") = Trim(Rs!articulo)
                RowTemDetalle("Descripcion") = Rs!Nombre.ToString.Trim
                RowTemDetalle("unidadvta") = Trim(Rs!unidadvta)
                RowTemDetalle("enviada") = Rs!enviada
                ' When AccionMovtosInv is 5, each line is prefilled as fully received (recibida =
                ' enviada, pendiente 0); otherwise pendiente is enviada minus recibida, e.g. 10 −
                ' 8 = 2.
                If AccionMovtosInv = 5 Then
                    RowTemDetalle("recibida") = Rs!enviada
                    RowTemDetalle("pendiente") = 0
                Else
                    RowTemDetalle("recibida") = Rs!recibida
                    RowTemDetalle("pendiente") = Val(Rs!enviada - Rs!recibida)
                End If

                RowTemDetalle("costo") = Trim(Rs!costo)
                RowTemDetalle("importe") = Rs!importe
                RowTemDetalle("iva") = Rs!iva
                RowTemDetalle("impiva") = Rs!Impuesto
                RowTemDetalle("porcdscto") = 0
                RowTemDetalle("dscto") = 0
                RowTemDetalle("subtotal") = Rs!subtotal
                RowTemDetalle("movimiento") = Trim(Rs!Movimiento)
                dtDetalleMovtosInv.Rows.Add(RowTemDetalle)

            End While
        End If
        Cursor = Cursors.Default
        ' The grid is rebound to the same table after filling, and the title shows the number of
        ' lines loaded.
        GridArti.DataSource = dtDetalleMovtosInv
        iContador = dtDetalleMovtosInv.Rows.Count
        Barra.Value = Barra.Maximum
        Me.Text = My.Application.Info.ProductName & " (" & iContador & ") Renglones "
        Rs.Close()
        Rs = Nothing
        ' Totals are recomputed from the table, which replaces the header totals that
        ' TraerDatosMovimientoInv wrote.
        TotalesCotizacion()
        Exit Sub
Err_RellenaGrid:
        Cursor = Cursors.Default
        If Rs IsNot Nothing Then Rs.Close()
        Rs = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridDetalle )")
    End Sub


    ''' <summary>
    ''' Saves the current capture. Action 2 updates an existing receipt and action 5 inserts a new
    ''' TRAREC linked to the sending movement; after a successful save, or for any other action, the
    ''' form returns to its idle state.
    ''' </summary>
    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click

        Dim Res() As String
        Dim Res1() As String
        Dim Fecha As String
        Dim sTipoMovimiento As String
        Dim sMovimiento As String
        Dim sMovimientoEnv As String
        Dim sSucursalDestino As String

        ' For actions 1, 2 and 5 the fields are checked in this order: company, origin,
        ' destination, concept. The first empty one stops the save and gets focus where a control
        ' applies.
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 5 Then
            If Glb_Id_Empresa.Trim.Length <= 0 Then
                MsgBox("No es posible recepcionar un Traspaso  sin haber especificado la Empresa, Favor de Verificar", MsgBoxStyle.Critical, "Empresa Incorrecta")
                Exit Sub
            ElseIf cboOrigen.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar un traspaso sin haber especificado la sucursal Origen, Favor de Verificar", MsgBoxStyle.Critical, "Sucursal Origen Incorrecta")
                cboOrigen.Focus()
                Exit Sub
            ElseIf cboDestino.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar un traspaso sin haber especificado la sucursal Destino, Favor de Verificar", MsgBoxStyle.Critical, "Sucursal Destino Incorrecta")
                cboDestino.Focus()
                Exit Sub
            ElseIf TxtConcepto.Text.Trim.Length <= 0 Then
                MsgBox("El Campo Concepto es obligatorio", MsgBoxStyle.Critical, "Concepto Incorrecto")
                TxtConcepto.Focus()
                Exit Sub
            End If
        End If
        ' The receipt date is reset to today before saving, so the saved date is always the
        ' current date; the same string Fecha fills both date slots sent to the stored procedure.
        dpFecha1.Value = Pub_Muestra_Fecha(Now.Date, 0)
        Fecha = Pub_FechayHora_Str(dpFecha1.Value, 0)
        Select Case AccionMovtosInv
            Case 2
                sMovimiento = txtMovTraRec.Text.Trim
                sMovimientoEnv = txtMovTraEnv.Text.Trim
                sTipoMovimiento = "TRAREC" & " -" & txtFolio1.Text
                sSucursalDestino = cboDestino.Text.Trim
                If MsgBox("Deseas Modificar el Documento : " & sTipoMovimiento & "      [" & Trim(sMovimiento) & "] ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then Exit Sub
                ' Slots 0–9 are filled and slot 10 stays unset; the modify wrapper reports success
                ' with a 0 in Res1(0).
                ReDim Res(0 To 10)
                Res(0) = sMovimiento
                Res(1) = Fecha
                Res(2) = ""
                Res(3) = TxtConcepto.Text.Trim
                Res(4) = txtComentarios.Text.Trim
                Res(5) = ""
                Res(6) = Fecha
                Res(7) = ""
                Res(8) = ""
                Res(9) = Glb_Usuario
                ReDim Res1(0 To 2)
                Res1 = ALM_SP_Modifica_MovtosInvent(Res, dtDetalleMovtosInv)
                If Val(Res1(0)) = 0 Then
                    MsgBox("El Movimiento  " & sTipoMovimiento & "      [" & Trim(sMovimiento) & "]  se ha modificado satisfactoriamente", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Actualizacion de Cotizacion")
                    ' After a successful update the detail is reloaded with the receipt as the
                    ' main id and the sending movement as the counterpart, and the stored status
                    ' is refreshed.
                    RellenaGridDetalle(sMovimiento, sMovimientoEnv)
                    EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sSucursalDestino.Trim, Trim(sMovimiento), "Estatus")
                Else
                    MsgBox("El documento no se actualizo verifique informacion  ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Error al Actualizar Documento")
                    Exit Sub
                End If

            Case 5
                '***************************************** Inserta Movimiento 
                ReDim Res(0 To 12)
                Res(0) = Glb_Id_Empresa.Trim()
                Res(1) = cboOrigen.Text.Trim
                Res(2) = cboDestino.Text.Trim
                Res(3) = Fecha
                Res(4) = 0
                Res(5) = "TRAREC"
                Res(6) = TxtConcepto.Text.Trim
                Res(7) = txtComentarios.Text.Trim
                Res(8) = Res(4)
                Res(9) = Fecha
                Res(10) = ""
                Res(11) = txtMovTraEnv.Text.Trim

                ReDim Res1(0 To 4)
                Res1 = ALM_SP_Insertar_MovtosInvent(Res, dtDetalleMovtosInv)
                ' For inserts the success flag is Res1(2) = 0; the new movement id and folio come
                ' back in Res1(0) and Res1(1) and are shown in the receipt controls.
                If Val(Res1(2)) = 0 Then
                    txtMovTraRec.Text = Res1(0)
                    txtFolio1.Text = Res1(1)
                    MsgBox("El Movimiento " & Trim(txtTipo1.Text) & "- " & txtFolio1.Text & "  Ha Sido Dado De Alta Correctamente", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Movimiento de Almacen ")
                    Cursor = Cursors.Default
                Else
                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Movimiento de Almacen")
                    Exit Sub
                End If
        End Select
        ' Reached only after a successful save or for actions other than 2 and 5; setting the
        ' action to 0 first makes ResetTABS choose the query tab.
        AccionMovtosInv = 0
        Reset()
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        ResetTABS()

    End Sub

    ''' <summary>
    ''' Drops the current capture: the list is reloaded first, then the action is set to 0 so the
    ''' reset routines and ResetTABS return to the query state.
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
        Me.Text = My.Application.Info.ProductName & " Consulta de Documentos de Clientes "
    End Sub

    Private Sub CmdReporte_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Fills the total boxes from dtDetalleMovtosInv. count(Articulo) counts lines with an article,
    ''' not quantities, so TxtTotArticulos equals the line count when every line has one.
    ''' </summary>
    Public Sub TotalesCotizacion()

        If dtDetalleMovtosInv.Rows.Count > 0 Then
            TxtTotArticulos.Text = FormatNumber(dtDetalleMovtosInv.Compute("count(Articulo)", ""), 0)
            TxtTotImpIva.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(impiva)", ""), 2)
            TxtTotRenglones.Text = FormatNumber(dtDetalleMovtosInv.Rows.Count, 0)
            TxtTotSubTotal.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(importe)", ""), 2)
            txtTotImporte.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(subtotal)", ""), 2)
        Else
            ' An empty table sets every total to 0 without number formatting.
            TxtTotArticulos.Text = 0
            TxtTotImpIva.Text = 0
            TxtTotRenglones.Text = 0
            TxtTotSubTotal.Text = 0
            txtTotImporte.Text = 0
        End If
    End Sub
    Public Sub EnviarCotizacion(ByVal iopc As Integer)
    End Sub

    ''' <summary>
    ''' Any action from 1 to 5 goes to the capture tab; otherwise the query tab is chosen only when
    ''' AccionClientes is 0, and in other cases the tab stays as it is.
    ''' </summary>
    Public Sub ResetTABS()
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 3 Or AccionMovtosInv = 4 Or AccionMovtosInv = 5 Then
            ' The flag must be set before SelectTab, because SSTab_Selecting cancels any change
            ' made while it is 0.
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
    ''' Lets a tab change through only when iSelectTab is 1 and clears the flag at once, so each
    ''' grant allows one change and user clicks on tabs are cancelled.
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
    ''' Opens the selected movement for update. It first checks that the grid has rows and a current
    ''' row before reading the row's index.
    ''' </summary>
    Private Sub BtnActualizar_Click(sender As Object, e As EventArgs) Handles BtnActualizar.Click
        Dim Rowindice As Integer
        If GridRecibidos.Rows.Count < 1 OrElse GridRecibidos.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        Rowindice = GridRecibidos.CurrentRow.Index
        Dim sSucursal As String
        Dim sMovimiento As String
        Dim sTipoFactura As String
        ' Same TS/TE column mapping as the delete handler, so both actions work on the same
        ' movement and branch for a given row.
        If GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRES").Value.ToString.Trim.ToUpper() = "TS" Then
            sMovimiento = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento").Value.ToString
            sSucursal = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRSucursalOri").Value.ToString
            sTipoFactura = GridRecibidos.Rows(Rowindice).Cells("ColRTipoMovimiento").Value
        ElseIf GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRES").Value.ToString.Trim.ToUpper() = "TE" Then
            sMovimiento = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento1").Value.ToString
            sSucursal = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRSucursalDes").Value.ToString
            sTipoFactura = GridRecibidos.Rows(Rowindice).Cells("ColRTipoMovimiento1").Value
        End If
        ' The status is stored in the shared field before Actualizar runs, so it is current for
        ' the selected movement when Actualizar is called.
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sSucursal, sMovimiento, "Estatus")
        Actualizar(sTipoFactura, sMovimiento, sSucursal)
    End Sub
End Class
