' Partial form class that sets up the order screen when it loads, switches two groups of command
' buttons on and off, clears the current order, and resizes the tab control and grids when the
' window size changes. Load fills the filter combo boxes, sets the status filter to "CAPTURA",
' resets the tabs, puts the buttons in browse mode and then formats both grids. The two enable
' helpers work as pairs, and both pairs change CmdReporte and CmdRefrescar, so the last one called
' decides those two buttons. Reset empties the article grid, the total boxes and the order-state
' fields that the rest of the class shares.
Partial Public Class FrmPedidosServicioTaller
    Inherits System.Windows.Forms.Form

    Protected WithEvents CboFiltrar As System.Windows.Forms.ComboBox


#Region "METODOS"

    ''' <summary>
    ''' Alignment is set by fixed column position, so GridArti needs at least 11 columns and
    ''' GridPedidos at least 19, or the indexing throws. Unlisted columns keep the default
    ''' alignment, such as GridArti column 2.
    ''' </summary>
    Private Sub FormateaGrid()
        GridArti.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridArti.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridArti.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)

        'Formatea grid pedidos
        GridPedidos.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridPedidos.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridPedidos.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridPedidos.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridPedidos.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridPedidos.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridPedidos.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridPedidos.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridPedidos.Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridPedidos.Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridPedidos.Columns(18).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridPedidos.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' This also enables report and refresh, so calling it after ActivaOpciones undoes the
    ''' disabling that ActivaOpciones did.
    ''' </summary>
    Private Sub ActivaAcciones()
        CmdConsultar.Enabled = True
        CmdActualizar.Enabled = True
        CmdDesActualizar.Enabled = True
        CmdRefrescar.Enabled = True
        CmdReporte.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode: accept and cancel are on, while exit, report and refresh are off until
    ''' DesActivaOpciones runs.
    ''' </summary>
    Private Sub ActivaOpciones()
        CmdAceptar.Enabled = True
        CmdCancela.Enabled = True
        CmdSalir.Enabled = False
        CmdReporte.Enabled = False
        CmdRefrescar.Enabled = False
    End Sub

    ''' <summary>
    ''' Report and refresh are left unchanged here; their state comes from whichever options helper
    ''' ran last.
    ''' </summary>
    Private Sub DesActivaAcciones()
        CmdConsultar.Enabled = False
        CmdActualizar.Enabled = False
        CmdDesActualizar.Enabled = False
    End Sub

    Private Sub DesActivaOpciones()
        CmdAceptar.Enabled = False
        CmdCancela.Enabled = False
        CmdReporte.Enabled = True
        CmdRefrescar.Enabled = True
        CmdSalir.Enabled = True
    End Sub

    ''' <summary>
    ''' CodDwhPedido is numeric, so it is cleared to 0 and not to an empty string.
    ''' </summary>
    Private Sub Reset()

        GridArti.Rows.Clear()

        TxtArtPed.Text = ""
        TxtCantPed.Text = ""
        txtTotalPrecioVta.Text = ""
        txtTotal.Text = ""

        sPedido = ""
        sEmpresa = ""
        sSucursal = ""
        TipoPedido = ""
        EstatusPedido = ""
        EstatusConfirmoPedido = ""
        EstatusImpresion = ""
        CodDwhPedido = 0
        EstatusPedidoSolicitud = ""
        ConfirmoPedidoSolicitud = ""

    End Sub

    Private Sub ActivaControles(Opcion As String)

        CmbEmpresa.Enabled = False
        CmbSucursalAlmacen.Enabled = False

        TxtCliente1.Enabled = False
        TxtIdCliente1.Enabled = False
        TxtServicioTaller.Enabled = False

        TxtId_Maquinaria1.Enabled = False
        TxtMarca1.Enabled = False
        TxtModelo1.Enabled = False
        TxtTipoMaquinaria1.Enabled = False
        TxtSerie1.Enabled = False

    End Sub

    ''' <summary>
    ''' Locks the company, branch, client and machinery fields so the user cannot edit them.
    ''' </summary>
    Private Sub DesActivaControles()

        CmbEmpresa.Enabled = False
        CmbSucursalAlmacen.Enabled = False

        TxtCliente1.Enabled = False
        TxtIdCliente1.Enabled = False
        TxtServicioTaller.Enabled = False

        TxtId_Maquinaria1.Enabled = False
        TxtMarca1.Enabled = False
        TxtModelo1.Enabled = False
        TxtTipoMaquinaria1.Enabled = False
        TxtSerie1.Enabled = False

    End Sub

#End Region


    Private Sub FrmPedidosServicioTaller_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' iChange stays 0 while the combo boxes are filled and is set to 1 only after the buttons
        ' are reset, so any handler that reads it sees 0 during filling.
        iChange = 0

        CargaMarcas(CboMarcaFiltro, "MAQUINARIA", True)
        CargaTiposMaquinaria(CboTipoFiltro, True)
        pubRellenarCboEmpresas(CboEmpresa, False)
        pubRellenarCboSucursales(CboTallerFiltro, True)
        ' This reads the selected type and brand, so it must run after those two combo boxes are
        ' filled.
        CargaModelosMaquinaria(CboModeloFiltro, CStr(CboTipoFiltro.SelectedValue), CStr(CboMarcaFiltro.SelectedValue), True)

        CboEstatusConsulta.Text = "CAPTURA"

        ResetTABS(0)
        DesActivaOpciones()

        iChange = 1

        ' This runs last because it needs both grids to have their columns already.
        FormateaGrid()

    End Sub

    Private Sub FrmPedidosServicioTaller_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        '//ajustar pantalla
        On Error Resume Next
        SSTab.Height = Me.Height - FrameOpciones.Height - 40
        ' This uses SSTab.Height from the line above, so SSTab must be resized first. For example,
        ' with a form height of 600 and a FrameOpciones height of 80, SSTab becomes 480. With a
        ' FrameConsultas height of 100, GridPedidos becomes 340.
        GridPedidos.Height = SSTab.Height - FrameConsultas.Height - 40

        GridArti.Height = SSTab.Height - gboxEncabezado.Height - 60
    End Sub

End Class
