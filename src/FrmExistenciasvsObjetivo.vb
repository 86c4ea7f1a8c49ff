' Runs one stored procedure, dbo.spr_reporteInventariosMinimo, through
' GeneralNivelesInventario.GetConsultaSP in three modes chosen by the @Sucursal value: "NA" for a
' per-branch summary, a branch value for that branch's SKU detail, and "T" for an Excel export.
' Each mode also sends the selected week, which is always moved onto a Saturday, and the A/B/C
' type checkboxes. The summary and detail results fill dgv_Sucursales and the three chart series.
' The nivel field records which of these two views the grid is showing, so the drill-down on
' double-click happens only once per search.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class FrmExistenciasvsObjetivo

    ''' <summary>
    ''' 0 while the grid shows per-branch rows, 1 after drilling into one branch; only
    ''' btnBuscar_Click resets it to 0.
    ''' </summary>
    Dim nivel As Integer = 0
    ''' <summary>
    ''' Shared by all three queries and by the Excel export.
    ''' </summary>
    Private _consultasGestionCompras As New GeneralNivelesInventario()
    Private Sub FrmExistenciasvsObjetivo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub dtp_Semana_ValueChanged(sender As Object, e As EventArgs) Handles dtp_Semana.ValueChanged
        ' The date only ever moves forward: a Wednesday advances 3 days to the following Saturday.
        ' Setting Value below raises this event again, but the new date is a Saturday, so the If
        ' ends the recursion.
        If dtp_Semana.Value.DayOfWeek <> DayOfWeek.Saturday Then
            Dim _fecha As DateTime = dtp_Semana.Value

            ' Buscar el próximo sábado si la fecha no lo es
            While _fecha.DayOfWeek <> DayOfWeek.Saturday
                _fecha = _fecha.AddDays(1) ' Avanzar un día hasta encontrar el sábado
            End While

            ' Asignar la fecha corregida al DateTimePicker
            dtp_Semana.Value = _fecha
        End If
    End Sub


    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        Try
            ' Resetting here lets a double-click drill down again after an SKU view.
            nivel = 0
            ' The grid is unbound before Rows.Clear, because clearing rows on a data-bound
            ' DataGridView throws.
            dgv_Sucursales.DataSource = Nothing
            dgv_Sucursales.Rows.Clear()

            ' The nameProcedure entry carries the procedure name beside the parameters. An
            ' unchecked type sends "-", so checking only A and C gives "A", "-", "C".
            Dim storedProcedure As New Dictionary(Of String, Object) From {
            {"nameProcedure", "dbo.spr_reporteInventariosMinimo"},
            {"@SemanaSeleccionada", dtp_Semana.Value},
            {"@TipoA", IIf(chk_A.Checked = True, "A", "-")},
            {"@TipoB", IIf(chk_B.Checked = True, "B", "-")},
            {"@TipoC", IIf(chk_C.Checked = True, "C", "-")},
            {"@Sucursal", "NA"}
        }
            Dim dtConsulta As DataTable = _consultasGestionCompras.GetConsultaSP(storedProcedure)

            ' Points are cleared before adding, so repeated searches do not pile up on the chart.
            If dtConsulta.Rows.Count > 0 Then
                dgv_Sucursales.DataSource = dtConsulta

                ' Limpiar series del gráfico
                chart_DashBorad.Series("Existencias").Points.Clear()
                chart_DashBorad.Series("Inv Critico").Points.Clear()
                chart_DashBorad.Series("Inv Sugerido").Points.Clear()

                ' Agrupar y agregar datos por sucursal
                For Each row As DataRow In dtConsulta.Rows
                    Dim sucursal As String = row("Sucursal").ToString()
                    Dim existencias As Double = Convert.ToDouble(row("Existencias"))
                    Dim inventarioCritico As Double = Convert.ToDouble(row("Inventario Critico"))
                    Dim inventarioSugerido As Double = Convert.ToDouble(row("Inventario Sugerido"))

                    ' Agregar puntos a las series
                    chart_DashBorad.Series("Existencias").Points.AddXY(sucursal, existencias)
                    chart_DashBorad.Series("Inv Critico").Points.AddXY(sucursal, inventarioCritico)
                    chart_DashBorad.Series("Inv Sugerido").Points.AddXY(sucursal, inventarioSugerido)
                Next

                ' Configurar tooltips
                chart_DashBorad.Series("Existencias").ToolTip = "Sucursal: #AXISLABEL\nExistencias: #VALY{N2}"
                chart_DashBorad.Series("Inv Critico").ToolTip = "Sucursal: #AXISLABEL\nInv. Critico: #VALY{N2}"
                chart_DashBorad.Series("Inv Sugerido").ToolTip = "Sucursal: #AXISLABEL\nInv. Sugerido: #VALY{N2}"

                ' Configurar eje X
                With chart_DashBorad.ChartAreas(0)
                    ' Interval 1 forces a label for every point, and the -90 angle turns long
                    ' names vertical so they fit.
                    .AxisX.Interval = 1
                    .AxisX.LabelStyle.Angle = -90
                    .AxisX.MajorGrid.Enabled = False
                    .AxisY.MajorGrid.LineDashStyle = ChartDashStyle.Dot
                End With

            Else
                dgv_Sucursales.DataSource = Nothing
                dgv_Sucursales.Rows.Clear()
                chart_DashBorad.Series("Existencias").Points.Clear()
                chart_DashBorad.Series("Inv Critico").Points.Clear()
                chart_DashBorad.Series("Inv Sugerido").Points.Clear()
            End If
        Catch ex As Exception
            ' The grid and chart are cleared so that no partial results from the point loop stay
            ' on screen.
            chart_DashBorad.Series("Existencias").Points.Clear()
            chart_DashBorad.Series("Inv Critico").Points.Clear()
            chart_DashBorad.Series("Inv Sugerido").Points.Clear()
            dgv_Sucursales.DataSource = Nothing
            dgv_Sucursales.Rows.Clear()
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This event also fires when DataSource is set to Nothing, which leaves zero columns; the
    ''' early Return covers that case. Both the branch and the SKU result sets are formatted with
    ''' the same column names below.
    ''' </summary>
    Private Sub dgv_Sucursales_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgv_Sucursales.DataBindingComplete
        If dgv_Sucursales.Columns.Count = 0 Then Return

        With CType(sender, DataGridView)
            .Columns("Existencias").DefaultCellStyle.Format = "N0"
            .Columns("Inventario Sugerido").DefaultCellStyle.Format = "N0"
            ' The backslash makes % a literal character, so the value is shown as it is instead of
            ' being multiplied by 100: a value of 85 displays as "85%".
            .Columns("% Sugerido").DefaultCellStyle.Format = "#,##0\%"
            .Columns("Inventario Critico").DefaultCellStyle.Format = "N0"
            .Columns("% Critico").DefaultCellStyle.Format = "#,##0\%"

        End With

        ' The splitter is placed just past the visible columns, so the grid panel fits them and
        ' the chart gets the rest. For example, a header of 40 plus columns of 100, 80 and 80
        ' gives 300, minus 20 = 280.
        Dim sumatoriaAnchoColumnas As Integer = dgv_Sucursales.RowHeadersWidth

        For Each columna As DataGridViewColumn In dgv_Sucursales.Columns
            If columna.Visible Then
                sumatoriaAnchoColumnas += columna.Width
            End If

        Next
        sumatoriaAnchoColumnas = sumatoriaAnchoColumnas - 20
        SplitContainer1.SplitterDistance = sumatoriaAnchoColumnas
    End Sub

    ''' <summary>
    ''' Repeats the branch-level search; passing Nothing works because btnBuscar_Click never reads
    ''' sender or e.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        btnBuscar_Click(Nothing, Nothing)
    End Sub

    Private Sub dgv_Sucursales_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Sucursales.CellDoubleClick
        ' Validar que el evento se activó en una celda válida (no en encabezados)
        If e.RowIndex >= 0 AndAlso nivel = 0 Then
            ' Obtener el valor de la primera columna de la fila presionada
            Dim Sucursal As String = dgv_Sucursales.Rows(e.RowIndex).Cells(0).Value.ToString()
            ' nivel is set only after the detail query runs, so further double-clicks on SKU rows
            ' are ignored.
            nivelASKU(Sucursal)
            nivel = 1
        End If
    End Sub

    ''' <summary>
    ''' Mirrors btnBuscar_Click, but it filters by the given branch and plots by SKU. It leaves
    ''' nivel unchanged; the caller sets it.
    ''' </summary>
    Private Sub nivelASKU(Sucursal As String)

        Try
            dgv_Sucursales.DataSource = Nothing
            dgv_Sucursales.Rows.Clear()

            Dim storedProcedure As New Dictionary(Of String, Object) From {
            {"nameProcedure", "dbo.spr_reporteInventariosMinimo"},
            {"@SemanaSeleccionada", dtp_Semana.Value},
            {"@TipoA", IIf(chk_A.Checked = True, "A", "-")},
            {"@TipoB", IIf(chk_B.Checked = True, "B", "-")},
            {"@TipoC", IIf(chk_C.Checked = True, "C", "-")},
            {"@Sucursal", Sucursal}
        }
            Dim dtConsulta As DataTable = _consultasGestionCompras.GetConsultaSP(storedProcedure)

            If dtConsulta.Rows.Count > 0 Then
                dgv_Sucursales.DataSource = dtConsulta

                ' Limpiar series del gráfico
                chart_DashBorad.Series("Existencias").Points.Clear()
                chart_DashBorad.Series("Inv Critico").Points.Clear()
                chart_DashBorad.Series("Inv Sugerido").Points.Clear()

                ' Agregar datos por SKU
                For Each row As DataRow In dtConsulta.Rows
                    ' The SKU column becomes the X label, in place of Sucursal in the branch view.
                    Dim sku As String = row("SKU").ToString()
                    Dim existencias As Double = Convert.ToDouble(row("Existencias"))
                    Dim inventarioCritico As Double = Convert.ToDouble(row("Inventario Critico"))
                    Dim inventarioSugerido As Double = Convert.ToDouble(row("Inventario Sugerido"))

                    ' Agregar puntos a las series
                    chart_DashBorad.Series("Existencias").Points.AddXY(sku, existencias)
                    chart_DashBorad.Series("Inv Critico").Points.AddXY(sku, inventarioCritico)
                    chart_DashBorad.Series("Inv Sugerido").Points.AddXY(sku, inventarioSugerido)
                Next

                ' Configurar tooltips
                chart_DashBorad.Series("Existencias").ToolTip = "SKU: #AXISLABEL\nExistencias: #VALY{N2}"
                chart_DashBorad.Series("Inv Critico").ToolTip = "SKU: #AXISLABEL\nInv. Critico: #VALY{N2}"
                chart_DashBorad.Series("Inv Sugerido").ToolTip = "SKU: #AXISLABEL\nInv. Sugerido: #VALY{N2}"

                ' Configurar eje X
                With chart_DashBorad.ChartAreas(0)
                    .AxisX.Interval = 1
                    .AxisX.LabelStyle.Angle = -90
                    .AxisX.MajorGrid.Enabled = False
                    .AxisY.MajorGrid.LineDashStyle = ChartDashStyle.Dot
                End With
            Else
                dgv_Sucursales.DataSource = Nothing
                dgv_Sucursales.Rows.Clear()
                chart_DashBorad.Series("Existencias").Points.Clear()
                chart_DashBorad.Series("Inv Critico").Points.Clear()
                chart_DashBorad.Series("Inv Sugerido").Points.Clear()
            End If
        Catch ex As Exception
            chart_DashBorad.Series("Existencias").Points.Clear()
            chart_DashBorad.Series("Inv Critico").Points.Clear()
            chart_DashBorad.Series("Inv Sugerido").Points.Clear()
            dgv_Sucursales.DataSource = Nothing
            dgv_Sucursales.Rows.Clear()
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exports the "T" result through a separate grid, dgv_Exportar, so the grid on screen and
    ''' nivel are left untouched. An empty result shows a message and nothing is exported.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            dgv_Exportar.DataSource = Nothing
            dgv_Exportar.Rows.Clear()

            Dim storedProcedure As New Dictionary(Of String, Object) From {
            {"nameProcedure", "dbo.spr_reporteInventariosMinimo"},
            {"@SemanaSeleccionada", dtp_Semana.Value},
            {"@TipoA", IIf(chk_A.Checked = True, "A", "-")},
            {"@TipoB", IIf(chk_B.Checked = True, "B", "-")},
            {"@TipoC", IIf(chk_C.Checked = True, "C", "-")},
            {"@Sucursal", "T"}
        }

            Dim dtConsulta As DataTable = _consultasGestionCompras.GetConsultaSP(storedProcedure)

            If dtConsulta.Rows.Count > 0 Then
                dgv_Exportar.DataSource = dtConsulta
                ' Runs only after binding, so the export reads a populated grid.
                _consultasGestionCompras.ExportarGridAExcelConFormaTabla(dgv_Exportar)
            Else
                MsgBox("No se encontraron datos para la semana seleccionada.")
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub
End Class
