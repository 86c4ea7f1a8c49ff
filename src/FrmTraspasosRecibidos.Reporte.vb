Imports System.Data.SqlClient

Partial Public Class FrmTraspasosRecibidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then runs the update only when the status already held in
    ''' EstatusMovimientoInv is CAPTURA. The caller must set that field first. Any answer other than
    ''' No goes ahead. After a successful call, the grid is refilled through RellenaGrid so the new
    ''' status shows.
    ''' </summary>
    Public Sub Actualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        If MsgBox("Deseas Actualizar  el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.DefaultButton1 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmar") <> vbNo Then
            ' The status is trimmed and upper-cased before the comparison, so a stored value such
            ' as " captura " still counts as CAPTURA.
            If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
                If Conexiones.ALM_SP_Actualizar_MovtosInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) Then
                    MsgBox("El Movimiento se Actualizo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                    RellenaGrid() ' Muestra el Movimiento
                End If
            Else
                MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both this button and any other caller share the same flow through GenerarReporte.
    ''' </summary>
    Private Sub CmdReporteResumido_Click(sender As Object, e As EventArgs) Handles CmdReporteResumido.Click
        GenerarReporte()
    End Sub
    ''' <summary>
    ''' Takes the selected row of GridRecibidos and loads the Crystal report file. It fills the
    ''' header formula fields from the company globals and from a header query, builds the detail
    ''' table through GeneraReporteMovtoAlmacen, and shows everything in a maximized FrmReporte.
    ''' </summary>
    Public Sub GenerarReporte()
        Dim xid_sucursal, xMovimiento As String
        Dim i As Integer

        ' Guards against an empty grid or no selected row, since every later read goes through
        ' CurrentRow or CurrentCell.
        If GridRecibidos.Rows.Count < 1 OrElse GridRecibidos.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        i = GridRecibidos.CurrentRow.Index

        ' ColRES picks which column pair describes the row. TS uses ColRMovimiento and
        ' ColRTipoMovimiento, and TE uses ColRMovimiento1 and ColRTipoMovimiento1. xid_sucursal
        ' receives the movement type column, and that value later decides the TRAENV wording.
        If GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRES").Value.ToString.Trim.ToUpper = "TS" Then
            xMovimiento = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento").Value.ToString
            xid_sucursal = GridRecibidos.Rows(i).Cells("ColRTipoMovimiento").Value
        ElseIf GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRES").Value.ToString.Trim.ToUpper = "TE" Then
            xMovimiento = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento1").Value.ToString
            xid_sucursal = GridRecibidos.Rows(i).Cells("ColRTipoMovimiento1").Value
        End If

        ' The file name is built from the global prefix. For example, a prefix of A gives
        ' rptTraspasos_A.rpt.
        NetVariables.NombreReporteCrystal = "rptTraspasos_" & NetVariables.Glb_Prefijo_Reporte & ".rpt"

        ' Only an explicit Yes continues. Any other answer leaves without loading the report.
        If MsgBox("Deseas Imprimir El Reporte del " & UCase(xid_sucursal), MsgBoxStyle.DefaultButton1 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Generar Reporte de MOVIMIENTO : " & Trim(xMovimiento)) = vbYes Then
            Dim FrmVis As New FrmReporte
            Dim Sql As String

            ' The full path is the reports root, then the module folder, then the file name,
            ' joined with backslashes.
            Me.Reporte.Load(NetVariables.GlbRutaAccesoReportes & "\" & NetVariables.Glb_Modulo & "\" & NetVariables.NombreReporteCrystal)
            ' Called with the selected company before the company globals are copied into the
            ' formula fields below.
            Conexiones.DatosEmpresa(MdiPrincipal.CboEmpresas.Text.Trim)

            '2. Enviar parametros al reporte
            Me.Reporte.DataDefinition.FormulaFields("Empresa").Text = "'" & Trim(NetVariables.GLb_NombreEmpresa) & "'"
            ' Each value is wrapped in single quotes because Crystal formula text needs a string
            ' literal, not a bare value.
            Me.Reporte.DataDefinition.FormulaFields("CiudadEdoPaisEmpresa").Text = "'" & Trim(NetVariables.Glb_CiudadEdoPaisEmpresa) & "'"
            Me.Reporte.DataDefinition.FormulaFields("DireccionEmpresa").Text = "'" & Trim(NetVariables.Glb_DomicilioEmpresa) & "'"
            Me.Reporte.DataDefinition.FormulaFields("RFCEmpresa").Text = "'" & Trim(NetVariables.Glb_Rfc_Empresa) & "'"
            Me.Reporte.DataDefinition.FormulaFields("TelefonoEmpresa").Text = "'" & Trim(NetVariables.Glb_TelefonoEmpresa) & "'"

            ' The header query is built from the movement number and the type value taken from the
            ' grid.
            Sql = Conexiones.EstableceSqlReporteMovtosAlmacen(Trim(xMovimiento), xid_sucursal)

            ' Runs on the shared Glb_cnnServer connection, which has to be open already.
            Dim cmd As New SqlCommand(Sql, Conexiones.Glb_cnnServer)
            Dim Rs As SqlDataReader
            Rs = cmd.ExecuteReader
            Try
            ' Every row read rewrites the same formula fields. If the header query returns several
            ' rows, the values from the last row are the ones printed.
            If Rs.HasRows Then
                While Rs.Read
                    ' For a TRAENV type, the origin branch prints as Sucursal and the destination
                    ' as Sucursal1, with the Entrega Mercancia signature. Any other type swaps the
                    ' two branches and prints Recibe Mercancia and TRASPASO RECIBIDO.
                    If xid_sucursal.Trim.ToUpper = "TRAENV" Then
                        Reporte.DataDefinition.FormulaFields("txtFirma").Text = "'" & "Entrega Mercancia" & "'"
                        Me.Reporte.DataDefinition.FormulaFields("txtPiePag").Text = "'" & "TRASPASO ENVIADO" & "'"
                        ' Doubling single quotes keeps a branch name with an apostrophe inside the
                        ' Crystal literal. For example, ab'c becomes 'ab''c'.
                        Me.Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(Rs.Item("SucOrigen")).Replace("'", "''") & "'"
                        Me.Reporte.DataDefinition.FormulaFields("Sucursal1").Text = "'" & Trim(Rs.Item("SucDestino")).Replace("'", "''") & "'"
                    Else
                        Reporte.DataDefinition.FormulaFields("txtFirma").Text = "'" & "Recibe Mercancia" & "'"
                        Me.Reporte.DataDefinition.FormulaFields("txtPiePag").Text = "'" & "TRASPASO RECIBIDO" & "'"

                        Me.Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(Rs.Item("SucDestino")).Replace("'", "''") & "'"
                        Me.Reporte.DataDefinition.FormulaFields("Sucursal1").Text = "'" & Trim(Rs.Item("SucOrigen")).Replace("'", "''") & "'"
                    End If

                    Me.Reporte.DataDefinition.FormulaFields("TipoMovto").Text = "'" & Trim(Rs.Item("TipoMovimiento")) & "'"
                    Me.Reporte.DataDefinition.FormulaFields("Movimiento").Text = "'" & Trim(xMovimiento) & "'"
                    Me.Reporte.DataDefinition.FormulaFields("FolioMovto").Text = "'" & Trim(Rs.Item("FolioAlmacen")) & "'"
                    ' The movement date is formatted as dd/MM/yyyy. The source document date on
                    ' the FechaDoctoOrigen line is only trimmed, so it prints as the reader
                    ' returns it.
                    Me.Reporte.DataDefinition.FormulaFields("FechaMovto").Text = "'" & Format(Rs.Item("Fecha"), "dd/MM/yyyy") & "'"
                    Me.Reporte.DataDefinition.FormulaFields("Estatus").Text = "'" & Trim(Rs.Item("Estatus")) & "'"
                    Me.Reporte.DataDefinition.FormulaFields("DoctoOrigen").Text = "'" & Trim(Rs.Item("DoctoRef")) & "'"
                    Me.Reporte.DataDefinition.FormulaFields("FolioDoctoOrigen").Text = "'" & Trim(Rs.Item("FolioDoctoRef")) & "'"
                    Me.Reporte.DataDefinition.FormulaFields("FechaDoctoOrigen").Text = "'" & Trim(Rs.Item("FechaDoctoOrigen")) & "'"
                    Me.Reporte.DataDefinition.FormulaFields("Comentarios").Text = "'" & Trim(Rs.Item("Comentarios")).Replace("'", "''") & "'"
                    Me.Reporte.DataDefinition.FormulaFields("ConceptoMovto").Text = "'" & Trim(Rs.Item("Concepto")).Replace("'", "''") & "'"
                    Me.Reporte.DataDefinition.FormulaFields("id_Usuario").Text = "'" & Trim(Rs.Item("id_Usuario")) & "'"
                End While
            End If
            Catch ex As Exception
                ' On any failure while filling the header, the reader is closed and the message
                ' shown. The method then leaves, so no viewer opens.
                Rs.Close()
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error ( GenerarReporte )")
                Exit Sub
            End Try
            ' The reader must be closed before GeneraReporteMovtoAlmacen runs its own command. By
            ' default, a SqlConnection allows only one open reader at a time.
            Rs.Close()
            Rs = Nothing

            'Pasar los productos de la recepcion al Data Set
            DtMovtoAlmacen = GeneraReporteMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Trim(xMovimiento))

            ' The detail table becomes the report's data source only after all header formula
            ' fields have been set. The viewer is then given the same report object.
            Me.Reporte.SetDataSource(DtMovtoAlmacen)
            FrmVis.Visor.ReportSource = Me.Reporte
            FrmVis.WindowState = FormWindowState.Maximized
            FrmVis.Show()
        End If
    End Sub
    ''' <summary>
    ''' Reads the detail lines of one movement into a new typed RptMovtosAlmacenDataTable, one row
    ''' per reader row. Text columns are trimmed, and amounts are rounded and formatted to two
    ''' decimals with FormatNumber. On an error, it shows the message and returns the table emptied
    ''' instead of Nothing.
    ''' </summary>
    Public Function GeneraReporteMovtoAlmacen(ByVal Id_Empresa As String, ByVal sMovimiento As String) As DataTable
        On Error GoTo Err_Renamed
        Dim sSql As String
        Dim DtReporteMovtoAlmacen As dsAlmacen.RptMovtosAlmacenDataTable
        Dim DrReporteMovtoAlmacen As dsAlmacen.RptMovtosAlmacenRow

        ' The detail query is built from the movement number alone.
        sSql = Conexiones.EstableceSqlReporteMovtosAlmacenDetalle(Trim(sMovimiento))
        DtReporteMovtoAlmacen = New calvaTix.dsAlmacen.RptMovtosAlmacenDataTable

        Dim cmd As New SqlCommand(sSql, Conexiones.Glb_cnnServer)
        Dim Rs As SqlDataReader
        Rs = cmd.ExecuteReader

        DtReporteMovtoAlmacen.Rows.Clear()
        If Rs.HasRows Then
            Do While Rs.Read
                DrReporteMovtoAlmacen = DtReporteMovtoAlmacen.NewRow
                DrReporteMovtoAlmacen.Item("TipoMovto") = Trim(Rs.Item("Tipo"))
                DrReporteMovtoAlmacen.Item("Movimiento") = Trim(Rs.Item("Movimiento"))
                DrReporteMovtoAlmacen.Item("Articulo") = Trim(Rs.Item("Articulo"))
                DrReporteMovtoAlmacen.Item("Division") = Trim(Rs.Item("Division"))
                DrReporteMovtoAlmacen.Item("Depto") = Trim(Rs.Item("Depto"))
                DrReporteMovtoAlmacen.Item("Familia") = Trim(Rs.Item("Familia"))
                DrReporteMovtoAlmacen.Item("UnidadVta") = Trim(Rs.Item("UnidadVta"))
                DrReporteMovtoAlmacen.Item("Descripcion") = Trim(Rs.Item("nombre"))
                ' The reader's Cantidad column feeds the Pedida column of the report table.
                DrReporteMovtoAlmacen.Item("Pedida") = FormatNumber(Rs.Item("Cantidad"), 2)
                DrReporteMovtoAlmacen.Item("Costo") = FormatNumber(Rs.Item("Costo"), 2)
                DrReporteMovtoAlmacen.Item("SubTotal") = FormatNumber(Rs.Item("SubTotal"), 2)
                DrReporteMovtoAlmacen.Item("Descuento") = FormatNumber(Rs.Item("Descuento"), 2)
                DrReporteMovtoAlmacen.Item("ImpIva") = FormatNumber(Rs.Item("Impuesto"), 2)
                DrReporteMovtoAlmacen.Item("Importe") = FormatNumber(Rs.Item("Importe"), 2)
                ' The Iva and PorcDscto percentages are copied as trimmed text without number
                ' formatting, unlike the amount columns above.
                DrReporteMovtoAlmacen.Item("Iva") = Trim(Rs.Item("Iva"))
                DrReporteMovtoAlmacen.Item("PorcDescuento") = Trim(Rs.Item("PorcDscto"))
                DtReporteMovtoAlmacen.Rows.Add(DrReporteMovtoAlmacen)
            Loop
        End If
        Rs.Close()
        Rs = Nothing

        GeneraReporteMovtoAlmacen = DtReporteMovtoAlmacen
        Exit Function
Err_Renamed:
        ' The reader may never have opened if the failure came earlier, so it is closed only when
        ' it exists and is still open.
        If Rs IsNot Nothing AndAlso Not Rs.IsClosed Then Rs.Close()
        Rs = Nothing

        DtReporteMovtoAlmacen.Rows.Clear()
        DrReporteMovtoAlmacen = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporteMovtoAlmacen ) ")
        ' Returns the cleared table, so the caller's SetDataSource still receives a table and the
        ' report opens with no lines.
        GeneraReporteMovtoAlmacen = DtReporteMovtoAlmacen
    End Function
    Public Function SqlReportes(ByVal iOpt As Integer, ByVal sCveDocumento As String) As String
        Dim Sql As String
        Sql = ""
        SqlReportes = Sql
    End Function
    ''' <summary>
    ''' Returns True when the given order still has at least one detail line with CantPendiente
    ''' above zero, and False when it has none or the query fails. The order number is sent as a
    ''' parameter, and Nothing becomes an empty string. Calling it also sets the wait cursor and
    ''' clears dtDetalleMovtosInv.
    ''' </summary>
    Public Function ValidarOCxRecibir(ByVal sPedido As String) As Boolean
        On Error GoTo ErrorCarga
        Dim sSql As String = ""

        sSql = sSql & " Select articulo from PedidosDet "
        sSql = sSql & " Where Pedido=@Pedido"
        sSql = sSql & " and CantPendiente> 0"

        Dim cmd As New SqlCommand(sSql, Conexiones.Glb_cnnServer)
        cmd.Parameters.AddWithValue("@Pedido", If(sPedido, ""))
        Dim Rs As SqlDataReader
        Rs = cmd.ExecuteReader

        ' These two side effects happen on every successful call, whatever the result.
        Me.Cursor = Cursors.WaitCursor
        dtDetalleMovtosInv.Rows.Clear()

        If Rs.HasRows Then
            ValidarOCxRecibir = True
        Else
            ValidarOCxRecibir = False
        End If
        Rs.Close()
        Exit Function

ErrorCarga:
        ' The handler closes the reader only if it was opened. It reports failure as False, so
        ' callers cannot tell an error apart from an order with nothing pending.
        If Rs IsNot Nothing AndAlso Not Rs.IsClosed Then Rs.Close()
        ValidarOCxRecibir = False
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error ( ValidarOCxRecibir )")
    End Function
    ''' <summary>
    ''' Switches the form into reception mode. The values set here are read by GridArti_RowsAdded:
    ''' AccionMovtosInv equal to 5 makes the Recibida cells editable. The mode is set before Reset
    ''' and ResetTABS, so any rows added afterwards already see it.
    ''' </summary>
    Private Sub btnRecepcionar_Click(sender As Object, e As EventArgs) Handles btnRecepcionar.Click
        iTipoOpc = 1            ' Recepcion
        AccionMovtosInv = 5     'Recepcion
        'Activa o Desactiva Botones 
        DesActivaAcciones()               'Desactiva acciones
        ' The actions are disabled first and then the reception options are enabled, so the final
        ' button state is the one ActivaOpciones leaves.
        ActivaOpciones()                  'Activa acciones
        ActivaControles()
        'Borra contenido de los controles
        Reset()
        ResetTABS()
        'Funcionalidad para poner en Enfoque ciertos controles
        cboOrigen.Focus()
    End Sub
    Private Sub GridArti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles GridArti.CellBeginEdit
    End Sub
    ''' <summary>
    ''' Runs only when the edited column is Recibida. It limits the received quantity to the range
    ''' from 0 to Enviada, then recomputes Pendiente, Importe, ImpIva and Subtotal for that row.
    ''' Example: Enviada 10 and 12 typed gives Recibida 10 and Pendiente 0. With a unit cost of
    ''' 25.50 and an iva of 16, the row gets Importe 255.00, ImpIva 40.80 and Subtotal 295.80.
    ''' </summary>
    Private Sub GridArti_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridArti.CellEndEdit
        Dim Recibida As Integer = 0
        Dim Enviada As Integer = 0
        Dim Pendiente As Integer = 0
        Dim CostoUnitario As Decimal
        Dim Importe As Decimal
        Dim ImporteIva As Decimal
        Dim SubTotal As Decimal
        Dim PorcIva As Decimal

        On Error GoTo Err_CellEndEdit
        If GridArti.Rows.Count > 0 And GridArti.Columns(e.ColumnIndex).Name.ToUpper = "RECIBIDA" Then
            'Se escribe Cantidad Recibida
            If IsDBNull(GridArti.Rows(e.RowIndex).Cells("Recibida").Value) = True Or IsNumeric(GridArti.Rows(e.RowIndex).Cells("Recibida").Value) = False Then
                GridArti.Rows(e.RowIndex).Cells("Recibida").Value = 0
            End If

            'Validar lo capturado en cantidad recibida
            Recibida = GridArti.Rows(e.RowIndex).Cells("Recibida").Value
            ' Recibida and Enviada are Integers, so a fractional entry is rounded when assigned.
            ' For example, 2.5 becomes 2 under banker's rounding.
            Enviada = GridArti.Rows(e.RowIndex).Cells("Enviada").Value

            If Recibida > Enviada Then Recibida = Enviada
            If Recibida < 0 Then Recibida = 0

            GridArti.Rows(e.RowIndex).Cells("Recibida").Value = Recibida

            ' Val returns 0 for text that does not start with a number, so a blank cost or iva
            ' simply gives zero amounts.
            CostoUnitario = Val(GridArti.Rows(e.RowIndex).Cells("CostoUnitario").Value)
            Dim ValorRecib As Decimal = Val(Recibida)
            PorcIva = Val(GridArti.Rows(e.RowIndex).Cells("iva").Value)

            Importe = CostoUnitario * ValorRecib
            ' The iva is applied to the unrounded Importe, and Subtotal adds both before any
            ' rounding happens.
            ImporteIva = Importe * (PorcIva / 100)
            SubTotal = Importe + ImporteIva

            ' FormatNumber produces text that is converted back to Decimal, which leaves each
            ' amount rounded to two decimals.
            Importe = FormatNumber(Importe, 2)
            ImporteIva = FormatNumber(ImporteIva, 2)
            SubTotal = FormatNumber(SubTotal, 2)

            Pendiente = Enviada - Recibida
            GridArti.Rows(e.RowIndex).Cells("Pendiente").Value = Pendiente

            'Calculo de Importe Partida
            GridArti.Rows(e.RowIndex).Cells("Importe").Value = Importe
            GridArti.Rows(e.RowIndex).Cells("ImpIva").Value = ImporteIva
            GridArti.Rows(e.RowIndex).Cells("Subtotal").Value = SubTotal

        End If
        Exit Sub
Err_CellEndEdit:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error al Capturar Cantidad Recibida")
    End Sub
    ''' <summary>
    ''' New rows get an editable, light-yellow Recibida cell in reception mode (AccionMovtosInv 5).
    ''' They get the same in the case where AccionMovtosInv is 2 and iTipoOpc is 2. In every other
    ''' mode, the cell is read-only and white. In both branches, the current cell moves to the first
    ''' added row.
    ''' </summary>
    Private Sub GridArti_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles GridArti.RowsAdded
        If (AccionMovtosInv = 5) Or ((AccionMovtosInv = 2) And (iTipoOpc = 2)) Then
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
    ''' Reads the selected row the same way GenerarReporte does, but takes the branch from
    ''' ColRSucursalOri for TS rows and from ColRSucursalDes for TE rows. It then fetches the
    ''' movement's current Estatus from the database before calling DesActualizar.
    ''' </summary>
    Private Sub btnDesactualizar_Click(sender As Object, e As EventArgs) Handles btnDesactualizar.Click
        Dim iFila As Integer
        Dim sId_Sucursal As String = ""
        Dim sMovto As String = ""
        Dim sTipo As String = ""

        If GridRecibidos.Rows.Count < 1 OrElse GridRecibidos.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        iFila = GridRecibidos.CurrentRow.Index

        If GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRES").Value.ToString.Trim.ToUpper = "TS" Then
            sMovto = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento").Value.ToString
            sId_Sucursal = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRSucursalOri").Value.ToString
            sTipo = GridRecibidos.Rows(iFila).Cells("ColRTipoMovimiento").Value
        ElseIf GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRES").Value.ToString.Trim.ToUpper = "TE" Then
            sMovto = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRMovimiento1").Value.ToString
            sId_Sucursal = GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRSucursalDes").Value.ToString
            sTipo = GridRecibidos.Rows(iFila).Cells("ColRTipoMovimiento1").Value
        End If

        ' EstatusMovimientoInv has to be set here because DesActualizar only checks the field and
        ' does not query the status itself.
        EstatusMovimientoInv = Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal, sMovto, "Estatus")

        DesActualizar(sTipo, sMovto, sId_Sucursal)

    End Sub
    ''' <summary>
    ''' Mirrors Actualizar, but it only proceeds when the status is exactly ACTUALIZAD, compared
    ''' after trimming and upper-casing. It refreshes the grid after a successful reversal.
    ''' </summary>
    Public Sub DesActualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        If MsgBox("Deseas Desctualizar el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.DefaultButton1 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirmar") <> vbNo Then
            If EstatusMovimientoInv.Trim.ToUpper = "ACTUALIZAD" Then
                If Conexiones.SP_DesactualizarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) Then
                    MsgBox("El Movimiento se Desactualizo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                    RellenaGrid() ' Muestra el traslado desactualizado
                End If
            Else
                MsgBox("El Movimiento no cuenta con un estatus ACTUALIZAD", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
            End If
        End If
    End Sub
    Private Sub GridArti_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridArti.CellContentClick

    End Sub
    ''' <summary>
    ''' Opens the accounting voucher viewer for the clicked voucher column, either ColRPoliza or
    ''' ColRCPoliza. Header clicks are excluded by the RowIndex check. The voucher number is read
    ''' from the row of the current cell.
    ''' </summary>
    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridRecibidos.CellContentClick
        Dim sPoliza As String
        If (e.RowIndex >= 0) AndAlso (GridRecibidos.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLRPOLIZA" Or GridRecibidos.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLRCPOLIZA") Then
            If GridRecibidos.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLRPOLIZA" Then
                sPoliza = Trim(GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRPoliza").Value.ToString())
            Else
                sPoliza = Trim(GridRecibidos.Rows(GridRecibidos.CurrentCell.RowIndex).Cells("ColRCPoliza").Value.ToString())
            End If


            ' A blank voucher cell opens nothing.
            If Trim(sPoliza) <> "" Then
                frmVerCtbPoliza.CmbEmpresa.Text = glb_Id_Empresa   'aqui es el Id Empresa
                frmVerCtbPoliza.TxtPoliza.Text = sPoliza
                frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
                ' The viewer is modal, so the code below runs only after the user closes it.
                frmVerCtbPoliza.ShowDialog()

                frmVerCtbPoliza.Close()
                ' Clearing the default form instance means the next click gets a new viewer, not
                ' one that still holds the previous voucher.
                frmVerCtbPoliza = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Requires a destination branch. It then lets the user pick a sent transfer in frmSelTraEnv,
    ''' filtered by the origin and destination shown here. The choice comes back through
    ''' sTraEnv_Sel, sConceptoTraEnv_Sel and dFechaTraEnv_Sel, which are used to reload the detail
    ''' and the header fields.
    ''' </summary>
    Private Sub btnBuscaOC_Click(sender As Object, e As EventArgs) Handles btnBuscaOC.Click
        If Len(Trim(cboDestino.Text)) <= 0 Then
            MsgBox("Debes especificar la sucursal Destino", MsgBoxStyle.Exclamation, "")
            Exit Sub
        End If

        frmSelTraEnv.Txt_Id_Sucursal_Ori.Text = cboOrigen.Text
        frmSelTraEnv.Txt_Id_Sucursal_Des.Text = cboDestino.Text
        frmSelTraEnv.ShowDialog()

        ' An empty selection, for example when the picker closes without choosing, leaves the form
        ' unchanged.
        If sTraEnv_Sel.Trim.Length > 0 Then
            ' Choosing a different transfer when one is already loaded asks before replacing the
            ' detail. The header fields are overwritten only after the change is confirmed.
            If txtMovTraEnv.Text.Trim.Length > 0 And sTraEnv_Sel.Trim.Length > 0 And txtMovTraEnv.Text <> sTraEnv_Sel Then


                ' Declining leaves the current transfer, its detail and its header untouched.
                If MsgBox("Estas seguro de cambiar el TraEnv, se actualizara la informacion del detalle de la Recepcion de Traspaso", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "TraEnv ha sido modificado") = vbYes Then
                    TxtConcepto.Text = sConceptoTraEnv_Sel
                    dpFecha.Text = Pub_Muestra_Fecha(dFechaTraEnv_Sel, 0)
                    txtMovTraEnv.Text = sTraEnv_Sel
                    TraerDatosMovimientoInv(txtMovTraEnv.Text)
                Else
                    Exit Sub
                End If
            Else
                ' Reached when no transfer is loaded yet or the same one was chosen again, so the
                ' detail is loaded without asking.
                TraerDatosMovimientoInv(sTraEnv_Sel)
            End If

            ' Runs for both accepted paths. After a confirmed change, it writes the same values
            ' the branch above already set.
            TxtConcepto.Text = sConceptoTraEnv_Sel
            dpFecha.Text = Pub_Muestra_Fecha(dFechaTraEnv_Sel, 0)
            txtMovTraEnv.Text = sTraEnv_Sel
            TxtConcepto.Focus()
        End If
    End Sub
End Class
