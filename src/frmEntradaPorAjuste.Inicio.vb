' Prepares an inventory adjustment entry form: loading applies profile-based button permissions,
' formats the movements grid, sets the date pickers, fills the branch, movement-type and user
' combo boxes, and then builds the schema of the article detail table. Reset returns the capture
' fields, totals and both detail tables to an empty state. A resize handler keeps the tab control
' and both grids sized to the form. iOpcCbos is held at 0 while the combo boxes are filled and
' selected, and is set to 1 afterwards.
Partial Public Class frmEntradaPorAjuste
    Inherits System.Windows.Forms.Form

    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents btnBuscaOC As System.Windows.Forms.Button
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Private WithEvents btnDesactualizar As Button
    Public WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' Numeric columns are right-aligned and the row, status and date-like columns are centered.
    ''' Every column name must exist in Grid, because an unknown name returns Nothing and the next
    ''' member access throws.
    ''' </summary>
    Private Sub FormateaGrid()

        Grid.Columns("ColRenglones").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColSubtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColDescuento").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColCantidadArt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColImporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Grid.DefaultCellStyle.Font = New Font("Arial", 8.25F, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Adding columns fails on names that already exist, so this must run only once per table. Load
    ''' calls it once, and Reset clears only rows so that the schema is kept. Quantities and money
    ''' columns are Decimal so sums stay exact.
    ''' </summary>
    Public Sub CrearDtDetalleArticulos()
        RowTemDetalle = dtDetalleMovtosInv.NewRow
        dtDetalleMovtosInv.Columns.Add("Renglon", System.Type.GetType("System.Int32"))
        dtDetalleMovtosInv.Columns.Add("Cve_sucursal", System.Type.GetType("System.String"))
        dtDetalleMovtosInv.Columns.Add("Cve_sucursal1", System.Type.GetType("System.String"))
        dtDetalleMovtosInv.Columns.Add("Id_Sucursal", System.Type.GetType("System.String"))
        dtDetalleMovtosInv.Columns.Add("Id_Sucursal1", System.Type.GetType("System.String"))
        dtDetalleMovtosInv.Columns.Add("Articulo", System.Type.GetType("System.String"))
        dtDetalleMovtosInv.Columns.Add("Descripcion", System.Type.GetType("System.String"))
        dtDetalleMovtosInv.Columns.Add("unidadvta", System.Type.GetType("System.String"))
        dtDetalleMovtosInv.Columns.Add("enviada", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("recibida", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("pendiente", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("costo", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("importe", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("iva", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("impiva", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("porcdscto", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("dscto", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("subtotal", System.Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("Movimiento", System.Type.GetType("System.String"))
    End Sub

    Private Sub Reset()
        Me.DpFecha.Value = Date.Today
        Me.TxtNombreProveedor.Text = ""
        Me.TxtConcepto.Text = ""
        Me.TxtProovedor.Text = ""
        Me.txtOC.Text = ""
        Me.TxtTotArticulos.Text = CStr(0)
        Me.TxtTotRenglones.Text = CStr(0)
        ' FormatCurrency with 2 digits shows zero in the current culture's currency format,
        ' matching how the totals are displayed.
        Me.txtTotImporte.Text = FormatCurrency(0, 2)
        Me.TxtTotImpIva.Text = FormatCurrency(0, 2)
        Me.txtTotDescuentos.Text = FormatCurrency(0, 2)

        Me.TxtTotSubTotal.Text = FormatCurrency(0, 2)
        Me.CboDoctoOrigen.Text = ""
        Me.txtMovimiento.Text = ""
        Me.txtFolio.Text = ""
        Me.TxtProovedor.Focus()
        Me.iPlazo = 0
        Me.iOpcEx1 = 0

        ' Only rows are removed, so the columns from CrearDtDetalleArticulos stay in place for the
        ' next capture.
        dtDetalleMovtosInv.Rows.Clear()
        dtDetalleMovtosInvTempo.Rows.Clear()
    End Sub
    Private Sub frmEntradas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Trim and UCase make the profile check ignore surrounding spaces and letter case. For any
        ' other profile the four action buttons keep their designer state.
        If UCase(Trim(NetVariables.Glb_TipoPerfil)) = "INCLUYENTE" Then
            VOficina.EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If

        FormateaGrid()
        iOpcCbos = 0
        Me.DpFecha.Format = DateTimePickerFormat.Custom
        Me.DpFechaIni.Format = DateTimePickerFormat.Custom
        Me.DpFechaFin.Format = DateTimePickerFormat.Custom
        Me.DpFecha.CustomFormat = "dd/MM/yyyy"
        Me.DpFechaIni.CustomFormat = "dd/MM/yyyy"
        Me.DpFechaFin.CustomFormat = "dd/MM/yyyy"

        Conexiones.pubRellenarCboSucursales(CboSucursalConsulta, True, NetVariables.Glb_TipoSucursales_Clientes)
        Conexiones.pubRellenarCboSucursales(Me.cboSucursal, False, NetVariables.Glb_TipoSucursales_Clientes)
        ' Movement types are loaded with the branch combo's text as it stands right after filling,
        ' before its SelectedIndex is set below.
        Conexiones.CargaTipoMovimientosAlmacen(cboTipoMovimientoConsulta, My.Forms.MdiPrincipal.CboEmpresas.Text, CboSucursalConsulta.Text, "E", True, "")
        Conexiones.CargaUsuarios(CboUsuarios, True, "usuario")

        ' The user selection is set only when the list has items.
        If CboUsuarios.Items.Count > 0 Then
            CboUsuarios.SelectedValue = 0
        End If

        CboEstatusConsulta.SelectedIndex = 0
        CboSucursalConsulta.SelectedIndex = 0
        cboSucursal.SelectedIndex = 0
        cboTipoMovimientoConsulta.SelectedValue = "0"
        iOpcCbos = 1

        CrearDtDetalleArticulos()
    End Sub

    Private Sub frmEntradas_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Any error while resizing is skipped and the following lines still run. For example, a
        ' form 600 high with a 100-high action frame gives SSTab 460; a 120-high query frame then
        ' gives Grid 300, and a 150-high sale frame gives GridArti 280.
        On Error Resume Next
        SSTab.Height = Me.Height - FrameAcciones.Height - 40
        Grid.Height = SSTab.Height - FrameConsultas.Height - 40
        GridArti.Height = SSTab.Height - FrameVenta.Height - 30
    End Sub

End Class
