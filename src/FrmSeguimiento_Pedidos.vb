''' <summary>
''' Tracks purchase orders: on load it collapses the detail pane and fills three filter combos, and
''' the refresh button runs the order query with those filters and binds the result to the top grid.
''' Two grid handlers colour overdue, late and deleted orders. Clicking an order fills a progress
''' bar from its dates, loads its detail rows into the lower grid and shows the detail pane. Every
''' query goes through the one shared _ClaseGenerica helper. The article and supplier pickers return
''' their choice through the globals Glb_Articulo and Glb_Proveedor.
''' </summary>
Public Class FrmSeguimiento_Pedidos
    ''' <summary>
    ''' Runs every stored-procedure query here and the Excel export, so all grids and combos depend
    ''' on it.
    ''' </summary>
    Private _ClaseGenerica As New consultasGenericas_transito

    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    Private Sub BtnBuscarArticulo_Click(sender As Object, e As EventArgs) Handles BtnBuscarArticulo.Click
        ' Any failure in the dialog or lookup is skipped silently; clearing both fields first
        ' means a failure leaves them blank rather than showing the previous article.
        On Error Resume Next
        TxtCodigoArticulo.Clear()
        txt_NomArticulo.Clear()
        frmSelArticulo.ShowDialog()
        ' The modal picker hands its selection back through the global, which is read only after
        ' ShowDialog returns.
        TxtCodigoArticulo.Text = Glb_Articulo
        txt_NomArticulo.Text = TraeArticulo(TxtCodigoArticulo.Text, "")
    End Sub
    Private Sub FrmSeguimiento_Pedidos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The detail pane stays hidden until a row in the top grid is clicked.
        splC_Grids.Panel2Collapsed = True
        CargarFiltros()
    End Sub
    Private Sub dgv_TPedidos_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles dgv_TPedidos.RowPostPaint
        Dim drv As DataGridViewRow = CType(sender, DataGridView).Rows(e.RowIndex)
        Dim fechaRecepcion As String = Convert.ToString(drv.Cells("Fecha Recepción").Value)
        Dim fechaEstimada As String = Convert.ToString(drv.Cells("Fecha Llegada Estimada").Value)

        ' Red marks an order still pending ("-" as reception) whose estimated date is already
        ' past, e.g. estimated two days ago and not received.
        If fechaRecepcion = "-" AndAlso IsDate(fechaEstimada) Then
            If Convert.ToDateTime(fechaEstimada) < DateTime.Today Then
                drv.DefaultCellStyle.BackColor = Color.Red
            End If
        End If

        ' Orange marks an order received after its estimate, e.g. received on the 10th against an
        ' estimate of the 8th; this check runs independently of the red one.
        If IsDate(fechaRecepcion) AndAlso IsDate(fechaEstimada) Then
            Dim fechaRecepcionDt As DateTime = Convert.ToDateTime(fechaRecepcion)
            Dim fechaEstimadaDt As DateTime = Convert.ToDateTime(fechaEstimada)

            If fechaRecepcionDt > fechaEstimadaDt Then
                drv.DefaultCellStyle.BackColor = Color.Orange
            End If
        End If
    End Sub
    Private Sub TraerDataInicial()
        Dim fechaInicio As DateTime = dtp_Inicio.Value
        ' The date range is widened to whole days, from 00:00:00 on the start day to 23:59:59 on
        ' the end day, so orders on the end day are included.
        Dim fechaInicioFinalizada As DateTime = New DateTime(fechaInicio.Year, fechaInicio.Month, fechaInicio.Day, 0, 0, 0)
        Dim fechaFin As DateTime = dtp_Fin.Value
        Dim fechaFinFinalizada As DateTime = New DateTime(fechaFin.Year, fechaFin.Month, fechaFin.Day, 23, 59, 59)
        Dim proveedor As Integer = 0
        ' TryParse leaves proveedor at 0 when the text is not a number.
        Integer.TryParse(txtProveedorConsulta.Text, proveedor)

        ' "nameProcedure" selects the procedure and the other keys are its parameters; a blank
        ' tracking number or article is sent as "0".
        Dim ss As New Dictionary(Of String, Object) From {
            {"nameProcedure", "Prov.RastreoPedidos"},
            {"@OpcConsulta", 1},
            {"@Sucursal", cmbSucursal.Text},
            {"@TipoProd", cmbTipoProd.Text},
            {"@Rastreo", IIf(String.IsNullOrWhiteSpace(txtRastreo.Text) = True, "0", txtRastreo.Text)},
            {"@Articulo", IIf(String.IsNullOrWhiteSpace(TxtCodigoArticulo.Text) = True, "0", TxtCodigoArticulo.Text)},
            {"@Estatus", cmbEstatus.Text},
            {"@FechaInicio", fechaInicioFinalizada},
            {"@FechaFin", fechaFinFinalizada},
            {"@Proveedor", If(String.IsNullOrWhiteSpace(txtProveedorConsulta.Text), 0, proveedor)},
            {"@Empresa", Glb_Id_Empresa},
            {"@iError", 0},
            {"@msg", ""}
        }

        Dim dtResultados As DataTable = _ClaseGenerica.GetConsultaSP(ss)
        ' The old source is detached before Rows.Clear, because a DataGridView refuses to clear
        ' rows while it is data-bound.
        dgv_TPedidos.DataSource = Nothing
        dgv_TPedidos.Rows.Clear()
        dgv_TPedidos.DataSource = dtResultados
    End Sub

    Private Sub CmdRefrescar_Click(sender As Object, e As EventArgs) Handles CmdRefrescar.Click
        TraerDataInicial()
    End Sub
    Private Sub CargarFiltros()
        Dim ss As New Dictionary(Of String, Object) From {
            {"nameProcedure", "Prov.FiltrosConsultas"},
            {"@OpcConsulta", 1},
            {"@iError", 0},
            {"@msg", ""}
        }

        ' Llamada a la función GetConsultaSP con el diccionario
        Dim dtSucursales As DataTable = _ClaseGenerica.GetConsultaSP(ss)

        ' Asignación de los datos al ComboBox
        cmbSucursal.DataSource = dtSucursales
        ' Display and value use the same column, so each combo's Text is the exact value that
        ' TraerDataInicial sends as the filter.
        cmbSucursal.DisplayMember = "Id_Sucursal"
        cmbSucursal.ValueMember = "Id_Sucursal"

        Dim ss2 As New Dictionary(Of String, Object) From {
            {"nameProcedure", "Prov.FiltrosConsultas"},
            {"@OpcConsulta", 2},
            {"@iError", 0},
            {"@msg", ""}
        }

        ' Llamada a la función GetConsultaSP con el diccionario
        Dim dtTipoProd As DataTable = _ClaseGenerica.GetConsultaSP(ss2)

        ' Asignación de los datos al ComboBox
        cmbTipoProd.DataSource = dtTipoProd
        cmbTipoProd.DisplayMember = "TipoProd"
        cmbTipoProd.ValueMember = "TipoProd"

        Dim ss3 As New Dictionary(Of String, Object) From {
            {"nameProcedure", "Prov.FiltrosConsultas"},
            {"@OpcConsulta", 3},
            {"@iError", 0},
            {"@msg", ""}
        }

        ' Llamada a la función GetConsultaSP con el diccionario
        Dim dtEstatus As DataTable = _ClaseGenerica.GetConsultaSP(ss3)

        ' Asignación de los datos al ComboBox
        cmbEstatus.DataSource = dtEstatus
        cmbEstatus.DisplayMember = "Estatus"
        cmbEstatus.ValueMember = "Estatus"
    End Sub

    Private Sub dgv_TPedidos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_TPedidos.CellClick
        If e.RowIndex >= 0 Then
            ' Cells are read by position: 0 tracking number, 2 reception date, 5 estimated
            ' arrival, 6 actual arrival, with "-" standing for a missing date.
            Dim rastreo As String = dgv_TPedidos.Rows(e.RowIndex).Cells(0).Value.ToString()
            Dim fecha_recepcion As String = dgv_TPedidos.Rows(e.RowIndex).Cells(2).Value.ToString()
            Dim fecha_llegada_Estimada As String = dgv_TPedidos.Rows(e.RowIndex).Cells(5).Value.ToString()
            Dim fecha_llegada_Real As String = dgv_TPedidos.Rows(e.RowIndex).Cells(6).Value.ToString()

            Dim fecha_estimada_utilizar As String = fecha_llegada_Estimada
            ' Without an estimate, the actual arrival is used as the target date.
            If fecha_llegada_Estimada = "-" Then
                fecha_estimada_utilizar = fecha_llegada_Real
            End If

            If Not fecha_llegada_Real = "-" Then
                ' The progress bar is filled only once an actual arrival exists, and both dates
                ' must be in yyyy-MM-dd form or ParseExact throws.
                Dim iniciotrans As Date = DateTime.ParseExact(fecha_recepcion, "yyyy-MM-dd", Nothing)
                Dim iniciotrans2 As Date = DateTime.ParseExact(fecha_estimada_utilizar, "yyyy-MM-dd", Nothing)

                ' dias1 is the planned span, from reception to target and never below 0, and dias2
                ' is the days elapsed since reception; with a 10-day span, 4 elapsed days give 4
                ' of 10 and 12 elapsed days stop at 10 of 10.
                Dim dias1 As Integer = Math.Max(0, CInt(DateDiff(DateInterval.Day, iniciotrans, iniciotrans2)))
                Dim dias2 As Integer = CInt(DateDiff(DateInterval.Day, iniciotrans, Date.Now))

                pgbar_llegada.Maximum = dias1

                If dias2 > dias1 Then
                    pgbar_llegada.Value = (dias1)
                Else
                    pgbar_llegada.Value = (dias2)
                End If

                ' A zero span would leave a bar with no range, so it is rescaled to 100 and shown
                ' full once any day has passed; otherwise it keeps the value set above.
                If dias1 = 0 Then
                    pgbar_llegada.Maximum = 100

                    If dias2 > dias1 Then
                        pgbar_llegada.Value = (100)
                    End If
                End If
            Else
                pgbar_llegada.Value = 0
            End If

            ' Option 2 filters only by tracking number; the other parameters are passed as
            ' placeholders.
            Dim ss As New Dictionary(Of String, Object) From {
                {"nameProcedure", "Prov.RastreoPedidos"},
                {"@OpcConsulta", 2},
                {"@Sucursal", ""},
                {"@TipoProd", ""},
                {"@Rastreo", rastreo},
                {"@Articulo", ""},
                {"@Estatus", ""},
                {"@FechaInicio", Date.Now},
                {"@FechaFin", Date.Now},
                {"@Proveedor", 0},
                {"@Empresa", ""},
                {"@iError", 0},
                {"@msg", ""}
            }

            Dim dtResultados As DataTable = _ClaseGenerica.GetConsultaSP(ss)
            dgv_detalle.DataSource = Nothing
            dgv_detalle.Rows.Clear()
            dgv_detalle.DataSource = dtResultados

            ' Shows the pane that was collapsed on load, now holding the clicked order's detail.
            splC_Grids.Panel2Collapsed = False
        End If
    End Sub

    Private Sub TxtCodigoArticulo_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigoArticulo.TextChanged
        ' Blanking the code also clears the article name that was looked up with it.
        If String.IsNullOrWhiteSpace(TxtCodigoArticulo.Text) = True Then
            txt_NomArticulo.Clear()
        End If
    End Sub

    Private Sub dgv_TPedidos_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgv_TPedidos.DataBindingComplete
        ' Runs after each rebinding, so rows whose second column reads "ELIMINADO" are shown red
        ' on every refresh.
        For Each row As DataGridViewRow In dgv_TPedidos.Rows
            If Not row.Cells(1).Value Is Nothing Then
                If row.Cells(1).Value.ToString = "ELIMINADO" Then
                    row.DefaultCellStyle.BackColor = Color.Red
                End If
            End If
        Next
    End Sub

    Private Sub cmdBuscaProvConsulta_Click(sender As Object, e As EventArgs) Handles cmdBuscaProvConsulta.Click
        ' As with the article picker, errors from the dialog or name lookup are silently skipped.
        On Error Resume Next
        frmSelProveedor.ShowDialog()
        txtProveedorConsulta.Text = Glb_Proveedor
        txtNomProveedorConsulta.Text = TraeProveedor(Trim(txtProveedorConsulta.Text), "", "PROVEEDOR")
    End Sub

    Private Sub txtProveedorConsulta_TextChanged(sender As Object, e As EventArgs) Handles txtProveedorConsulta.TextChanged
        ' Every edit that leaves non-blank text looks up the supplier name again, so typing a code
        ' fills the name as each digit is entered.
        If String.IsNullOrWhiteSpace(txtProveedorConsulta.Text) = True Or txtProveedorConsulta.Text = "" Then
            txtNomProveedorConsulta.Clear()
        Else
            txtNomProveedorConsulta.Text = TraeProveedor(Trim(txtProveedorConsulta.Text), "", "PROVEEDOR")
        End If
    End Sub

    Private Sub txtProveedorConsulta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProveedorConsulta.KeyPress
        ' Only digits and control keys such as Backspace are accepted, which keeps the supplier
        ' code parseable by TraerDataInicial.
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub ExportarSeleccion_Click(sender As Object, e As EventArgs) Handles ExportarSeleccion.Click
        ' The wait cursor covers the export call and is put back after it returns.
        Me.Cursor = Cursors.WaitCursor

        ' The grid is exported as it currently appears, including the row colours.
        _ClaseGenerica.ExportarGridAExcelconColores(dgv_TPedidos)

        Me.Cursor = Cursors.Default
    End Sub
End Class
