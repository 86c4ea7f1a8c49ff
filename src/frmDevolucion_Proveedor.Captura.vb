' Loads, edits and saves supplier returns, stored as DEVPRO rows in movtosinvent, on this form.
' TraerDatosDevolucion reads an existing return together with its origin receipt into the header
' and totals controls and then fills the detail grid. CargaRecPed does the same for a receipt
' picked in frmSelRecPed, copying its totals to the return side with the money values negated.
' CmdAceptar_Click validates the header and, depending on AccionDevoluciones, sends
' dtDetalleDevolucion to the create or modify routine, then resets the form. Both loaders share
' iOpcEx1, setting it to 0 before querying and to 1 once a row has been read.
Imports System.Drawing.Printing
Imports System.Data.SqlClient


Partial Public Class frmDevolucion_Proveedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when a DEVPRO row with this movement exists for the current company; it
    ''' returns False when none is found or any error is raised. It runs on the shared Glb_cnnServer
    ''' connection.
    ''' </summary>
    Public Function TraerDatosDevolucion(ByVal sMovDevolucion As String) As Boolean
        On Error GoTo L0
        Dim tSql As String
        Dim odtRegEdo As SqlDataReader
        Dim ocmdRegEdo As SqlCommand

        ' iOpcEx1 stays 0 unless the query returns a row, so other code can tell whether a return
        ' was actually loaded.
        iOpcEx1 = 0

        tSql = ""
        ' Descuento is always the literal 0, and Importe is cost plus tax; for example, costo 100
        ' and ivacosto 16 give 116.
        tSql = tSql & " Select M.Movimiento,M.id_sucursal,M.Tipo as TipoMovimiento,M.Folio as FolioDevPro,"
        tSql = tSql & " RecPed.Tipo as TipoMovimientoOrigen,RecPed.Folio as FolioOrigen, "
        tSql = tSql & " Coalesce(M.Movimiento1,'') as MovimientoOrigen,M.estatus,M.fecha,M.proveedor , "
        ' The supplier name is looked up within the same company, and an unknown supplier yields
        ' an empty name instead of NULL.
        tSql = tSql & " Coalesce((Select nombre from proveedores where Id_Empresa =M.Id_Empresa and proveedor = M.proveedor),'') as NomProveedor, "
        tSql = tSql & " coalesce(M.coment1,'') as Concepto,Coalesce(RecPed.Coment1,'' ) as ConceptoRecPed, Coalesce(RecPed.Fecha,'01/01/1999') as FechaRecPed ,"
        tSql = tSql & " coalesce(M.renglones,0) as Renglones, coalesce(M.cantart,0) as CantArt , coalesce(M.costo,0)  as Subtotal, "
        tSql = tSql & " coalesce(M.ivacosto,0) as ImpIva, 0 as Descuento, coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe, "
        tSql = tSql & " coalesce(RecPed.renglones,0) as RenglonesRecPed, coalesce(RecPed.cantart,0) as CantArtRecPed , coalesce(RecPed.costo,0)  as SubtotalRecPed, "
        tSql = tSql & " coalesce(RecPed.ivacosto,0) as ImpIvaRecPed, 0 as DescuentoRecPed, coalesce(RecPed.costo,0) + coalesce(RecPed.ivacosto,0) as ImporteRecPed, "
        tSql = tSql & " M.fum, M.id_usuario "
        tSql = tSql & " From  movtosinvent M "
        ' A left join, so a return with no origin receipt still loads. The origin date falls back
        ' to a fixed date so the picker always gets a value.
        tSql = tSql & " left Join movtosinvent RecPed on m.movimiento1 =RecPed.movimiento "
        ' The origin receipt must also belong to the same branch as the return.
        tSql = tSql & " and M.id_sucursal=RecPed.id_sucursal  "
        tSql = tSql & " Where M.Id_Empresa = @IdEmpresa "
        ' Only DEVPRO movements match, so passing the id of any other movement type makes the
        ' function return False.
        tSql = tSql & " And M.Tipo = 'DEVPRO'"
        tSql = tSql & " And M.movimiento = @Movimiento"

        ocmdRegEdo = New SqlCommand(tSql, Glb_cnnServer)
        ocmdRegEdo.Parameters.AddWithValue("@IdEmpresa", Glb_Id_Empresa.Trim)
        ocmdRegEdo.Parameters.AddWithValue("@Movimiento", Trim(sMovDevolucion))
        odtRegEdo = ocmdRegEdo.ExecuteReader

        ' False is the default result, and it stays False if the reader has no rows.
        TraerDatosDevolucion = False

        If odtRegEdo.HasRows Then

            Do While odtRegEdo.Read()

                ' The date is formatted as dd/MM/yyyy text and converted back to a Date when it is
                ' assigned to the picker.
                DpFecha.Value = Format(odtRegEdo.Item("Fecha"), "dd/MM/yyyy")
                txtMovimiento.Text = Trim(odtRegEdo.Item("Movimiento"))
                txtFolio.Text = Trim(odtRegEdo.Item("FolioDevPro"))
                TxtConcepto.Text = odtRegEdo("Concepto").ToString.Trim
                TxtProovedor.Text = Trim(odtRegEdo.Item("Proveedor"))
                TxtNombreProveedor.Text = Trim(odtRegEdo.Item("NomProveedor"))
                TxtTotRenglones.Text = Trim(odtRegEdo.Item("Renglones"))
                TxtTotArticulos.Text = Trim(odtRegEdo.Item("CantArt"))
                TxtTotSubTotal.Text = FormatNumber(odtRegEdo.Item("SubTotal"), 2)
                TxtTotImpIva.Text = FormatNumber(odtRegEdo.Item("ImpIva"), 2)
                txtTotDescuentos.Text = FormatNumber(odtRegEdo.Item("Descuento"), 2)
                txtTotImporte.Text = FormatNumber(odtRegEdo.Item("Importe"), 2)
                dpFechaFactura.Value = Format(odtRegEdo.Item("FechaRecPed"), "dd/MM/yyyy")
                txtMovimientoRecPed.Text = Trim(odtRegEdo.Item("MovimientoOrigen"))
                ' FolioOrigen is not coalesced and is NULL when there is no origin receipt;
                ' ToString turns that NULL into an empty string, where Trim on the raw item would
                ' not.
                txtFolioRecPed.Text = odtRegEdo("FolioOrigen").ToString.Trim
                TxtConceptoRecPed.Text = odtRegEdo("ConceptoRecPed").ToString.Trim
                TxtTotRenglonesFact.Text = Trim(odtRegEdo.Item("RenglonesRecPed"))
                TxtTotArticulosFact.Text = Trim(odtRegEdo.Item("CantArtRecPed"))
                TxtTotSubTotalFact.Text = FormatNumber(odtRegEdo.Item("SubtotalRecPed"), 2)
                TxtTotImpIvaFact.Text = FormatNumber(odtRegEdo.Item("ImpIvaRecPed"), 2)
                txtTotDescuentosFact.Text = FormatNumber(odtRegEdo.Item("DescuentoRecPed"), 2)
                txtTotImporteFact.Text = FormatNumber(odtRegEdo.Item("ImporteRecPed"), 2)


            Loop

            TraerDatosDevolucion = True
            iOpcEx1 = 1

            ' The detail grid is filled only after a header row was found, in mode 1, using both
            ' the return movement and its origin movement.
            RellenaGridDetalle(sMovDevolucion, txtMovimientoRecPed.Text.Trim, 1)

        End If

        ' The reader is closed so the shared connection is free for the next command on it.
        odtRegEdo.Close()
        odtRegEdo = Nothing
        Exit Function

' The error path closes a reader that may still be open, returns False and shows the error text.
L0:
        If odtRegEdo IsNot Nothing Then odtRegEdo.Close()
        odtRegEdo = Nothing
        TraerDatosDevolucion = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosDevolucion )")

    End Function

    ''' <summary>
    ''' Saves the form according to AccionDevoluciones. For values 1 and 2 it first checks the
    ''' supplier, company, concept and article count. For any other value it skips both the checks
    ''' and the save and only refreshes and resets the form.
    ''' </summary>
    Private Sub CmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAceptar.Click

        If AccionDevoluciones = 1 Or AccionDevoluciones = 2 Then
            ''*** Verificamos Que se disponga de los datos necesarios para generar el movimiento *** ''
            If TxtProovedor.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una Devolucion sin haber especificado el Proveeor, Verifica Codigo de Provedor Para Continuar", MsgBoxStyle.Critical, "Proveedor Incorrecto ")
                TxtProovedor.Focus()
                Exit Sub
            End If
            If Glb_Id_Empresa.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una Devolucion sin haber especificado la Empresa, Favor de Verificar", MsgBoxStyle.Critical, "Empresa Incorrecta")
                Exit Sub
            End If

            If TxtConcepto.Text.Trim.Length <= 0 Then
                MsgBox("El Campo Concepto es obligatorio", MsgBoxStyle.Critical, "Concepto Incorrecto")
                TxtConcepto.Focus()
                Exit Sub
            End If

            ' OrElse keeps CDbl from running on empty text; a total of exactly 0 blocks the save.
            If TxtTotArticulos.Text.Trim.Length <= 0 OrElse CDbl(TxtTotArticulos.Text) = 0 Then
                MsgBox("No es posible generar la Devolucion si no ahi articulo que devolver", MsgBoxStyle.Critical, "Articulos no encontrados")
                btnSelRecPed.Focus()
                Exit Sub
            End If

        End If

        ' The five-slot array is replaced by whatever array the save routine returns.
        Dim resultados(4) As String

        ' The document date is always overwritten with today's date before saving, so a date
        ' loaded from an existing return is not kept.
        DpFecha.Value = Pub_Muestra_Fecha(Now.Date, 0)

        Select Case AccionDevoluciones
            Case 1
                ''*** Generar Devolucion a Proveedor *** ''
                resultados = ALM_SP_Genera_DevPro(dtDetalleDevolucion, txtMovimientoRecPed.Text, TxtConcepto.Text, Pub_FechayHora_Str(DpFecha.Value, 0))
                ' A first result of 0 means success, and in mode 1 the new movement id comes back
                ' in the third slot.
                If Val(resultados(0)) = 0 Then
                    txtMovimiento.Text = resultados(2)
                    MsgBox("La Devolucion " & Trim(txtMovimiento.Text) & "   Ha Sido Dado De Alta Correctamente", MsgBoxStyle.Information, "Generacion de Devoluciones")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                Else
                    MsgBox("La Devolucion a Proveedor no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information, "Generacion de Devoluciones")
                    ' On failure the sub exits early, so the form stays in edit mode with the
                    ' user's data intact.
                    Exit Sub
                End If
            Case 2
                ' Modify passes the movement already shown on the form instead of receiving a new
                ' one.
                resultados = ALM_SP_Modificar_DevPro(dtDetalleDevolucion, txtMovimiento.Text, TxtConcepto.Text, Pub_FechayHora_Str(DpFecha.Value, 0))
                If Val(resultados(0)) = 0 Then
                    MsgBox("La Devolucion " & Trim(txtMovimiento.Text) & "   Ha Sido Dado De Alta Correctamente", MsgBoxStyle.Information, "Generacion de Devoluciones")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                Else
                    MsgBox("La Devolucion a Proveedor no pudo Modificrse Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information, "Generacion de Devoluciones")
                    Exit Sub
                End If
        End Select

        ' After a successful save the list is reloaded, the mode is cleared and the controls and
        ' tabs go back to browse state.
        RellenaGrid()

        AccionDevoluciones = 0
        Reset()

        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        ResetTABS()

    End Sub

    ''' <summary>
    ''' Non-numeric input clears both supplier fields. Otherwise the name is looked up, and any
    ''' supplier whose Glb_EstatusProveedor does not begin with NORM, compared case-insensitively,
    ''' is rejected and cleared. On Error Resume Next makes lookup failures pass silently.
    ''' </summary>
    Private Sub txtCliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProovedor.LostFocus
        On Error Resume Next
        If Not IsNumeric(TxtProovedor.Text) Then
            TxtProovedor.Text = ""
            TxtNombreProveedor.Text = ""
            Exit Sub
        End If
        TxtNombreProveedor.Text = TraeProveedor(Trim(TxtProovedor.Text), "", "PROVEEDOR")
        If Mid(UCase(Trim(Glb_EstatusProveedor)), 1, 4) <> "NORM" Then
            Beep()
            MsgBox("El Proveedor : " & Trim(TxtProovedor.Text) & " - " & Trim(TxtNombreProveedor.Text) & " No Presenta un Estatus NORMAL", MsgBoxStyle.Critical, "Proveedor no Valido")
            TxtProovedor.Text = ""
            TxtNombreProveedor.Text = ""
            TxtProovedor.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Cancelling discards the current edit with the same reset sequence used after a save, and it
    ''' also re-enables the exit button.
    ''' </summary>
    Private Sub CmdCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancela.Click
        RellenaGrid()
        AccionDevoluciones = 0
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        Reset()
        ResetTABS()
        CmdSalir.Enabled = True
        Me.Text = My.Application.Info.ProductName & " Consulta de Documentos de Clientes "
    End Sub

    Private Sub BtnBuscarProveedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarProveedor.Click
        On Error Resume Next

        ' The selector dialog reports its choice through Glb_Proveedor, which is read after the
        ' dialog closes.
        frmSelProveedor.ShowDialog()
        TxtProovedor.Text = Glb_Proveedor
        TxtNombreProveedor.Text = TraeProveedor(Trim(TxtProovedor.Text), "", "PROVEEDOR")
        TxtProovedor.Focus()

    End Sub

    ''' <summary>
    ''' Removes the article at the grid's current row index from dtDetalleDevolucion, which assumes
    ''' grid rows and table rows share the same order.
    ''' </summary>
    Private Sub cmdQuitarArt_Click(sender As Object, e As EventArgs)

        If GridArti.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevamente", MsgBoxStyle.Information, "No ahi Articulo seleccinado")
            Exit Sub
        End If

        dtDetalleDevolucion.Rows(GridArti.CurrentRow.Index).Delete()
        GridArti.DataSource = dtDetalleDevolucion
    End Sub

    ''' <summary>
    ''' A receipt can only be chosen once a supplier is entered and the form is in mode 1 or 2. The
    ''' supplier is passed to the selector through its text boxes, and the choice comes back in
    ''' selMovtoRecPed and selConceptoRecPed.
    ''' </summary>
    Private Sub btnSelRecPed_Click(sender As Object, e As EventArgs) Handles btnSelRecPed.Click
        On Error Resume Next

        If TxtProovedor.Text.Trim.Length <= 0 Then Exit Sub

        If AccionDevoluciones = 1 Or AccionDevoluciones = 2 Then

            frmSelRecPed.txtProveedor.Text = TxtProovedor.Text.Trim
            frmSelRecPed.txtNombreProveedor.Text = TxtNombreProveedor.Text
            frmSelRecPed.ShowDialog()

            txtMovimientoRecPed.Text = selMovtoRecPed.ToString.Trim
            TxtConceptoRecPed.Text = selConceptoRecPed.ToString.Trim

            ' An empty selection, such as closing the dialog without choosing, leaves the current
            ' receipt data untouched.
            If txtMovimientoRecPed.Text.Trim.Length > 0 Then
                CargaRecPed()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Loads the chosen receipt by movement id alone, with no company or type filter, into the
    ''' receipt panel. It then prefills the return totals from it: lines and articles are copied as
    ''' they are, while the money fields are negated.
    ''' </summary>
    Sub CargaRecPed()
        On Error GoTo L0

        Dim tSql As String
        Dim odtRegEdo As SqlDataReader
        Dim ocmdRegEdo As SqlCommand

        iOpcEx1 = 0

        tSql = ""
        tSql = tSql & "   Select M.movimiento,  M.Tipo, M.Folio, M.Fecha, M.id_sucursal, M.Proveedor ,  "
        tSql = tSql & " P.Nombre, Coalesce(M.Coment1,'') as Concepto , "

        tSql = tSql & " coalesce(M.renglones,0) as Renglones,"
        tSql = tSql & " coalesce(M.cantart,0) as Articulos ,"
        tSql = tSql & " coalesce(M.costo,0)  as Subtotal,"
        tSql = tSql & " coalesce(M.ivacosto,0) as Impuesto,"
        tSql = tSql & " 0 as Descuento,"
        tSql = tSql & " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe "
        tSql = tSql & " From  Movtosinvent M "
        ' A left join keeps the receipt even when its supplier is missing from Proveedores.
        tSql = tSql & " left join Proveedores P on M.Proveedor = P.Proveedor "

        tSql = tSql & " Where M.movimiento = @Movimiento"



        ocmdRegEdo = New SqlCommand(tSql, Glb_cnnServer)
        ocmdRegEdo.Parameters.AddWithValue("@Movimiento", Trim(txtMovimientoRecPed.Text.Trim))
        odtRegEdo = ocmdRegEdo.ExecuteReader

        If odtRegEdo.HasRows Then

            Do While odtRegEdo.Read()

                dpFechaFactura.Value = Format(odtRegEdo.Item("Fecha"), "dd/MM/yyyy")
                txtMovimientoRecPed.Text = Trim(odtRegEdo.Item("Movimiento"))
                txtFolioRecPed.Text = Trim(odtRegEdo.Item("Folio"))

                TxtConceptoRecPed.Text = odtRegEdo("Concepto").ToString.Trim

                TxtTotRenglonesFact.Text = Trim(odtRegEdo.Item("Renglones"))
                TxtTotArticulosFact.Text = Trim(odtRegEdo.Item("Articulos"))
                TxtTotSubTotalFact.Text = FormatNumber(odtRegEdo.Item("Subtotal"), 2)
                TxtTotImpIvaFact.Text = FormatNumber(odtRegEdo.Item("Impuesto"), 2)
                txtTotDescuentosFact.Text = FormatNumber(odtRegEdo.Item("Descuento"), 2)
                txtTotImporteFact.Text = FormatNumber(odtRegEdo.Item("Importe"), 2)

                TxtTotRenglones.Text = Trim(odtRegEdo.Item("Renglones"))
                TxtTotArticulos.Text = Trim(odtRegEdo.Item("Articulos"))
                ' FormatNumber produces text that is converted back to a number for the
                ' multiplication; for example, 1250 becomes the text -1250 without the two-decimal
                ' format.
                TxtTotSubTotal.Text = FormatNumber(odtRegEdo.Item("Subtotal"), 2) * -1
                TxtTotImpIva.Text = FormatNumber(odtRegEdo.Item("impuesto"), 2) * -1
                txtTotDescuentos.Text = FormatNumber(odtRegEdo.Item("Descuento"), 2) * -1
                txtTotImporte.Text = FormatNumber(odtRegEdo.Item("Importe"), 2) * -1

            Loop

            iOpcEx1 = 1
            ' Mode 2 fills the detail from the receipt alone, since no return movement exists yet.
            RellenaGridDetalle("", txtMovimientoRecPed.Text.Trim, 2)
        End If

        odtRegEdo.Close()
        odtRegEdo = Nothing

        Exit Sub
L0:
        If odtRegEdo IsNot Nothing Then odtRegEdo.Close()
        odtRegEdo = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosDevolucion )")

    End Sub

    ''' <summary>
    ''' Blocks every tab change unless iSelectTab is 1, and it resets the flag after allowing one
    ''' change. Code must therefore set the flag before each programmatic tab switch.
    ''' </summary>
    Private Sub SSTab_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles SSTab.Selecting


        If iSelectTab = 1 Then
            e.Cancel = False
            iSelectTab = 0
        Else
            e.Cancel = True
        End If


    End Sub

    Private Sub GridArti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles GridArti.CellBeginEdit


    End Sub
End Class
