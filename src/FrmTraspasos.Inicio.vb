' Sets up a transfer form. On load it applies permission checks for one profile type, formats the
' grid, shows date and time in the date pickers, fills the origin and destination branch combos,
' builds the columns of the detail table and then calls TabActual. Resizing the form stretches the
' tab control into the space left below the two frames.
Imports System.Data.SqlClient
Imports CefSharp
Imports CrystalDecisions.CrystalReports.Engine
Imports Newtonsoft.Json
Imports System.Drawing.Printing

Partial Public Class FrmTraspasos
    Inherits System.Windows.Forms.Form

    Private WithEvents btnGenerarCfdiTraslado As Button
    Private WithEvents BtnGeneraXML As Button

    ''' <summary>
    ''' Columns are looked up by name, so each listed column must exist in Grid or the indexer
    ''' fails.
    ''' </summary>
    Private Sub FormateaGrid()
        Grid.Columns("ColRenglones").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColImporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColSubtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("Colestatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Grid.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
    End Sub
    ''' <summary>
    ''' Columns are added by name, so a second call on the same table raises DuplicateNameException;
    ''' Load calls it once.
    ''' </summary>
    Public Sub CrearDtDetalleArticulos()
        RowTemDetalle = dtDetalleMovtosInv.NewRow()

        dtDetalleMovtosInv.Columns.Add("Renglon", GetType(Integer))
        dtDetalleMovtosInv.Columns.Add("Articulo", GetType(String))
        dtDetalleMovtosInv.Columns.Add("Descripcion", GetType(String))
        dtDetalleMovtosInv.Columns.Add("unidadvta", GetType(String))
        dtDetalleMovtosInv.Columns.Add("solicitada", GetType(Decimal))

        dtDetalleMovtosInv.Columns.Add("enviada", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("recibida", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("pendiente", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("costo", GetType(Double))

        dtDetalleMovtosInv.Columns.Add("importe", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("iva", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("impiva", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("porcdscto", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("dscto", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("subtotal", GetType(Double))

        dtDetalleMovtosInv.Columns.Add("Movimiento", GetType(String))

    End Sub

    Private Sub FrmTraspasosEnviados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Trim and UCase make the match ignore case and surrounding spaces, so " incluyente" also
        ' passes.
        If UCase(Trim(NetVariables.Glb_TipoPerfil)) = "INCLUYENTE" Then
            VOficina.EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If
        Me.FormateaGrid()
        ' iOpcCbos stays 0 while both branch combos are filled and the status index is set, and
        ' becomes 1 only afterward.
        Me.iOpcCbos = 0

        DpFechaIni.Format = DateTimePickerFormat.Custom
        DpFechaFin.Format = DateTimePickerFormat.Custom
        DpFechaIni.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        DpFechaFin.CustomFormat = "dd/MM/yyyy HH:mm:ss"

        Call pubRellenarCboSucursalesTrapasos(Me.cboSucursalDesConsultaE, NetVariables.Glb_Id_Empresa, NetVariables.Glb_GrupoUsuario, 1, True, "")
        Call pubRellenarCboSucursalesTrapasos(Me.CboSucursalOriConsultaE, NetVariables.Glb_Id_Empresa, NetVariables.Glb_GrupoUsuario, 2, False, "")
        ' Setting index 0 needs at least one item in the combo, otherwise it throws.
        Me.CboEstatusConsulta.SelectedIndex = 0
        Me.iOpcCbos = 1
        Me.CrearDtDetalleArticulos()

        ' TabActual runs last, after the detail table already has its columns.
        Me.TabActual()
    End Sub
    Private Sub FrmTraspasosEnviados_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        ' For example, a 700-pixel form with frames of 120 and 80 gives a 450-pixel tab. On Error
        ' Resume Next ignores any failure here, so the tab then keeps its previous height.
        Me.SSTab.Height = Me.Height - Me.FrameConsultas.Height - Me.FrameAcciones.Height - 50
    End Sub

End Class
