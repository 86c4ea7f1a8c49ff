' Drives a Windows Forms screen for delivery orders: a consultation grid (GridGral) lists orders,
' and a capture tab pairs header fields with a detail grid (GridMO) bound to the dtDetallePedidoMO
' table. On load it formats the grids, fills the branch, salesperson and delivery-person combos,
' and builds the detail table's columns, with iCbo held at 0 until the combos are filled. AccionOS
' selects which capture controls ActivaControles unlocks. The Activa/DesActiva pairs toggle the
' action buttons and the Aceptar/Cancela buttons as groups. Reset clears the capture fields
' between operations.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.Net.Mail
Imports System.IO.Ports
Imports calvaTix.Conexiones

Partial Public Class frmOrdenReparto
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboSucursalConsulta As System.Windows.Forms.ComboBox
    Friend WithEvents txtMovimiento As System.Windows.Forms.TextBox
    Friend WithEvents CboRepartidorC As System.Windows.Forms.ComboBox
    Friend WithEvents CboVendedorC As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtOrdenC As System.Windows.Forms.TextBox
    Friend WithEvents cboRepartidor As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GridGral As System.Windows.Forms.DataGridView
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txt_Id_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents txt_NomCliente As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ColMovimientoDet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFechaDet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColId_ClienteDet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColClienteDet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSerieDet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFolioDet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColUUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRenglonesDet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTotalDet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColOrdenDet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PanelInformacion As System.Windows.Forms.Panel
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents cmbVehiculoSeleccionado As System.Windows.Forms.ComboBox
    Friend WithEvents ColAccion As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColTipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColOrden As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSucursal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColId_Repartidor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRepartidor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEstatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col_Id_Vehiculo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColVehiculo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColKm_Salida As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColKm_Regreso As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColNomCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColId_Usuario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFum As System.Windows.Forms.DataGridViewTextBoxColumn

    Dim Movimiento As String
    ''' <summary>
    ''' Capture mode read by ActivaControles: 1 opens the order header for editing, 2 locks the
    ''' header and opens the invoice panel; any other value only enables FrameVenta.
    ''' </summary>
    Dim AccionOS As Integer
    ''' <summary>
    ''' Set to 0 while frmOrdenReparto_Load fills the combos and to 1 once they and the detail table
    ''' are ready, so code that checks it can tell startup filling from user changes.
    ''' </summary>
    Dim iCbo As Integer
    ''' <summary>
    ''' Sets alignment by column name, so each named column must exist in its grid or the lookup
    ''' fails; the font applies only to GridGral's default cell style.
    ''' </summary>
    Private Sub FormateaGridGral()
        GridGral.Columns("ColFecha").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


        GridMO.Columns("ColRenglonesDet").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridMO.Columns("ColTotalDet").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        GridGral.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


        GridGral.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)


    End Sub
    ''' <summary>
    ''' Gives dtDetallePedidoMO its ten columns in the order shown; calling this a second time on
    ''' the same table would fail on the duplicate column names, so it runs once from the Load
    ''' handler.
    ''' </summary>
    Sub CrearDtDetalleArticulos()

        dtDetallePedidoMO.Columns.Add("Movimiento", GetType(String))

        dtDetallePedidoMO.Columns.Add("Fecha", GetType(System.DateTime))
        dtDetallePedidoMO.Columns.Add("Id_Cliente", GetType(String))
        dtDetallePedidoMO.Columns.Add("Cliente", GetType(String))
        dtDetallePedidoMO.Columns.Add("Serie", GetType(String))
        dtDetallePedidoMO.Columns.Add("Folio", GetType(String))
        dtDetallePedidoMO.Columns.Add("UUID", GetType(String))

        dtDetallePedidoMO.Columns.Add("Renglones", GetType(Integer))
        dtDetallePedidoMO.Columns.Add("Total", GetType(Double))
        dtDetallePedidoMO.Columns.Add("Orden", GetType(String))

    End Sub
    ''' <summary>
    ''' iOpc = 1 also resets the order header (date to today, combos and order number) and empties
    ''' the detail rows; any other value clears only the invoice and observation fields. iOpcEx1
    ''' stays at 0 while fields are cleared and becomes 1 at the end.
    ''' </summary>
    Private Sub Reset(ByVal iOpc As Integer)

        iOpcEx1 = 0
        If iOpc = 1 Then

            DpFecha.Value = Date.Today
            cboRepartidor.Text = ""
            cboSucursal.Text = ""
            txtOrden.Text = ""
            dtDetallePedidoMO.Rows.Clear()
            ' Rebinds GridMO to the emptied table so the grid shows no detail rows after the
            ' reset.
            GridMO.DataSource = dtDetallePedidoMO


        End If
        TxtObservaciones.Text = ""

        txtMovimiento.Text = ""
        txtSerieFactura.Text = ""
        txtFolioFactura.Text = ""
        txtSucursal.Text = ""
        txtUUIDFact.Text = ""
        txt_Id_Cliente.Text = ""
        txt_NomCliente.Text = ""
        txtFechaFactura.Text = ""
        txtTotal.Text = ""
        txtConcepto.Text = ""
        iOpcEx1 = 1

    End Sub

    Private Sub frmOrdenReparto_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The profile is trimmed and uppercased first, so " incluyente" also matches; only that
        ' profile has its four buttons passed to VOficina.EvaluarAcciones.
        If UCase(Trim(NetVariables.Glb_TipoPerfil)) = "INCLUYENTE" Then

            VOficina.EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If



        iCbo = 0
        FormateaGridGral()

        ' The second argument differs between the consultation combos (True) and the capture
        ' combos (False).
        pubRellenarCboSucursales(CboSucursalConsulta, True)
        pubRellenarCboSucursales(cboSucursal, False)

        pubRellenarCboVendedores(CboVendedorC, True, "", "")
        pubRellenarCboRepartidores(cboRepartidor, False, "")
        pubRellenarCboRepartidores(CboRepartidorC, True, "")


        ' Requires CboEstatusConsulta to already hold at least one item, otherwise setting index 0
        ' throws.
        CboEstatusConsulta.SelectedIndex = 0

        CrearDtDetalleArticulos()
        iCbo = 1

        ' Called directly so the branch-dependent logic in that handler runs once after the combos
        ' are filled and iCbo is 1.
        cboSucursal_LostFocus(sender, e)


    End Sub

    Private Sub frmPedidosVentas_SizeChanged(sender As System.Object, e As System.EventArgs) Handles Me.SizeChanged

        ' Any assignment that fails is skipped and the next line still runs, so one failing size
        ' does not stop the other grids from resizing.
        On Error Resume Next

        ' Example: a form 600 high with FrameAcciones 80 high gives SSTab 480; with FrameConsultas
        ' 100 high, GridGral becomes 340.
        SSTab.Height = Me.Height - FrameAcciones.Height - 40

        GridGral.Height = SSTab.Height - FrameConsultas.Height - 40

        GridMO.Height = SSTab.Height - FrameVenta.Height - 25
        GridMO.Width = SSTab.Width - FrameVenta.Width - 10

    End Sub

    ''' <summary>
    ''' Enables the same six buttons that DesActivaAcciones disables, so the two are used as a pair
    ''' around an edit.
    ''' </summary>
    Private Sub ActivaAcciones()

        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        cmdRefrescar.Enabled = True

        BtnExportarAExcel.Enabled = True


    End Sub
    Private Sub ActivaOpciones()

        CmdAceptar.Enabled = True
        CmdCancela.Enabled = True


    End Sub
    Private Sub DesActivaAcciones()


        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdConsultar.Enabled = False
        cmdEliminar.Enabled = False
        cmdRefrescar.Enabled = False

        BtnExportarAExcel.Enabled = False

    End Sub
    Private Sub DesActivaOpciones()


        CmdAceptar.Enabled = False
        CmdCancela.Enabled = False

    End Sub


    Private Sub ActivaControles()

        FrameVenta.Enabled = True
        ' Mode 1 resets cboTipo to its first entry every time the controls are enabled.
        If AccionOS = 1 Then

            cboRepartidor.Enabled = True
            pnlFacturas.Enabled = False
            DpFecha.Enabled = True
            cboTipo.Enabled = True
            cboSucursal.Enabled = True
            cboTipo.SelectedIndex = 0


        ElseIf AccionOS = 2 Then

            pnlFacturas.Enabled = True
            DpFecha.Enabled = False
            cboRepartidor.Enabled = False
            cboSucursal.Enabled = False
            btnSelFactura.Enabled = True
            TxtObservaciones.Enabled = True


        End If

    End Sub
    Private Sub DesActivaControles()

        ' Disabling the frame also disables every control inside it, whatever their own Enabled
        ' settings.
        FrameVenta.Enabled = False
    End Sub
    Private Sub CmdRefrescar_Click(sender As System.Object, e As System.EventArgs) Handles cmdRefrescar.Click
        ' Reloads the consultation grid with RellenaGridGral.
        RellenaGridGral()

    End Sub


End Class
