' Builds a drill-down delivery report with three levels: zones, then branches, then one branch's
' detail. The region, zone and branch list boxes filter one another through
' RegistroRepartoCargaFiltros. The search button runs ConsultaInfo with option 1, which fills the
' zone grid. Double-clicking a row reruns ConsultaInfo with option 2 for that zone or option 3 for
' that branch, then moves to the next tab. Before each query, ConsultaInfo rebuilds the form-level
' tables dtRegiones, dtZonas and dtSucursales from the current list selections, and BindGrid maps
' the result columns and summary labels for whichever option ran.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Data.Common
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class frmReportePeriodosEntrega
    Inherits System.Windows.Forms.Form

    Dim _sucursal As String = String.Empty
    ''' <summary>
    ''' Shows a modal wait state around the report query in ConsultaInfo.
    ''' </summary>
    Public miBackWorker As New miBackWorker
    Public Sub New()
        InitializeComponent()
        ' Report queries go through _conexiones, while the filter lists are loaded through
        ' Conexiones.
        _conexiones = New RegistroReparto.Reporte.RegistroRepartoConexiones
    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)
        CargaRegiones()
        Glb_Id_Empresa = "EAGLE"
        ' Defaults the range to the month so far, for example the 1st of the month through today
        ' when today is the 17th.
        dtFechaInicio.Value = New Date(Date.Today.Year(), Date.Today.Month(), 1)
        dtFechaFin.Value = Date.Today
        ' Fills the branch list from the current zone selection, using the same path a user
        ' selection takes.
        lbZona_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Because the table is passed ByRef, the caller's variable, usually a form-level table, is
    ''' replaced by a fresh table with one string column VAL, which is the shape InfoATabla fills.
    ''' </summary>
    Private Sub InicializaTabla(ByRef dt As DataTable)
        dt = Nothing
        dt = New DataTable
        dt.Columns.Add("VAL", GetType(String))
    End Sub
    ''' <summary>
    ''' Clearing DataSource first lets ValueMember and DisplayMember be set before the new table
    ''' binds; the table must have id and descripcion columns.
    ''' </summary>
    Private Sub BindListBox(ByRef lb As ListBox, ByRef dt As DataTable)
        lb.DataSource = Nothing
        lb.ValueMember = "id"
        lb.DisplayMember = "descripcion"
        lb.DataSource = dt
    End Sub
    ''' <summary>
    ''' Selects every item; an empty list is left unchanged.
    ''' </summary>
    Private Sub SeleccionarTodo(ByRef lista As ListBox)
        For v As Integer = 0 To lista.Items.Count - 1 Step 1
            lista.SetSelected(v, True)
        Next v
    End Sub
    ''' <summary>
    ''' Appends one VAL row per selected item, holding the display text before the first dash,
    ''' trimmed: "12 - Norte" gives "12", and text with no dash is kept whole. It does not clear
    ''' existing rows, so callers run InicializaTabla first.
    ''' </summary>
    Private Sub InfoATabla(ByRef lb As ListBox, ByRef dt As DataTable)
        Dim dr As DataRow = Nothing
        Dim val As String = String.Empty
        For index As Integer = 0 To lb.SelectedItems.Count - 1 Step 1
            dr = dt.NewRow()
            val = Trim(lb.GetItemText(lb.SelectedItems(index)).Split("-")(0))
            dr("VAL") = val
            dt.Rows.Add(dr)
        Next index
    End Sub
    ''' <summary>
    ''' With auto-generation off, only the designer columns appear, bound through the
    ''' DataPropertyName values BindGrid sets, and no blank new-row line is shown.
    ''' </summary>
    Private Sub ConfiguraGrid(ByRef dgv As DataGridView)
        dgv.AutoGenerateColumns = False
        dgv.AllowUserToAddRows = False
    End Sub

    ''' <summary>
    ''' Drills into one zone: sets the form-level opcion to 2 and passes the zone id, with an empty
    ''' branch id.
    ''' </summary>
    Private Sub ConsultaZona(ByRef zona As String)
        opcion = 2
        ConsultaInfo(opcion, zona, "")
    End Sub
    ''' <summary>
    ''' Drills into one branch: option 3 with the branch id, with an empty zone id.
    ''' </summary>
    Private Sub ConsultaSucursal(ByRef sucursal As String)
        opcion = 3
        ConsultaInfo(opcion, "", sucursal)
    End Sub
    Private Sub ConsultaInfo(ByVal opcion As Integer, ByRef zonaEspecifica As String, ByRef sucursalEspecifica As String)
        ' All three selections are re-read on every call, so drill-down queries still carry the
        ' list filters that are current at that moment.
        InicializaTabla(dtRegiones)
        InfoATabla(lbRegion, dtRegiones)
        InicializaTabla(dtZonas)
        InfoATabla(lbZona, dtZonas)
        InicializaTabla(dtSucursales)
        InfoATabla(lbSucursal, dtSucursales)
        Dim dateFechaInicio As Date = dtFechaInicio.Value
        Dim dateFechaFin As Date = dtFechaFin.Value
        ' Equal start and end dates are accepted; only an inverted range stops the query.
        If dateFechaFin < dateFechaInicio Then
            MsgBox("Error: Verifique las fechas", MsgBoxStyle.Exclamation, "Error (Reporte reparto)")
            Exit Sub
        End If

        ' At least one zone is required, while regions and branches may be empty. The check runs
        ' before the wait state starts, so no modal is left open.
        If dtZonas.Rows.Count = 0 Then
            MsgBox("Error: Verifique que haya al menos una zona seleccionada", MsgBoxStyle.Exclamation, "Error (Reporte reparto)")
            Exit Sub
        End If
        Dim ds As DataSet = Nothing
        ' The modal is closed on both the failure path and the success path before any message box
        ' appears.
        miBackWorker.IniciarModal(2)

        Try
            ds = _conexiones.ReportePeriodosRepartoCorregido(opcion, dateFechaInicio, dateFechaFin, dtZonas, dtSucursales, zonaEspecifica, sucursalEspecifica)
        Catch ex As Exception
            miBackWorker.CancelarModal()
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, "Error (Reporte reparto)")
            Exit Sub
        End Try
        miBackWorker.CancelarModal()

        ' Only the first table is checked. An empty result clears every grid and chart, not just
        ' the one for this option.
        If ds.Tables(0).Rows.Count = 0 Then
            MsgBox("No se ha encontrado información con los filtros especificados", MsgBoxStyle.Exclamation, "Reporte reparto")
            Limpiar()
            Exit Sub
        Else
            BindGrid(opcion, ds)
        End If
    End Sub

    ''' <summary>
    ''' Chooses the grid by option: 1 is the zone summary, 2 the branch summary, 3 the per-movement
    ''' detail of one branch. Each case unbinds, remaps the designer columns to result fields, then
    ''' rebinds, so the new mapping takes effect.
    ''' </summary>
    Private Sub BindGrid(ByVal opcion As Integer, ByRef ds As DataSet)
        Dim dt As DataTable = ds.Tables(0)
        Select Case opcion
            Case 1

                'DgvZonasIdZona DgvZonasZona DgvZonasTotalFacturas DgvZonasEntregada DgvZonasPendiente DgvZonasEntregadaTiempo DgvZonasEntregadasConRetraso DgvZonasPendienteRetraso
                dgvZonas.DataSource = Nothing
                dgvZonas.Columns("DgvZonasIdZona").DataPropertyName = "Id_Zona"
                dgvZonas.Columns("DgvZonasZona").DataPropertyName = "Zona"
                dgvZonas.Columns("DgvZonasTotalFacturas").DataPropertyName = "totalFacturas"
                dgvZonas.Columns("DgvZonasEntregada").DataPropertyName = "entregada"
                dgvZonas.Columns("DgvZonasPendiente").DataPropertyName = "pendiente"
                dgvZonas.Columns("DgvZonasEntregadaTiempo").DataPropertyName = "entregadaTiempo"
                dgvZonas.Columns("DgvZonasEntregadasConRetraso").DataPropertyName = "entregadaRetraso"
                dgvZonas.Columns("DgvZonasPendienteRetraso").DataPropertyName = "pendienteConRetraso"
                ConfiguraGrid(dgvZonas)
                dgvZonas.DataSource = dt
                dgvZonas.ClearSelection()
                ' Compute returns an Object, which is parsed as an Integer, so the column sum must
                ' be a whole number. A sum of 1240 shows as "1240 facturas".
                lblZonaEntregaTotal.Text = (Integer.Parse(ds.Tables(0).Compute("SUM(totalFacturas)", ""))).ToString() & " facturas"
                ' Finds the minimum with Compute, then filters rows equal to it and takes the
                ' first. For values 5, 2, 2 the filter is "pendienteConRetraso = 2", and the first
                ' of the two matching zones is shown.
                lblZonaMenosRetardo.Text = ds.Tables(0).Select("pendienteConRetraso = " & ds.Tables(0).Compute("MIN(pendienteConRetraso)", ""))(0)("Zona")
                labelTotalZonaMenosRetardo.Text = (Integer.Parse(ds.Tables(0).Compute("MIN(pendienteConRetraso)", ""))).ToString() & " facturas"
                ' Same lookup for the maximum; on a tie, the first matching row supplies the zone
                ' name.
                lblZonaMasRetardos.Text = ds.Tables(0).Select("pendienteConRetraso = " & ds.Tables(0).Compute("MAX(pendienteConRetraso)", ""))(0)("Zona")
                labelTotalZonaMasRetardo.Text = (Integer.Parse(ds.Tables(0).Compute("MAX(pendienteConRetraso)", ""))).ToString() & " facturas"

            Case 2
                'DgvSucursalesIdSucursal DgvSucursalesTotalFacturas DgvSucursalesEntregada DgvSucursalesPendiente DgvSucursalesEnregadasTiempo DgvSucursalesEntregadasConRetraso DgvSucursalesPendientesConRetraso
                dgvSucursales.DataSource = Nothing
                dgvSucursales.Columns("DgvSucursalesIdSucursal").DataPropertyName = "idSucursal"
                dgvSucursales.Columns("DgvSucursalesTotalFacturas").DataPropertyName = "totalFacturas"
                dgvSucursales.Columns("DgvSucursalesEntregada").DataPropertyName = "entregada"
                dgvSucursales.Columns("DgvSucursalesPendiente").DataPropertyName = "pendiente"
                dgvSucursales.Columns("DgvSucursalesEnregadasTiempo").DataPropertyName = "entregadaTiempo"
                dgvSucursales.Columns("DgvSucursalesEntregadasConRetraso").DataPropertyName = "entregadaRetraso"
                dgvSucursales.Columns("DgvSucursalesPendientesConRetraso").DataPropertyName = "pendienteConRetraso"
                ConfiguraGrid(dgvSucursales)
                dgvSucursales.DataSource = dt
                dgvSucursales.ClearSelection()
                ' Same summary logic as the zone case, but names the branch through idSucursal
                ' instead of Zona.
                lblSucursalEntregasTotales.Text = (Integer.Parse(ds.Tables(0).Compute("SUM(totalFacturas)", ""))).ToString() & " facturas"
                lblSucursalMenosRetardos.Text = ds.Tables(0).Select("pendienteConRetraso = " & ds.Tables(0).Compute("MIN(pendienteConRetraso)", ""))(0)("idSucursal")
                lblSucursalTotalMenosRetardos.Text = (Integer.Parse(ds.Tables(0).Compute("MIN(pendienteConRetraso)", ""))).ToString() & " facturas"
                lblSucursalMasRetardos.Text = ds.Tables(0).Select("pendienteConRetraso = " & ds.Tables(0).Compute("MAX(pendienteConRetraso)", ""))(0)("idSucursal")
                lblSucursalTotalMasRetardos.Text = (Integer.Parse(ds.Tables(0).Compute("MAX(pendienteConRetraso)", ""))).ToString() & " facturas"

            Case 3
                'DgvDetalleSucMovimiento DgvDetalleSucEstado DgvDetalleSucFechaEntrega DgvDetalleSucFechaLlegada DgvDetalleSucEntregada DgvDetalleSucPendiente DgvDetalleSucEntregadaTiempo DgvDetalleSucRetraso DgvDetalleSucPendienteConRetraso
                dgvHistoricoSucursal.DataSource = Nothing
                dgvHistoricoSucursal.Columns("DgvDetalleSucMovimiento").DataPropertyName = "movimiento"
                dgvHistoricoSucursal.Columns("DgvDetalleSucEstado").DataPropertyName = "estado"
                dgvHistoricoSucursal.Columns("DgvDetalleSucFechaEntrega").DataPropertyName = "fechaEntrega"
                dgvHistoricoSucursal.Columns("DgvDetalleSucFechaLlegada").DataPropertyName = "fechaLlegada"
                dgvHistoricoSucursal.Columns("DgvDetalleSucEntregada").DataPropertyName = "entregada"
                dgvHistoricoSucursal.Columns("DgvDetalleSucPendiente").DataPropertyName = "pendiente"
                dgvHistoricoSucursal.Columns("DgvDetalleSucEntregadaTiempo").DataPropertyName = "entregadaTiempo"
                dgvHistoricoSucursal.Columns("DgvDetalleSucRetraso").DataPropertyName = "entregadaRetraso"
                dgvHistoricoSucursal.Columns("DgvDetalleSucPendienteConRetraso").DataPropertyName = "pendienteConRetraso"
                ConfiguraGrid(dgvHistoricoSucursal)
                dgvHistoricoSucursal.DataSource = dt
                dgvHistoricoSucursal.ClearSelection()
                ' The total is the row count of the detail, while the on-time and late figures are
                ' sums of their columns.
                lblDetalleEntregasSucursal.Text = ds.Tables(0).Rows.Count.ToString & " facturas"
                lblEntregadasTiempo.Text = (Integer.Parse(ds.Tables(0).Compute("SUM(entregadaTiempo)", ""))).ToString() & " facturas"
                lblEntregadasRetardo.Text = (Integer.Parse(ds.Tables(0).Compute("SUM(entregadaRetraso)", ""))).ToString() & " facturas"
        End Select
    End Sub

    ''' <summary>
    ''' Clears all three grids and the series of all three charts; the summary labels keep their
    ''' last text.
    ''' </summary>
    Private Sub Limpiar()
        dgvHistoricoSucursal.DataSource = Nothing
        dgvSucursales.DataSource = Nothing
        dgvZonas.DataSource = Nothing

        GraficaZonas.Series.Clear()
        GraficaSucursal.Series.Clear()
        GraficaHistoricoSucursal.Series.Clear()

    End Sub
    ''' <summary>
    ''' Handles a double-click on a zone or branch row by running the next-level query for that
    ''' row's id and then selecting the matching tab.
    ''' </summary>
    Private Sub CambiarTab(e As DataGridViewCellEventArgs)
        ' A header click arrives with RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim pagina As TabPage = Nothing

        If SSTab.SelectedTab.Name.Equals("TabZonas") Then
            ConsultaZona(dgvZonas.Rows(e.RowIndex).Cells("DgvZonasIdZona").Value.ToString)
            pagina = TabSucursales
        ElseIf SSTab.SelectedTab.Name.Equals("TabSucursales") Then
            ConsultaSucursal(dgvSucursales.Rows(e.RowIndex).Cells("DgvSucursalesIdSucursal").Value.ToString)
            pagina = TabHistoricoSucursales
        Else
            Exit Sub
        End If
        ' The tab changes even if ConsultaInfo exited early on a validation message or an empty
        ' result.
        SSTab.SelectedTab = pagina
    End Sub

    ''' <summary>
    ''' Highlights the panel of the active tab. Only the zone tab enables the filters, the search
    ''' button and the dates; the other two tabs lock these and enable btnAnterior.
    ''' </summary>
    Private Sub CambiosVisuales()
        Select Case SSTab.SelectedTab.Name
            Case "TabZonas"
                PanelSelectedZonas.BackColor = Color.MidnightBlue
                PanelSelectedSucursales.BackColor = Color.White
                PanelSelectedHistorico.BackColor = Color.White
                'reactivar filtros
                lbSucursal.Enabled = True
                lbRegion.Enabled = True
                lbZona.Enabled = True
                ChkRegiones.Enabled = True
                ChkZonas.Enabled = True
                ChkSucursales.Enabled = True
                'desactivar btnAnterior
                btnAnterior.Enabled = False
                'reactivar busq
                btnBuscar.Enabled = True
                'reactivar fechas
                dtFechaInicio.Enabled = True
                dtFechaFin.Enabled = True
            Case "TabSucursales"
                PanelSelectedZonas.BackColor = Color.White
                PanelSelectedSucursales.BackColor = Color.MidnightBlue
                PanelSelectedHistorico.BackColor = Color.White
                ' Desactivar  filtros
                lbSucursal.Enabled = False
                lbRegion.Enabled = False
                lbZona.Enabled = False
                ChkRegiones.Enabled = False
                ChkZonas.Enabled = False
                ChkSucursales.Enabled = False
                'reactivar back btnAnterior
                btnAnterior.Enabled = True
                ' Desactivar btnBuscar
                btnBuscar.Enabled = False
                ' desactivar fechas
                dtFechaInicio.Enabled = False
                dtFechaFin.Enabled = False
            Case "TabHistoricoSucursales"
                PanelSelectedZonas.BackColor = Color.White
                PanelSelectedSucursales.BackColor = Color.White
                PanelSelectedHistorico.BackColor = Color.MidnightBlue
                'reactivar filtros
                lbSucursal.Enabled = True
                lbRegion.Enabled = True
                lbZona.Enabled = True
                ChkRegiones.Enabled = True
                ChkZonas.Enabled = True
                ChkSucursales.Enabled = True
                ' Desactivar  filtros
                lbSucursal.Enabled = False
                lbRegion.Enabled = False
                lbZona.Enabled = False
                ChkRegiones.Enabled = False
                ChkZonas.Enabled = False
                ChkSucursales.Enabled = False
                'reactivar back btnAnterior
                btnAnterior.Enabled = True
                ' Desactivar btnBuscar
                btnBuscar.Enabled = False
                ' desactivar fechas
                dtFechaInicio.Enabled = False
                dtFechaFin.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking; either way every region ends up selected.
    ''' </summary>
    Private Sub ChkRegiones_CheckedChanged(sender As Object, e As EventArgs) Handles ChkRegiones.CheckedChanged
        SeleccionarTodo(lbRegion)
    End Sub

    Private Sub ChkZonas_CheckedChanged(sender As Object, e As EventArgs) Handles ChkZonas.CheckedChanged
        SeleccionarTodo(lbZona)
    End Sub

    Private Sub ChkSucursales_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSucursales.CheckedChanged
        SeleccionarTodo(lbSucursal)
    End Sub

    ''' <summary>
    ''' One filter query returns all three lists: table 0 regions, table 1 zones, table 2 branches,
    ''' narrowed by whatever dtRegiones and dtZonas hold at that moment.
    ''' </summary>
    Private Sub CargaRegiones()
        Dim ds As DataSet = Conexiones.RegistroRepartoCargaFiltros(Glb_Id_Empresa, dtRegiones, dtZonas)
        BindListBox(lbRegion, ds.Tables(0))
    End Sub

    Private Sub lbRegion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbRegion.SelectedIndexChanged
        ' Rebuilds the region filter from the new selection before reloading the zone list from
        ' table 1.
        InicializaTabla(dtRegiones)
        InfoATabla(lbRegion, dtRegiones)
        Dim ds As DataSet = Conexiones.RegistroRepartoCargaFiltros(Glb_Id_Empresa, dtRegiones, dtZonas)
        BindListBox(lbZona, ds.Tables(1))
    End Sub

    Private Sub lbZona_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbZona.SelectedIndexChanged
        ' Rebuilds the zone filter and reloads the branch list from table 2, narrowed by both the
        ' region and zone tables.
        InicializaTabla(dtZonas)
        InfoATabla(lbZona, dtZonas)
        Dim ds As DataSet = Conexiones.RegistroRepartoCargaFiltros(Glb_Id_Empresa, dtRegiones, dtZonas)
        BindListBox(lbSucursal, ds.Tables(2))
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' Top-level search: option 1 with no specific zone or branch id.
        ConsultaInfo(1, "", "")
    End Sub

    ''' <summary>
    ''' Content double-clicks on the zone grid do nothing here; the drill-down is handled by
    ''' CellDoubleClick below.
    ''' </summary>
    Private Sub dgvZonas_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvZonas.CellContentDoubleClick
    End Sub

    Private Sub dgvSucursales_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSucursales.CellDoubleClick
        ' Branch row to branch detail tab.
        CambiarTab(e)
    End Sub

    Private Sub dgvZonas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvZonas.CellDoubleClick
        ' Zone row to branch tab.
        CambiarTab(e)
    End Sub

End Class
