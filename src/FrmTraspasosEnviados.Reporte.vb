' Handles the transfer movements listed in GridEnviados: posting and unposting a movement,
' printing its Crystal report, editing received quantities in GridArti and opening the linked
' accounting policy. The button handlers read the selected row, choose a column set from the
' ColEES value ("TS" or "TE"), and load the movement's status into the form-level
' EstatusMovimientoInv. The Actualizar and DesActualizar routines then read that status, call a
' posting routine and reload the grid with RellenaGrid. The report takes its header from one query
' and its detail rows from GeneraReporteMovtoAlmacen. Every query runs on the shared Glb_cnnServer
' connection, which must already be open.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Math
Imports System.Net.Mail

Partial Public Class FrmTraspasosEnviados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collects the movement number, branch and type of the selected row, loads its status and
    ''' hands them to Actualizar. The status must be set before Actualizar runs, because Actualizar
    ''' only reads EstatusMovimientoInv.
    ''' </summary>
    Private Sub BtnActualizar_Click(sender As Object, e As EventArgs) Handles BtnActualizar.Click
        Dim sTipo As String
        Dim sMovto As String
        Dim sId_Sucursal As String
        ' Uses -1 when the grid has no current row, so the check below rejects it before any cell
        ' is read.
        Dim iRow As Integer = If(GridEnviados.CurrentRow Is Nothing, -1, GridEnviados.CurrentRow.Index)
        If GridEnviados.Rows.Count < 1 OrElse iRow < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        ' A "TS" row takes the movement, branch and type from the origin columns. A "TE" row takes
        ' them from the "1"/destination columns, so each side is posted against its own branch.
        If GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEES").Value.ToString.Trim.ToUpper = "TS" Then
            sMovto = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento").Value.ToString
            sId_Sucursal = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColESucursalOri").Value.ToString
            sTipo = GridEnviados.Rows(iRow).Cells("ColETipoMovimiento").Value
        ElseIf GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEES").Value.ToString.Trim.ToUpper = "TE" Then
            sMovto = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento1").Value.ToString
            sId_Sucursal = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColESucursalDes").Value.ToString
            sTipo = GridEnviados.Rows(iRow).Cells("ColETipoMovimiento1").Value
        End If
        ' Stores the status in form-level state, which Actualizar compares against "CAPTURA".
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal, sMovto, "Estatus")
        Actualizar(sTipo, sMovto, sId_Sucursal)
    End Sub
    'Actualizar el movimiento
    Sub Actualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)

        ' The user can cancel before any status check or database change happens.
        If MsgBox("Deseas Actualizar  el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = vbNo Then
            Exit Sub
        End If
        ' Posting is allowed only when the status is exactly CAPTURA after trimming and
        ' upper-casing. Any other status only gets a message.
        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
            If ALM_SP_Actualizar_MovtosInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) Then
                MsgBox("El Movimiento se Actualizo satisfactoriamente ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Atencion")
                ' Reloads the list so the row shows its new status.
                RellenaGrid()
            Else
                Exit Sub
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Estatus Incorrecto")
            Exit Sub
        End If
    End Sub
    Private Sub CmdReporteResumido_Click(sender As Object, e As EventArgs) Handles CmdReporteResumido.Click

        GenerarReporte()

    End Sub
    ''' <summary>
    ''' Prints the selected movement. It fills the report's header formula fields from one header
    ''' query, binds the detail rows as the data source and shows the report in a separate maximized
    ''' window.
    ''' </summary>
    Sub GenerarReporte()
        Dim sMovto As String
        Dim sTipo As String
        Dim iRow As Integer = If(GridEnviados.CurrentRow Is Nothing, -1, GridEnviados.CurrentRow.Index)

        If GridEnviados.Rows.Count < 1 OrElse iRow < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        If GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEES").Value.ToString.Trim.ToUpper = "TS" Then
            sMovto = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento").Value.ToString
            sTipo = GridEnviados.Rows(iRow).Cells("ColETipoMovimiento").Value
        ElseIf GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEES").Value.ToString.Trim.ToUpper = "TE" Then
            sMovto = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento1").Value.ToString
            sTipo = GridEnviados.Rows(iRow).Cells("ColETipoMovimiento1").Value
        End If

        ' With a prefix of "X", the file name becomes rptTraspasos_X.rpt. It is loaded from the
        ' report root folder plus the module folder.
        NombreReporteCrystal = "rptTraspasos_" & Glb_Prefijo_Reporte & ".rpt"
        If MsgBox("Deseas Imprimir El Reporte del " & UCase(sTipo), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Generar Reporte de MOVIMIENTO : " & Trim(sMovto)) = vbNo Then
            Exit Sub
        End If
        Dim rptFrm As New FrmReporte
        Dim Mostrador As String

        Me.Reporte.Load(GlbRutaAccesoReportes & "\" & Glb_Modulo & "\" & NombreReporteCrystal)

        ' DatosEmpresa fills the company globals that are read on the next lines.
        DatosEmpresa(MdiPrincipal.CboEmpresas.Text.Trim)
        ' Each formula value is wrapped in single quotes so Crystal reads it as a string literal.
        Reporte.DataDefinition.FormulaFields("Empresa").Text = "'" & Trim(GLb_NombreEmpresa) & "'"
        Reporte.DataDefinition.FormulaFields("CiudadEdoPaisEmpresa").Text = "'" & Trim(Glb_CiudadEdoPaisEmpresa) & "'"
        Reporte.DataDefinition.FormulaFields("DireccionEmpresa").Text = "'" & Trim(Glb_DomicilioEmpresa) & "'"
        Reporte.DataDefinition.FormulaFields("RFCEmpresa").Text = "'" & Trim(Glb_Rfc_Empresa) & "'"
        Reporte.DataDefinition.FormulaFields("TelefonoEmpresa").Text = "'" & Trim(Glb_TelefonoEmpresa) & "'"

        ' Builds the header query from the movement number and the movement type.
        Mostrador = EstableceSqlReporteMovtosAlmacen(Trim(sMovto), sTipo)

        Dim cmd As New SqlCommand(Mostrador, Glb_cnnServer)
        Dim dr As SqlDataReader
        ' The reader is opened before the Try block. The Finally clause closes it so the shared
        ' connection is free for the detail query further down.
        dr = cmd.ExecuteReader
        Try
        If dr.HasRows Then
            ' Every row returned overwrites the same formula fields, so the last row's values are
            ' the ones printed.
            While dr.Read
                ' For a TRAENV (sent) movement, "Sucursal" shows the origin and "Sucursal1" the
                ' destination. For any other type the two are swapped and the signature and footer
                ' read as received.
                If sTipo.Trim.ToUpper = "TRAENV" Then
                    Reporte.DataDefinition.FormulaFields("txtFirma").Text = "'Entrega Mercancia'"
                    Reporte.DataDefinition.FormulaFields("txtPiePag").Text = "'TRASPASO ENVIADO'"
                    ' Embedded quotes are doubled to keep the literal valid, so the text it's
                    ' becomes 'it''s'.
                    Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(dr("SucOrigen")).Replace("'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields("Sucursal1").Text = "'" & Trim(dr("SucDestino")).Replace("'", "''") & "'"
                Else
                    Reporte.DataDefinition.FormulaFields("txtFirma").Text = "'Recibe Mercancia'"
                    Reporte.DataDefinition.FormulaFields("txtPiePag").Text = "'TRASPASO RECIBIDO'"
                    Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(dr("SucDestino")).Replace("'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields("Sucursal1").Text = "'" & Trim(dr("SucOrigen")).Replace("'", "''") & "'"
                End If


                Reporte.DataDefinition.FormulaFields("TipoMovto").Text = "'" & Trim(dr("TipoMovimiento")) & "'"
                ' The movement number comes from the selected grid row, not from the query.
                Reporte.DataDefinition.FormulaFields("Movimiento").Text = "'" & Trim(sMovto) & "'"

                Reporte.DataDefinition.FormulaFields("FolioMovto").Text = "'" & Trim(dr("FolioAlmacen")) & "'"
                ' The date is printed as day/month/year, independent of the machine's culture.
                Reporte.DataDefinition.FormulaFields("FechaMovto").Text = "'" & Format(dr("Fecha"), "dd/MM/yyyy") & "'"
                Reporte.DataDefinition.FormulaFields("Estatus").Text = "'" & Trim(dr("Estatus")) & "'"
                Reporte.DataDefinition.FormulaFields("DoctoOrigen").Text = "'" & Trim(dr("DoctoRef")) & "'"
                Reporte.DataDefinition.FormulaFields("FolioDoctoOrigen").Text = "'" & Trim(dr("FolioDoctoRef")) & "'"
                Reporte.DataDefinition.FormulaFields("FechaDoctoOrigen").Text = "'" & Trim(dr("FechaDoctoOrigen")) & "'"
                Reporte.DataDefinition.FormulaFields("Comentarios").Text = "'" & Trim(dr("Comentarios")).Replace("'", "''") & "'"
                Reporte.DataDefinition.FormulaFields("ConceptoMovto").Text = "'" & Trim(dr("Concepto")).Replace("'", "''") & "'"
                Reporte.DataDefinition.FormulaFields("id_Usuario").Text = "'" & Trim(dr("id_Usuario")) & "'"


            End While
        End If
        Finally
            dr.Close()
        End Try
        dr = Nothing


        ' Detail rows come from a separate query and become the report's data source after the
        ' formula fields are set.
        DtMovtoAlmacen = GeneraReporteMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Trim(sMovto))
        Me.Reporte.SetDataSource(DtMovtoAlmacen)

        rptFrm.Visor.ReportSource = Reporte
        rptFrm.WindowState = FormWindowState.Maximized

        rptFrm.Show()
    End Sub
    ''' <summary>
    ''' Reads the detail lines of a movement into a new typed RptMovtosAlmacenDataTable. Amount
    ''' columns are stored as two-decimal strings from FormatNumber, so with en-US settings a cost
    ''' of 1234.5 becomes "1,234.50". On a runtime error the reader is closed, the rows are cleared
    ''' and the message is shown.
    ''' </summary>
    Function GeneraReporteMovtoAlmacen(Id_Empresa As String, sMovimiento As String) As DataTable

        On Error GoTo MyError
        Dim sSql_DetalleMovimiento As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim drNew As DataRow
        sSql_DetalleMovimiento = EstableceSqlReporteMovtosAlmacenDetalle(Trim(sMovimiento))
        GeneraReporteMovtoAlmacen = New dsAlmacen.RptMovtosAlmacenDataTable

        cmd = New SqlCommand(sSql_DetalleMovimiento, Glb_cnnServer)
        dr = cmd.ExecuteReader
        ' The table is freshly created, so clearing it only guarantees that no rows exist before
        ' the loop.
        GeneraReporteMovtoAlmacen.Rows.Clear()
        If dr.HasRows = True Then
            While dr.Read
                drNew = GeneraReporteMovtoAlmacen.NewRow
                drNew("TipoMovto") = Trim(dr("Tipo"))
                drNew("Movimiento") = Trim(dr("Movimiento"))
                drNew("Articulo") = Trim(dr("Articulo"))
                drNew("Division") = Trim(dr("Division"))
                drNew("Depto") = Trim(dr("Depto"))
                drNew("Familia") = Trim(dr("Familia"))
                drNew("UnidadVta") = Trim(dr("UnidadVta"))
                ' The report's Descripcion column is filled from the query's nombre field.
                drNew("Descripcion") = Trim(dr("nombre"))
                drNew("Pedida") = FormatNumber(dr("Cantidad"), 2)
                drNew("Costo") = FormatNumber(dr("Costo"), 2)
                drNew("SubTotal") = FormatNumber(dr("SubTotal"), 2)
                drNew("Descuento") = FormatNumber(dr("Descuento"), 2)
                drNew("ImpIva") = FormatNumber(dr("Impuesto"), 2)
                drNew("Importe") = FormatNumber(dr("Importe"), 2)
                drNew("Iva") = Trim(dr("Iva"))
                drNew("PorcDescuento") = Trim(dr("PorcDscto"))
                GeneraReporteMovtoAlmacen.Rows.Add(drNew)
            End While

        End If
        dr.Close()
        dr = Nothing

        Exit Function
MyError:
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        GeneraReporteMovtoAlmacen.Rows.Clear()
        MsgBox(Err.Description, , "Error ( GeneraReporteMovtoAlmacen ) ")
    End Function
    ''' <summary>
    ''' Ignores both arguments and always returns an empty string.
    ''' </summary>
    Public Function SqlReportes(iOpt As Integer, sCveDocumento As String) As String
        Dim Mostrador As String = ""
        Return Mostrador
    End Function


    Private Sub GridArti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles GridArti.CellBeginEdit

    End Sub

    ''' <summary>
    ''' Runs only when the edited column is named RECIBIDA (in any case). It normalizes the received
    ''' quantity, then recomputes the row's pending quantity, amount, tax and subtotal from that
    ''' quantity.
    ''' </summary>
    Private Sub GridArti_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridArti.CellEndEdit
        Dim iCantOc As Integer = 0
        Dim iCantRecibida As Integer = 0
        Dim iCantPendiente As Integer = 0
        Dim dCosto As Decimal
        Dim dIvaProducto As Decimal
        Dim dImporteProducto As Decimal
        Dim dImpIva As Decimal
        Dim dSubTotal As Decimal

        On Error GoTo MyError

        If GridArti.Rows.Count > 0 And GridArti.Columns(e.ColumnIndex).Name.ToUpper = "RECIBIDA" Then

            ' An empty or non-numeric entry becomes 0 before any arithmetic.
            If IsDBNull(GridArti.Rows(e.RowIndex).Cells("Recibida").Value) = True Or IsNumeric(GridArti.Rows(e.RowIndex).Cells("Recibida").Value) = False Then
                GridArti.Rows(e.RowIndex).Cells("Recibida").Value = 0
            End If
            ' The quantities are Integers, so a fractional entry is rounded when it is assigned.
            iCantRecibida = GridArti.Rows(e.RowIndex).Cells("Recibida").Value
            iCantOc = GridArti.Rows(e.RowIndex).Cells("Enviada").Value
            ' The received quantity is clamped to the range 0 through Enviada. For example, typing
            ' 12 when 10 were sent stores 10 and leaves 0 pending.
            If iCantRecibida > iCantOc Then
                iCantRecibida = iCantOc
            End If
            If iCantRecibida < 0 Then
                iCantRecibida = 0
            End If
            GridArti.Rows(e.RowIndex).Cells("Recibida").Value = iCantRecibida
            ' Val reads only a leading number and uses '.' as the decimal separator.
            dCosto = Val(GridArti.Rows(e.RowIndex).Cells("CostoUnitario").Value)
            dImporteProducto = Val(iCantRecibida)
            dIvaProducto = Val(GridArti.Rows(e.RowIndex).Cells("iva").Value)
            dImporteProducto = dCosto * dImporteProducto
            ' Tax is the amount times iva/100. For example, 10 units at 25.50 with iva 16 give an
            ' amount of 255.00, tax of 40.80 and a subtotal of 295.80.
            dImpIva = dImporteProducto * (dIvaProducto / 100)
            dSubTotal = dImporteProducto + dImpIva
            ' FormatNumber returns a string, and assigning it back to a Decimal rounds the value
            ' to two places.
            dImporteProducto = FormatNumber(dImporteProducto, 2)
            dImpIva = FormatNumber(dImpIva, 2)
            dSubTotal = FormatNumber(dSubTotal, 2)


            iCantPendiente = iCantOc - iCantRecibida
            GridArti.Rows(e.RowIndex).Cells("Pendiente").Value = iCantPendiente

            GridArti.Rows(e.RowIndex).Cells("Importe").Value = dImporteProducto
            GridArti.Rows(e.RowIndex).Cells("ImpIva").Value = dImpIva
            GridArti.Rows(e.RowIndex).Cells("Subtotal").Value = dSubTotal
        End If
        Exit Sub
MyError:
        MsgBox(Err.Description, vbCritical, "Error al Capturar Cantidad Recibida")

    End Sub
    ''' <summary>
    ''' Returns True when the order has at least one detail line with CantPendiente greater than 0,
    ''' and False otherwise or on error. As a side effect it clears dtDetalleMovtosInv.
    ''' </summary>
    Function ValidarOCxRecibir(sPedido As String) As Boolean
        On Error GoTo MyError
        Dim sSql As String = ""
        Dim cmdDetalle As SqlCommand
        Dim drDetalle As SqlDataReader

        sSql = sSql & " Select articulo from PedidosDet "
        sSql = sSql & " Where Pedido=@Pedido"
        sSql = sSql & " and CantPendiente> 0"

        cmdDetalle = New SqlCommand(sSql, Glb_cnnServer)
        ' Uses a parameterized query, and a Nothing order number is sent as an empty string.
        cmdDetalle.Parameters.AddWithValue("@Pedido", If(sPedido, ""))
        drDetalle = cmdDetalle.ExecuteReader
        Me.Cursor = Cursors.WaitCursor
        dtDetalleMovtosInv.Rows.Clear()
        If drDetalle.HasRows = True Then
            drDetalle.Close()
            Me.Cursor = Cursors.Default
            Return True
        Else

            drDetalle.Close()
            drDetalle = Nothing
            Me.Cursor = Cursors.Default
            Return False
        End If
        Exit Function
MyError:
        ValidarOCxRecibir = False
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, vbCritical, "Error ( ValidarOCxRecibir )")
    End Function
    Private Sub GridArti_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles GridArti.RowsAdded
        ' And binds tighter than Or, so this reads as AccionMovtosInv = 5, or AccionMovtosInv = 2
        ' with iTipoOpc = 2. Only those cases make Recibida editable and yellow. Every other case
        ' makes it read-only and white.
        If AccionMovtosInv = 5 Or AccionMovtosInv = 2 And iTipoOpc = 2 Then
            ' Setting CurrentCell moves the selection to each row as it is added, so the last
            ' added row ends up selected.
            GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("Recibida")
            GridArti.CurrentCell.ReadOnly = False
            GridArti.Rows(e.RowIndex).Cells("Recibida").Style.BackColor = Color.LightYellow
        Else
            GridArti.CurrentCell = GridArti.Rows(e.RowIndex).Cells("Recibida")
            GridArti.CurrentCell.ReadOnly = True
            GridArti.Rows(e.RowIndex).Cells("Recibida").Style.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Mirrors BtnActualizar: it picks the same TS/TE columns and loads the status, then calls
    ''' DesActualizar instead.
    ''' </summary>
    Private Sub btnDesactualizar_Click(sender As Object, e As EventArgs) Handles btnDesactualizar.Click
        Dim sTipo As String = ""
        Dim sMovto As String = ""
        Dim sId_Sucursal As String = ""
        Dim iRow As Integer = If(GridEnviados.CurrentRow Is Nothing, -1, GridEnviados.CurrentRow.Index)
        If GridEnviados.Rows.Count < 1 OrElse iRow < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        If GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEES").Value.ToString.Trim.ToUpper = "TS" Then
            sMovto = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento").Value.ToString
            sId_Sucursal = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColESucursalOri").Value.ToString
            sTipo = GridEnviados.Rows(iRow).Cells("ColETipoMovimiento").Value
        ElseIf GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEES").Value.ToString.Trim.ToUpper = "TE" Then
            sMovto = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEMovimiento1").Value.ToString
            sId_Sucursal = GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColESucursalDes").Value.ToString
            sTipo = GridEnviados.Rows(iRow).Cells("ColETipoMovimiento1").Value
        End If
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal, sMovto, "Estatus")
        DesActualizar(sTipo, sMovto, sId_Sucursal)
    End Sub
    'Desactualizar el movimiento 
    Sub DesActualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)

        If MsgBox("Deseas Desctualizar el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = vbNo Then
            Exit Sub
        End If
        ' Unposting requires the status to equal exactly ACTUALIZAD after trimming and
        ' upper-casing. Only then is SP_DesactualizarMovtoInvent called and the grid reloaded.
        If EstatusMovimientoInv.Trim.ToUpper = "ACTUALIZAD" Then
            If SP_DesactualizarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) Then
                MsgBox("El Movimiento se Desactualizo satisfactoriamente ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Atencion")
                RellenaGrid()
            Else
                Exit Sub
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus ACTUALIZAD", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Estatus Incorrecto")
            Exit Sub
        End If
    End Sub


    Private Sub GridArti_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridArti.CellContentClick

    End Sub
    ''' <summary>
    ''' A click on the ColEPoliza or ColECPoliza column opens that policy in the policy viewer in
    ''' CONSULTA mode. Header clicks (row -1) and empty policy numbers do nothing.
    ''' </summary>
    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridEnviados.CellContentClick
        If e.RowIndex >= 0 Then
            If GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLEPOLIZA" Or GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLECPOLIZA" Then
                Dim sPoliza As String
                If GridEnviados.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLEPOLIZA" Then
                    sPoliza = Trim(GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColEPoliza").Value.ToString)
                Else
                    sPoliza = Trim(GridEnviados.Rows(GridEnviados.CurrentCell.RowIndex).Cells("ColECPoliza").Value.ToString)
                End If
                If Trim(sPoliza) = "" Then
                    Exit Sub
                End If
                frmVerCtbPoliza.CmbEmpresa.Text = Glb_Id_Empresa
                frmVerCtbPoliza.TxtPoliza.Text = sPoliza
                frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
                ' The viewer is modal, so this handler waits until it closes.
                frmVerCtbPoliza.ShowDialog()
                frmVerCtbPoliza.Close()
                ' Setting the default form instance to Nothing disposes it, so the next access
                ' builds a fresh viewer.
                frmVerCtbPoliza = Nothing

            End If
        End If

    End Sub

    ''' <summary>
    ''' The handler has no body, so size changes of the button trigger no action.
    ''' </summary>
    Private Sub BtnActualizar_ClientSizeChanged(sender As Object, e As EventArgs) Handles BtnActualizar.ClientSizeChanged

    End Sub
End Class
