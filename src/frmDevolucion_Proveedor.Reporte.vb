' Prints the supplier-return movement selected in the grid, and opens an accounting-voucher viewer
' when a voucher cell is clicked. GenerarReporte reads the current row and asks the user to
' confirm. It loads the report file and fills its header formula fields from company globals and
' from one header query. It then calls GeneraReporteMovtoAlmacen, which builds the detail
' DataTable that becomes the report's data source. Both queries run on the shared connection
' Glb_cnnServer, so the header reader is closed before the detail reader opens, since a
' SqlConnection allows one open reader by default.
Imports System.Data.SqlClient

Partial Public Class frmDevolucion_Proveedor
    Inherits System.Windows.Forms.Form

    Sub GenerarReporte()

        Dim Fila_Actual As Integer
        Dim IdTipoMovimiento As String

        Dim sSql As String
        Dim rsRptMovtoAlmacen As SqlDataReader

        ' An empty grid or no current row shows a message and exits here, before any
        ' Grid.CurrentRow access below.
        If Grid.Rows.Count < 1 OrElse Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        Fila_Actual = Grid.CurrentRow.Index

        ' MovimientoDevPro is not declared in this method, so it outlives the call; it keys both
        ' the header and the detail query.
        MovimientoDevPro = Grid.Rows(CInt(Grid.CurrentCell.RowIndex)).Cells("ColMovimiento").Value.ToString

        IdTipoMovimiento = Grid.Rows(Fila_Actual).Cells("ColTipoMovimiento").Value

        NombreReporteCrystal = "rptDevpro_" & Glb_Prefijo_Reporte & ".rpt"

        ' Only a Yes answer builds and shows the report; No leaves the method with nothing loaded.
        If MsgBox("Deseas Imprimir El Reporte del MOVIMIENTO : " & Trim(MovimientoDevPro), MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                     "Generar Reporte de MOVIMIENTO : " & Trim(MovimientoDevPro)) = MsgBoxResult.Yes Then

            Dim F As New FrmReporte

            Reporte.Load(GlbRutaAccesoReportes & "\" & Glb_Modulo & "\" & NombreReporteCrystal)

            ' Runs before the company formula fields below, which read the Glb_ company values.
            DatosEmpresa(MdiPrincipal.CboEmpresas.Text.Trim)

            ' Each value is wrapped in single quotes so the report formula receives a string
            ' literal rather than an expression.
            Reporte.DataDefinition.FormulaFields("Empresa").Text = "'" & Trim(GLb_NombreEmpresa) & "'"

            Reporte.DataDefinition.FormulaFields("CiudadEdoPaisEmpresa").Text = "'" & Trim(Glb_CiudadEdoPaisEmpresa) & "'"
            Reporte.DataDefinition.FormulaFields("DireccionEmpresa").Text = "'" & Trim(Glb_DomicilioEmpresa) & "'"
            Reporte.DataDefinition.FormulaFields("RFCEmpresa").Text = "'" & Trim(Glb_Rfc_Empresa) & "'"
            Reporte.DataDefinition.FormulaFields("TelefonoEmpresa").Text = "'" & Trim(Glb_TelefonoEmpresa) & "'"

            sSql = EstableceSqlReporteMovtosAlmacen(Trim(MovimientoDevPro), IdTipoMovimiento)

            Dim Cmd As New SqlClient.SqlCommand(sSql, Glb_cnnServer)

            rsRptMovtoAlmacen = Cmd.ExecuteReader

            Try
            If rsRptMovtoAlmacen.HasRows Then
                ' Each row overwrites the same formula fields, so with several rows the last one's
                ' values remain; with no rows these fields are not assigned here.
                While rsRptMovtoAlmacen.Read

                    Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(rsRptMovtoAlmacen.Item("id_sucursal")) & "'"

                    Reporte.DataDefinition.FormulaFields("TipoMovto").Text = "'" & Trim(rsRptMovtoAlmacen.Item("Tipo")) & "'"

                    Reporte.DataDefinition.FormulaFields("Movimiento").Text = "'" & Trim(MovimientoDevPro) & "'"
                    Reporte.DataDefinition.FormulaFields("FolioMovto").Text = "'" & Trim(rsRptMovtoAlmacen.Item("Folio")) & "'"
                    Reporte.DataDefinition.FormulaFields("FechaMovto").Text = "'" & Format(rsRptMovtoAlmacen.Item("Fecha"), "dd/MM/yyyy") & "'"
                    Reporte.DataDefinition.FormulaFields("Estatus").Text = "'" & Trim(rsRptMovtoAlmacen.Item("Estatus")) & "'"

                    Reporte.DataDefinition.FormulaFields("Pedido").Text = "'" & Trim(rsRptMovtoAlmacen.Item("OC")) & "'"
                    Reporte.DataDefinition.FormulaFields("FechaPedido").Text = "'" & Format(rsRptMovtoAlmacen.Item("FechaOC"), "dd/MM/yyyy") & "'"
                    Reporte.DataDefinition.FormulaFields("SolicitaPedido").Text = "'" & Trim(rsRptMovtoAlmacen.Item("SolicitaPedido")) & "'"
                    Reporte.DataDefinition.FormulaFields("Comprador").Text = "'" & Trim(rsRptMovtoAlmacen.Item("Comprador")) & "'"
                    Reporte.DataDefinition.FormulaFields("DoctoOrigen").Text = "'" & Trim(rsRptMovtoAlmacen.Item("DoctoOrigen")) & "'"
                    Reporte.DataDefinition.FormulaFields("FolioDoctoOrigen").Text = "'" & Trim(rsRptMovtoAlmacen.Item("FolioDoctoOrigen")) & "'"
                    Reporte.DataDefinition.FormulaFields("FechaDoctoOrigen").Text = "'" & Trim(rsRptMovtoAlmacen.Item("FechaDoctoOrigen")) & "'"
                    Reporte.DataDefinition.FormulaFields("MovimientoRecPed").Text = "'" & Trim(rsRptMovtoAlmacen.Item("MovimientoRecPed")) & "'"

                    ' Only the two supplier name fields double their apostrophes, so a name
                    ' containing ' becomes '' and cannot end the quoted literal early.
                    Reporte.DataDefinition.FormulaFields("Proveedor").Text = "'" & Trim(rsRptMovtoAlmacen.Item("Proveedor")).Replace("'", "''") & "'"
                    Reporte.DataDefinition.FormulaFields("NombreProveedor").Text = "'" & Trim(rsRptMovtoAlmacen.Item("NombreProveedor")).Replace("'", "''") & "'"

                    Reporte.DataDefinition.FormulaFields("DireccionProveedor").Text = "'" & Trim(rsRptMovtoAlmacen.Item("DireccionProveedor")) & "'"
                    Reporte.DataDefinition.FormulaFields("ColoniaProveedor").Text = "'" & Trim(rsRptMovtoAlmacen.Item("ColoniaProveedor")) & "'"
                    Reporte.DataDefinition.FormulaFields("MunicipioProveedor").Text = "'" & Trim(rsRptMovtoAlmacen.Item("CiudadProveedor")) & "'"
                    Reporte.DataDefinition.FormulaFields("EstadoProveedor").Text = "'" & Trim(rsRptMovtoAlmacen.Item("EstadoProveedor")) & "'"
                    Reporte.DataDefinition.FormulaFields("PaisProveedor").Text = "'" & Trim(rsRptMovtoAlmacen.Item("PaisProveedor")) & "'"

                    Reporte.DataDefinition.FormulaFields("ReferenciaMovto").Text = "'" & Trim(rsRptMovtoAlmacen.Item("Referencia")) & "'"
                    Reporte.DataDefinition.FormulaFields("ConceptoMovto").Text = "'" & Trim(rsRptMovtoAlmacen.Item("Coment1")) & "'"
                    Reporte.DataDefinition.FormulaFields("id_Usuario").Text = "'" & Trim(rsRptMovtoAlmacen.Item("id_Usuario")) & "'"

                End While
            End If
            Finally
            rsRptMovtoAlmacen.Close()
            rsRptMovtoAlmacen = Nothing
            End Try

            ' Called only after the header reader is closed in the Finally above.
            DtMovtoAlmacen = GeneraReporteMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Trim(MovimientoDevPro))

            ' The detail table feeds the report body; the viewer is shown non-modally and
            ' maximized, so this method returns while the report stays open.
            Reporte.SetDataSource(DtMovtoAlmacen)

            F.Visor.ReportSource = Reporte 'Liga el Reporte al Visor
            F.WindowState = FormWindowState.Maximized
            F.Show()

        End If

    End Sub

    ''' <summary>
    ''' Runs the detail query for one movement and adds one row to a new typed
    ''' RptMovtosAlmacenDataTable for each reader row, with text fields trimmed and amounts
    ''' formatted as strings.
    ''' </summary>
    Function GeneraReporteMovtoAlmacen(ByVal Id_Empresa As String, ByVal sMovimiento As String) As DataTable

        ' Any runtime error jumps to L0, which closes the reader, empties the table and reports
        ' the error, so the caller gets an empty table instead of an exception.
        On Error GoTo L0

        Dim sSql As String
        Dim rsRptMovtoAlmacen As SqlDataReader

        Dim Dr_RptMovtoAlmacen As DataRow

        ' Empieza la informacion Detallada de la Existencia aqui   Modificado Sept 12 de 2009

        sSql = EstableceSqlReporteMovtosAlmacenDetalle(Trim(sMovimiento))

        ' Assigning to the function name makes this table both the work buffer and the return
        ' value.
        GeneraReporteMovtoAlmacen = New dsAlmacen.RptMovtosAlmacenDataTable

        Dim Cmd As New SqlClient.SqlCommand(sSql, Glb_cnnServer)

        rsRptMovtoAlmacen = Cmd.ExecuteReader

        GeneraReporteMovtoAlmacen.Rows.Clear()

        If rsRptMovtoAlmacen.HasRows Then

            While rsRptMovtoAlmacen.Read

                Dr_RptMovtoAlmacen = GeneraReporteMovtoAlmacen.NewRow

                Dr_RptMovtoAlmacen.Item("TipoMovto") = Trim(rsRptMovtoAlmacen.Item("Tipo"))

                Dr_RptMovtoAlmacen.Item("Movimiento") = Trim(rsRptMovtoAlmacen.Item("Movimiento"))

                Dr_RptMovtoAlmacen.Item("Articulo") = Trim(rsRptMovtoAlmacen.Item("Articulo"))
                Dr_RptMovtoAlmacen.Item("Division") = Trim(rsRptMovtoAlmacen.Item("Division"))
                Dr_RptMovtoAlmacen.Item("Depto") = Trim(rsRptMovtoAlmacen.Item("Depto"))
                Dr_RptMovtoAlmacen.Item("Familia") = Trim(rsRptMovtoAlmacen.Item("Familia"))
                Dr_RptMovtoAlmacen.Item("Descripcion") = Trim(rsRptMovtoAlmacen.Item("nombre"))

                ' FormatNumber keeps two decimals and, by default, regional grouping, so 1234.5
                ' becomes "1,234.50" under a culture that groups with commas.
                Dr_RptMovtoAlmacen.Item("Pedida") = FormatNumber(rsRptMovtoAlmacen.Item("Cantidad"), 2)
                Dr_RptMovtoAlmacen.Item("Costo") = FormatNumber(rsRptMovtoAlmacen.Item("Costo"), 2)
                Dr_RptMovtoAlmacen.Item("SubTotal") = FormatNumber(rsRptMovtoAlmacen.Item("SubTotal"), 2)
                Dr_RptMovtoAlmacen.Item("Descuento") = FormatNumber(rsRptMovtoAlmacen.Item("Descuento"), 2)
                Dr_RptMovtoAlmacen.Item("ImpIva") = FormatNumber(rsRptMovtoAlmacen.Item("Impuesto"), 2)
                Dr_RptMovtoAlmacen.Item("Importe") = FormatNumber(rsRptMovtoAlmacen.Item("Importe"), 2)

                ' Iva and PorcDscto are only trimmed, not formatted, so they keep the text the
                ' query returns.
                Dr_RptMovtoAlmacen.Item("Iva") = Trim(rsRptMovtoAlmacen.Item("Iva"))

                Dr_RptMovtoAlmacen.Item("PorcDescuento") = Trim(rsRptMovtoAlmacen.Item("PorcDscto"))

                GeneraReporteMovtoAlmacen.Rows.Add(Dr_RptMovtoAlmacen)

            End While

        End If
        ' On the normal path the reader is closed here, and Exit Function keeps execution from
        ' falling into the L0 handler.
        rsRptMovtoAlmacen.Close()
        rsRptMovtoAlmacen = Nothing

        Exit Function
L0:
        ' The check is needed because the error may occur before ExecuteReader has returned a
        ' reader.
        If rsRptMovtoAlmacen IsNot Nothing Then rsRptMovtoAlmacen.Close()
        rsRptMovtoAlmacen = Nothing
        GeneraReporteMovtoAlmacen.Rows.Clear()
        MsgBox(Err.Description, vbOKOnly, "Error ( GeneraReporteMovtoAlmacen ) ")
    End Function

    ''' <summary>
    ''' Opens the voucher viewer when a cell in either voucher column is clicked; a RowIndex of -1
    ''' (the header row) is ignored.
    ''' </summary>
    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

        Dim Poliza As String

        If e.RowIndex >= 0 Then
            ' ToUpper and Trim make the column-name match case- and space-insensitive.
            If Grid.Columns(CInt(e.ColumnIndex)).Name.ToUpper.Trim = "COLPOLIZA" Or
                Grid.Columns(CInt(e.ColumnIndex)).Name.ToUpper.Trim = "COLCPOLIZA" Then

                If Grid.Columns(CInt(e.ColumnIndex)).Name.ToUpper.Trim = "COLPOLIZA" Then
                    Poliza = Trim(Grid.Rows(CInt(Grid.CurrentCell.RowIndex)).Cells("ColPoliza").Value.ToString)
                Else
                    Poliza = Trim(Grid.Rows(CInt(Grid.CurrentCell.RowIndex)).Cells("ColCPoliza").Value.ToString)
                End If

                ' A blank voucher number opens nothing.
                If Trim(Poliza) <> "" Then

                    ' The viewer's default instance is given the company, voucher and the CONSULTA
                    ' action before it is shown modally.
                    frmVerCtbPoliza.CmbEmpresa.Text = Glb_Id_Empresa
                    frmVerCtbPoliza.TxtPoliza.Text = Poliza
                    frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
                    frmVerCtbPoliza.ShowDialog()
                    ' Once the modal dialog returns, it is closed and set to Nothing, so the next
                    ' click gets a new default instance.
                    frmVerCtbPoliza.Close()
                    frmVerCtbPoliza = Nothing
                End If
            End If
        End If


    End Sub

End Class
