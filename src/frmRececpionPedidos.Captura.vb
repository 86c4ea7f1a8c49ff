' Loads and saves purchase-order receipt documents (type RECPED) for the inventory-movement form.
' TraerDatosMovimientoInv fills the header controls from one saved movement and then calls
' RellenaGridDetalle for its lines. RellenaGridDetallePedidos instead proposes lines from a
' purchase order's outstanding quantities. Both fillers rebuild the shared table
' dtDetalleMovtosInv, bind it to GridArti and end in TotalesCotizacion. CmdAceptar_Click sends
' that same table to the insert or modify procedure, depending on the mode in AccionMovtosInv.
' ResetTABS and SSTab_Selecting together allow tab changes only from code.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.SqlClient
Imports calvaTix.Conexiones
Imports calvaTix.NetVariables

Partial Public Class frmRececpionPedidos
    Inherits System.Windows.Forms.Form


   ''' <summary>
   ''' Returns True when the movement exists. The query filters by movement id alone, so if several
   ''' rows come back, the controls end up holding the last row read.
   ''' </summary>
   Public Function TraerDatosMovimientoInv(ByVal MovimientoInv As String) As Boolean

        On Error GoTo L0
        ' iOpcEx1 stays 0 unless a header row is found, in which case it becomes 1 before the
        ' detail grid is loaded.
        iOpcEx1 = 0
        Dim Sql As String = ""
        Dim da As SqlDataAdapter
        Dim dt As DataTable
        Dim dr As SqlDataReader

        Sql = ""
        Sql = Sql & " Select M.Movimiento,M.id_sucursal,coalesce(M.TipoFactura,'') as MovimientoOrigen,coalesce(M.NumeroFactura,'') as FolioOrigen,M.Folio as FolioAlmacen,  "
        Sql = Sql & " M.Tipo as MovimientoAlmacen,M.estatus,M.fecha,M.proveedor ,"
        ' The correlated subquery returns NULL when no supplier matches the company and code, and
        ' Trim of that value raises an error that goes to L0.
        Sql = Sql & " (Select nombre from proveedores where Id_Empresa=M.id_empresa and proveedor = M.proveedor) as NomProveedor,"

        Sql = Sql & " coalesce(M.Pedido1,'') as OC,"

        Sql = Sql & " coalesce(M.coment1,'') as Concepto,"
        Sql = Sql & " coalesce(M.coment2,'') as Comentarios,"
        Sql = Sql & " coalesce(M.renglones,0) as Renglones,"
        Sql = Sql & " coalesce(M.cantart,0) as CantArt ,"
        ' In the header, Subtotal is cost before tax and Importe is cost plus tax; for example,
        ' costo 100 and ivacosto 16 give Subtotal 100 and Importe 116.
        Sql = Sql & " coalesce(M.costo,0)  as Subtotal,"
        Sql = Sql & " coalesce(M.ivacosto,0) as ImpIva,"
        Sql = Sql & " 0 as Descuento,"
        Sql = Sql & " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe,"
        Sql = Sql & " M.fum,"
        Sql = Sql & " M.id_usuario, "
        Sql = Sql & " O.Entrada_Salida "

        Sql = Sql & " From  movtosinvent M"
        ' The inner join drops movements whose type has no matching operation for the same company
        ' and branch, so such a movement reads as not found.
        Sql = Sql & " inner join  operacionesinv O on M.tipo=O.Tipo and M.id_empresa=O.id_Empresa and M.id_sucursal=O.id_sucursal "
        Sql = Sql & " Where "
        Sql = Sql & " M.movimiento = @Movimiento   "

        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer())
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(MovimientoInv))
        dr = Cmd.ExecuteReader()
        TraerDatosMovimientoInv = False

        If dr.HasRows Then
            Do While dr.Read()

                txtMovimiento.Text = dr.Item("movimiento")
                txtTipo.Text = dr.Item("MovimientoAlmacen")
                DpFecha.Value = Pub_Muestra_Fecha(dr.Item("Fecha"), 0)

                cboSucursal.Text = Trim(dr.Item("id_sucursal"))

                txtMovimiento.Text = Trim(dr.Item("Movimiento"))
                txtFolio.Text = Trim(dr.Item("FolioAlmacen"))

                CboDoctoOrigen.Text = Trim(dr.Item("MovimientoOrigen"))
                txtFolioOrigen.Text = Trim(dr.Item("FolioOrigen"))
                TxtConcepto.Text = dr("Concepto").ToString.Trim
                txtComentarios.Text = dr("Comentarios").ToString.Trim
                txtOC.Text = dr("OC").ToString.Trim
                TxtProovedor.Text = Trim(dr.Item("Proveedor"))
                TxtNombreProveedor.Text = Trim(dr.Item("NomProveedor"))

                ' These header totals are temporary, because RellenaGridDetalle ends by calling
                ' TotalesCotizacion, which recomputes every total box from the loaded lines.
                TxtTotRenglones.Text = dr.Item("Renglones")
                TxtTotArticulos.Text = dr.Item("CantArt")
                TxtTotSubTotal.Text = FormatNumber(dr.Item("SubTotal"), 2)
                TxtTotImpIva.Text = FormatNumber(dr.Item("ImpIva"), 2)
                txtTotDescuentos.Text = FormatNumber(dr.Item("Descuento"), 2)
                txtTotImporte.Text = FormatNumber(dr.Item("Importe"), 2)
            Loop

            TraerDatosMovimientoInv = True
            iOpcEx1 = 1
            ' Runs only after the loop, so the header fields are already set when the grid and
            ' totals are rebuilt.
            RellenaGridDetalle(MovimientoInv)
        End If

        dr.Close()
        dr = Nothing

        Exit Function


L0:
        ' The error path returns False and shows the runtime error text. iOpcEx1 keeps whatever
        ' value it had reached.
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        TraerDatosMovimientoInv = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosMovimientoInv )")
    End Function

    ''' <summary>
    ''' Replaces the contents of dtDetalleMovtosInv with the stored lines of one movement, filtered
    ''' by the company chosen in the main window's combo, and orders them by line number.
    ''' </summary>
    Public Sub RellenaGridDetalle(Movimiento As String)

        On Error GoTo L0
        Dim Sql As String = "SELECT d.movimiento, "
        Sql = Sql & " d.renglon, "
        Sql = Sql & " D.id_sucursal,D.id_sucursal1, "
        Sql = Sql & " D.cve_sucursal,D.cve_sucursal1, "
        Sql = Sql & " a.articulo, "
        Sql = Sql & " a.nombre, "
        Sql = Sql & " a.unidadvta, "
        Sql = Sql & " d.costoneto  as costo, d.Pedida,"
        ' The pendiente column is the ordered quantity minus the quantity received; for example,
        ' Pedida 10 and cantidad 7 give 3.
        Sql = Sql & " d.cantidad, (d.pedida - d.cantidad) as pendiente,"
        Sql = Sql & " d.costoneto  * d.cantidad as Importe, "
        Sql = Sql & " d.iva, "

        ' For each line, importe = costoneto × cantidad and impuesto = importe × iva/100. For
        ' example, cost 10, quantity 3 and iva 16 give importe 30, impuesto 4.8 and subtotal 34.8.
        Sql = Sql & " ((d.costoneto * d.cantidad) * (d.iva/100)) as Impuesto,"

        Sql = Sql & " 0 as PorcDscto, 0 as Descuento,"
        Sql = Sql & " (d.costoneto  * d.cantidad)  + ((d.costoneto * d.cantidad) * (d.iva/100))   as Subtotal"

        Sql = Sql & " FROM movtosinventdet d inner join alm.Articulos a on "
        Sql = Sql & " d.articulo = a.articulo "

        Sql = Sql & " WHERE d.id_empresa = @IdEmpresa"
        Sql = Sql & " AND d.movimiento = @Movimiento "
        Sql = Sql & " ORDER BY renglon"

        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer())
        Cmd.Parameters.AddWithValue("@IdEmpresa", MdiPrincipal.CboEmpresas.Text.Trim())
        Cmd.Parameters.AddWithValue("@Movimiento", If(Movimiento, ""))
        Dim dr As SqlDataReader = Cmd.ExecuteReader()


        Dim Tot As Integer = 0


        Me.Cursor = Cursors.WaitCursor

        ' Clearing before filling means a movement with no lines leaves an empty grid and zero
        ' totals, not the previous document's lines.
        dtDetalleMovtosInv.Rows.Clear()

        If dr.HasRows Then
            Do While dr.Read()


                RowTemDetalle = dtDetalleMovtosInv.NewRow

                RowTemDetalle("Renglon") = Trim(dr("Renglon"))

                RowTemDetalle("Id_Sucursal") = Trim(dr("Id_Sucursal"))
                RowTemDetalle("Id_Sucursal1") = Trim(dr("Id_Sucursal1"))
                RowTemDetalle("cve_sucursal") = Trim(dr("cve_sucursal"))
                RowTemDetalle("cve_sucursal1") = Trim(dr("cve_sucursal1"))


                RowTemDetalle("Articulo") = Trim(dr("articulo"))
                RowTemDetalle("Descripcion") = dr("Nombre").ToString.Trim
                RowTemDetalle("unidadvta") = Trim(dr("unidadvta"))
                ' The grid shows Pedida as the sent quantity and the stored quantity as received.
                RowTemDetalle("enviada") = dr("Pedida")
                RowTemDetalle("recibida") = dr("cantidad")
                RowTemDetalle("pendiente") = dr("pendiente")
                RowTemDetalle("costo") = Trim(dr("costo"))
                RowTemDetalle("importe") = dr("importe")
                RowTemDetalle("iva") = dr("iva")

                RowTemDetalle("impiva") = dr("impuesto")

                RowTemDetalle("porcdscto") = dr("porcdscto")
                RowTemDetalle("dscto") = dr("descuento")
                RowTemDetalle("subtotal") = dr("subtotal")
                RowTemDetalle("movimiento") = Trim(dr("movimiento"))


                dtDetalleMovtosInv.Rows.Add(RowTemDetalle)
            Loop
        End If

        Me.Cursor = Cursors.Default
        GridArti.DataSource = dtDetalleMovtosInv

        Tot = dtDetalleMovtosInv.Rows.Count

        ' Filling the progress bar and putting the row count in the title are the only progress
        ' feedback. Both happen after all rows are loaded.
        Barra.Value = Barra.Maximum

        Me.Text = My.Application.Info.ProductName & " (" & Tot & ") Renglones "

        dr.Close()
        dr = Nothing


        ' Recalculates the total boxes from the freshly filled table. This overwrites any totals
        ' set earlier from the header.
        TotalesCotizacion()

        Exit Sub
L0:
        Me.Cursor = Cursors.Default
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridDetalle )")

    End Sub

    ''' <summary>
    ''' Builds proposed receipt lines for a purchase order without saving anything. It returns True
    ''' once the grid and totals are refreshed, and stays False if an error jumps to L0.
    ''' </summary>
    Function RellenaGridDetallePedidos(ByVal Pedido As String) As Boolean

        On Error GoTo L0
        RellenaGridDetallePedidos = False
        Dim Sql As String = "SELECT D.Pedido, "
        Sql = Sql & " D.renglon, "
        Sql = Sql & " D.id_sucursal,D.id_sucursal1, "
        Sql = Sql & " D.cve_sucursal,D.cve_sucursal1, "
        Sql = Sql & " a.articulo, "
        Sql = Sql & " a.nombre, "
        Sql = Sql & " a.unidadvta, "
        Sql = Sql & " D.costoneto  as costo, "
        Sql = Sql & " D.Pedida, "
        Sql = Sql & " Coalesce((select sum(Md.cantidad) from movtosinventdet Md "
        Sql = Sql & " inner join movtosinvent M on M.Movimiento=Md.Movimiento"
        ' ArtRecCaptura sums quantities of the same order and article already entered on other
        ' movements still in 'Captura' status. The current movement is excluded, so re-editing a
        ' draft does not subtract its own quantities.
        Sql = Sql & " where Md.pedido=D.Pedido and M.estatus = 'Captura' and M.movimiento <>@Movimiento and Md.articulo=D.articulo),0) as ArtRecCaptura, "
        Sql = Sql & " D.cantpendiente,"
        Sql = Sql & " D.iva, "

        Sql = Sql & " 0 as PorcDscto, 0 as Descuento"
        Sql = Sql & " FROM PedidosDet D inner join  alm.Articulos A on "
        Sql = Sql & " D.articulo = a.articulo "
        Sql = Sql & " WHERE D.id_empresa = @IdEmpresa"
        Sql = Sql & " AND D.Pedido = @Pedido "
        Sql = Sql & " ORDER BY renglon"

        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer())
        ' This parameter takes the movement currently shown on the form, which must be set before
        ' calling if an existing draft is being edited.
        Cmd.Parameters.AddWithValue("@Movimiento", Me.txtMovimiento.Text.Trim())
        Cmd.Parameters.AddWithValue("@IdEmpresa", If(Glb_Id_Empresa, ""))
        Cmd.Parameters.AddWithValue("@Pedido", If(Pedido, ""))
        Dim dr As SqlDataReader = Cmd.ExecuteReader()


        Dim Tot As Integer = 0


        Me.Cursor = Cursors.WaitCursor

        dtDetalleMovtosInv.Rows.Clear()

        Dim ArtEnviada As Decimal
        Dim ArtRecibida As Decimal

        Dim dImporte As Double
        Dim dIva As Double
        Dim dIvaImp As Double = 0
        Dim dSubtotal As Double = 0
        Dim dTotImpIva As Double = 0

        Dim dPorcDscto As Double
        Dim dDscto As Double
        Dim dTotDscto As Double = 0

        ArtEnviada = 0
        ArtRecibida = 0
        dIva = 0
        dPorcDscto = 0
        dDscto = 0
        dTotDscto = 0

        If dr.HasRows Then


            Do While dr.Read()

                ' The quantity still to receive is the order's pending quantity minus what other
                ' drafts already hold. For example, cantpendiente 10 and ArtRecCaptura 4 give 6,
                ' proposed as both sent and received.
                ArtEnviada = dr("cantpendiente") - dr("ArtRecCaptura")
                ArtRecibida = ArtEnviada
                ' Lines with nothing left to receive (zero or negative) are left out of the grid
                ' entirely.
                If ArtEnviada > 0 Then
                    RowTemDetalle = dtDetalleMovtosInv.NewRow

                    dImporte = dr("costo")
                    dIva = dr("iva")
                    ' Despite its name, dTotImpIva holds the pre-tax amount, costo × quantity, and
                    ' is stored as importe.
                    dTotImpIva = dr("costo") * ArtEnviada
                    dIvaImp = (dImporte * ArtEnviada) * (dIva / 100)

                    dPorcDscto = dr("porcdscto")
                    ' The query returns 0 for PorcDscto, so dDscto is 0 here and subtotal is
                    ' importe plus tax. For example, costo 10, 6 units and iva 16 give 60, 9.6 and
                    ' 69.6.
                    dDscto = (dImporte * ArtEnviada) * (dPorcDscto / 100)

                    dSubtotal = (dTotImpIva + dIvaImp) - dDscto

                    RowTemDetalle("Renglon") = Trim(dr("Renglon"))

                    RowTemDetalle("Id_Sucursal") = Trim(dr("Id_Sucursal"))
                    RowTemDetalle("Id_Sucursal1") = Trim(dr("Id_Sucursal1"))
                    RowTemDetalle("cve_sucursal") = Trim(dr("cve_sucursal"))
                    RowTemDetalle("cve_sucursal1") = Trim(dr("cve_sucursal1"))


                    RowTemDetalle("Articulo") = Trim(dr("articulo"))
                    RowTemDetalle("Descripcion") = dr("Nombre").ToString.Trim
                    RowTemDetalle("unidadvta") = Trim(dr("unidadvta"))
                    RowTemDetalle("enviada") = ArtEnviada
                    RowTemDetalle("recibida") = ArtRecibida
                    ' pendiente is 0 because the full remaining quantity is proposed as received.
                    RowTemDetalle("pendiente") = 0
                    RowTemDetalle("costo") = dImporte
                    RowTemDetalle("importe") = dTotImpIva
                    RowTemDetalle("iva") = dIva
                    RowTemDetalle("impiva") = dIvaImp
                    RowTemDetalle("porcdscto") = dr("porcdscto")

                    RowTemDetalle("dscto") = dr("descuento")

                    RowTemDetalle("subtotal") = dSubtotal
                    ' Each line is tagged with the movement on screen. For a new document this may
                    ' be empty until the insert returns an id.
                    RowTemDetalle("movimiento") = txtMovimiento.Text.Trim

                    dtDetalleMovtosInv.Rows.Add(RowTemDetalle)

                End If

            Loop

        End If

        Me.Cursor = Cursors.Default
        GridArti.DataSource = dtDetalleMovtosInv

        Tot = dtDetalleMovtosInv.Rows.Count
        Barra.Value = Barra.Maximum
        Me.Text = My.Application.Info.ProductName & " (" & Tot & ") Renglones "

        dr.Close()
        dr = Nothing
        RellenaGridDetallePedidos = True

        TotalesCotizacion()

        Exit Function

L0:
        Me.Cursor = Cursors.Default
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridDetalle )")

    End Function


    ''' <summary>
    ''' Saves the document according to AccionMovtosInv: 1 inserts a new receipt, 2 modifies the
    ''' current one, and any other value just returns the form to its idle state.
    ''' </summary>
    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click
        Dim fecha As String
        Dim valores() As String
        Dim datos(14) As String

        Dim dtTemp As DataTable


        ' These checks apply only to insert and modify. Each one stops the save at the first
        ' missing field, and focus moves to that field where the code names a control.
        If (AccionMovtosInv = 1) Or (AccionMovtosInv = 2) Then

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
            ''VALIDAR QUE OC TENGA REGISTROS

            If Not ValidarOCxRecibir(txtOC.Text.Trim) Then
                MsgBox("El Pedido de Compra No tiene Partidas Pendientes Por Recibir", vbExclamation, "OC Incorrecta")
                Exit Sub
            End If


        End If

        ' The positions in each datos array must match the order expected by the called save
        ' procedure. The insert and modify arrays differ in both length and order.
        Select Case AccionMovtosInv

            Case 1


                fecha = Pub_FechayHora_Str(DpFecha.Value, 0)

                ' The third entry is empty and the last two are Nothing. The fixed type RECPED
                ' marks the movement as an order receipt.
                datos = New String() {Glb_Id_Empresa.Trim, cboSucursal.Text.Trim, "", fecha, TxtProovedor.Text.Trim, "RECPED", TxtConcepto.Text.Trim, txtComentarios.Text.Trim, CboDoctoOrigen.Text, Pub_FechayHora_Str(dpFechaDoctoOrigen.Value, 0), txtFolioOrigen.Text, txtOC.Text, Nothing, Nothing}

                ReDim valores(4)
                valores = ALM_SP_Insertar_MovtosInvent_RecPed(datos, dtDetalleMovtosInv)

                ' The insert returns its status in position 2; 0 counts as success, and positions
                ' 0 and 1 then carry the new movement id and folio.
                If Val(valores(2)) = 0 Then
                    txtMovimiento.Text = valores(0)
                    txtFolio.Text = valores(1)

                    MsgBox("El Movimiento " + Trim(txtTipo.Text) + "- " + txtFolio.Text + "  Ha Sido Dado De Alta Correctamente", vbInformation, "Movimiento de Almacen ")
                    Me.Cursor = Cursors.Default

                    ' Switching to mode 2 makes the next Aceptar a modification of the movement
                    ' just created, not a second insert.
                    AccionMovtosInv = 2

                    ' Reloads the lines from the database so the grid shows what was actually
                    ' stored.
                    RellenaGridDetalle(txtMovimiento.Text)

                    EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, cboSucursal.Text.Trim, txtMovimiento.Text.Trim, "Estatus")
                    If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                        ' Actualizar runs only while the saved movement is still in CAPTURA
                        ' status, as read back from the database.
                        Actualizar("RECPED", txtMovimiento.Text.Trim, cboSucursal.Text.Trim)
                    End If

                Else

                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", vbInformation, "Movimiento de Almacen")
                    Exit Sub

                End If

            Case 2
                If MsgBox("Deseas Modificar el Documento : " + Trim(txtMovimiento.Text) + " ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then Exit Sub

                ' Before a modification is sent, the document date is reset to today.
                DpFecha.Value = Pub_Muestra_Fecha(Now.Date, 0)

                fecha = Pub_FechayHora_Str(DpFecha.Value, 0)

                datos = New String() {txtMovimiento.Text.Trim, fecha, TxtProovedor.Text.Trim, TxtConcepto.Text.Trim, txtComentarios.Text.Trim, CboDoctoOrigen.Text, Pub_FechayHora_Str(Me.dpFechaDoctoOrigen.Value, 0), txtFolioOrigen.Text, txtOC.Text, Glb_Usuario, Nothing}

                ReDim valores(2)
                valores = ALM_SP_Modificar_MovtosInvent_RecPed(datos, dtDetalleMovtosInv)

                ' For modifications, the status comes back in position 0, and 0 means success.
                If Val(valores(0)) = 0 Then

                    MsgBox("El Movimiento  " + Trim(txtMovimiento.Text) + "  se ha modificado satisfactoriamente", vbInformation, "Actualizacion de Cotizacion")
                    RellenaGridDetalle(txtMovimiento.Text)

                    EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, cboSucursal.Text.Trim, txtMovimiento.Text.Trim, "Estatus")
                    If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                        Actualizar("RECPED", txtMovimiento.Text.Trim, cboSucursal.Text.Trim)
                    End If

                    ' After a successful modification the form returns to idle mode. Controls,
                    ' actions and tabs are reset in the order shown.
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
    ''' Abandons the current edit. It reloads the document list, returns to mode 0, resets the
    ''' controls and moves back to the query tab through ResetTABS.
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
    ''' Fills the total boxes from dtDetalleMovtosInv. The articles box counts rows with an Articulo
    ''' value and does not sum quantities.
    ''' </summary>
    Sub TotalesCotizacion()


        ' Compute on an empty table yields DBNull sums, so the empty case writes zeros directly
        ' and does not format them.
        If dtDetalleMovtosInv.Rows.Count > 0 Then
            TxtTotArticulos.Text = FormatNumber(dtDetalleMovtosInv.Compute("count(Articulo)", ""), 0)

            txtTotDescuentos.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(dscto)", ""), 2)
            TxtTotImpIva.Text = FormatNumber(dtDetalleMovtosInv.Compute("sum(impiva)", ""), 2)
            TxtTotRenglones.Text = FormatNumber(dtDetalleMovtosInv.Rows.Count, 0)

            ' The subtotal box sums the pre-tax importe column, and the total box sums the
            ' tax-inclusive subtotal column.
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


    Sub EnviarCotizacion(iopc As Integer)

    End Sub

    ''' <summary>
    ''' Setting iSelectTab to 1 arms SSTab_Selecting to accept exactly one tab change, which
    ''' SelectTab then triggers. If neither condition holds, no tab changes and the flag is left as
    ''' it was.
    ''' </summary>
    Sub ResetTABS()

        If (AccionMovtosInv = 1) Or (AccionMovtosInv = 2) Or (AccionMovtosInv = 3) Or (AccionMovtosInv = 4) Then
            iSelectTab = 1
            SSTab.SelectTab(TabCaptura)

        ElseIf (AccionClientes = 0) Then
            iSelectTab = 1
            SSTab.SelectTab(TabConsulta)

        End If

    End Sub

    Private Sub SSTab_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles SSTab.Selecting

        ' Tab changes the user starts are cancelled. A change is let through only while the flag
        ' is 1, and the flag is then cleared so the next change is blocked again.
        If iSelectTab = 1 Then
            e.Cancel = False
            iSelectTab = 0
        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Runs Actualizar for the movement in the grid's current row, using its id, branch and type
    ''' columns after the stored status is read again.
    ''' </summary>
    Private Sub BtnActualizar_Click(sender As Object, e As EventArgs) Handles BtnActualizar.Click
        Dim NumRow As Integer
        Dim Documento As String
        Dim Tipo As String
        Dim Sucursal As String

        ' This guard prevents reading CurrentRow on an empty grid.
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If

        NumRow = Grid.CurrentRow.Index

        Documento = Grid.Rows.Item(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        Sucursal = Grid.Rows.Item(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString

        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Sucursal, Documento, "Estatus")

        Tipo = CStr(Grid.Rows.Item(NumRow).Cells("ColTipoMovimiento").Value)

        Actualizar(Tipo, Documento, Sucursal)
    End Sub


End Class
