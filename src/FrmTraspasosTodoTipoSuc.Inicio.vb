' Lists transfer-request inventory movements (type SOLTRA) together with the sent and received
' movements chained to them, filtered by company, origin and destination branch, date range and
' status. On load, permissions are applied for "INCLUYENTE" profiles, the grid is formatted, the
' date pickers are set to show date and time, the branch and status combos are filled, the detail
' table's columns are created and TabActual is called. Refresh calls RellenaGrid, and EstableceSql
' builds the query text from the current filter controls.
Imports CrystalDecisions.CrystalReports.Engine
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Web
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports OfficeOpenXml
Imports calvaTix.Conexiones
Imports ThoughtWorks.QRCode.Codec
Imports System.Drawing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports lib_q
Imports OfficeOpenXml.ExcelErrorValue
Imports Org.BouncyCastle.Crypto
Imports System.Drawing.Printing
Partial Public Class FrmTraspasosTodoTipoSuc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Amount columns are right-aligned and count, status and date columns centered; each name must
    ''' match a column defined on the grid.
    ''' </summary>
    Private Sub FormateaGrid()
        Me.Grid.Columns("ColRenglones").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.Grid.Columns("ColImporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.Grid.Columns("ColImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.Grid.Columns("ColSubtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.Grid.Columns("Colestatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.Grid.DefaultCellStyle.Font = New Font("Arial", 8.25!, FontStyle.Regular)
    End Sub
    ''' <summary>
    ''' Adds the detail columns to dtDetalleMovtosInv; a second call would throw because
    ''' DataColumnCollection rejects duplicate names, and Load calls it once.
    ''' </summary>
    Public Sub CrearDtDetalleArticulos()
        RowTemDetalle = dtDetalleMovtosInv.NewRow()
        dtDetalleMovtosInv.Columns.Add("Renglon", GetType(System.Int32))
        dtDetalleMovtosInv.Columns.Add("Articulo", GetType(System.String)) '1
        dtDetalleMovtosInv.Columns.Add("Descripcion", GetType(System.String)) '2
        dtDetalleMovtosInv.Columns.Add("unidadvta", GetType(System.String)) '3 
        dtDetalleMovtosInv.Columns.Add("solicitada", GetType(System.Decimal)) '4
        dtDetalleMovtosInv.Columns.Add("enviada", GetType(System.Decimal)) '5
        dtDetalleMovtosInv.Columns.Add("recibida", GetType(System.Decimal)) '6
        dtDetalleMovtosInv.Columns.Add("pendiente", GetType(System.Decimal)) '7
        dtDetalleMovtosInv.Columns.Add("costo", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("importe", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("iva", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("impiva", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("porcdscto", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("dscto", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("subtotal", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("Movimiento", GetType(String))

    End Sub

    Private Sub FrmTraspasosEnviados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only INCLUYENTE profiles pass the four action buttons to EvaluarAcciones; for other
        ' profiles the buttons keep their designer state.
        If UCase(Trim(NetVariables.Glb_TipoPerfil)) = "INCLUYENTE" Then
            EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If

        FormateaGrid()

        ' iOpcCbos stays 0 while the combos are filled and the status index is set, and becomes 1
        ' only after that.
        iOpcCbos = 0
        DpFechaIni.Format = DateTimePickerFormat.Custom
        DpFechaFin.Format = DateTimePickerFormat.Custom
        ' Time is shown because the pickers' full Value is used for the date bounds in
        ' EstableceSql.
        DpFechaIni.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        DpFechaFin.CustomFormat = "dd/MM/yyyy HH:mm:ss"

        '\ Rellena los combos en el Load
        pubRellenarCboSucursalesTodas(Me.cboSucursalDesConsultaE, "")
        pubRellenarCboSucursalesTodas(Me.CboSucursalOriConsultaE, "")

        ' Throws if the status combo has no items.
        Me.CboEstatusConsulta.SelectedIndex = 0
        iOpcCbos = 1

        CrearDtDetalleArticulos()
        TabActual()

    End Sub

    Private Sub FrmTraspasosEnviados_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        ' Any error from the assignment is ignored and the tab keeps its previous height; e.g.
        ' form 600, frames 100 and 80 gives 600-180-50 = 370.
        On Error Resume Next
        SSTab.Height = (Me.Height - FrameConsultas.Height - FrameAcciones.Height) - 50

    End Sub

    Private Sub ActivaAcciones()

        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        cmdRefrescar.Enabled = True
        BtnExportarAExcel.Enabled = True
    End Sub

    Private Sub DesActivaAcciones()

        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdConsultar.Enabled = False
        cmdEliminar.Enabled = False
        cmdRefrescar.Enabled = False
        BtnExportarAExcel.Enabled = False

    End Sub

    Private Sub CmdRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefrescar.Click

        RellenaGrid()

    End Sub

    Private Function EstableceSql() As String

        Dim sSql As String

        sSql = " Select SOL.Movimiento,"
        sSql = sSql & " SOL.Tipo as TipoMovimiento,"
        sSql = sSql & " SOL.Folio as FolioAlmacen,"
        sSql = sSql & " SOL.id_sucursal as SucOrigen, "
        sSql = sSql & " SOL.id_sucursal1 as SucDestino,"
        sSql = sSql & " SOL.estatus,"
        ' ENV is the movement that SOL.movimiento1 points to, matched only when it is ACTUALIZAD
        ' and TRAENV; REC is reached through ENV.movimiento1, so with no ENV the TraRec column is
        ' also blank. Coalesce turns a missing match into an empty string.
        sSql = sSql & " coalesce(ENV.movimiento,'') TraEnv,"
        sSql = sSql & " coalesce(REC.movimiento,'') TraRec,"
        sSql = sSql & " SOL.fecha, "
        sSql = sSql & " coalesce(SOL.coment2,'') as Comentarios, coalesce(SOL.renglones,0) as Renglones,"
        sSql = sSql & " coalesce(SOL.cantart,0) as CantArt , coalesce(SOL.costo,0)  as Subtotal,"
        sSql = sSql & " coalesce(SOL.ivacosto,0) as ImpIva, 0 as Descuento,"
        ' Subtotal is the cost, Importe is cost plus VAT, and Descuento is always 0; e.g. costo
        ' 100 and ivacosto 16 give Importe 116.
        sSql = sSql & " coalesce(SOL.costo,0) + coalesce(SOL.ivacosto,0) as Importe,"
        sSql = sSql & "  SOL.fum, SOL.id_usuario"

        sSql = sSql & " From  movtosinvent SOL"
        sSql = sSql & " Left Join MovtosInvent ENV ON SOL.movimiento1 = ENV.movimiento AND ENV.estatus='ACTUALIZAD' AND ENV.tipo='TRAENV'"
        sSql = sSql & "  Left Join MovtosInvent REC ON ENV.movimiento1 = REC.movimiento AND REC.estatus='ACTUALIZAD' AND REC.tipo='TRAREC'"

        sSql = sSql & " Where "

        ' User text is inserted by doubling single quotes, so a quote in the input stays inside
        ' the literal.
        sSql = sSql & "  SOL.Id_Empresa ='" & Glb_Id_Empresa.Trim().Replace("'", "''") & "' "


        ' A movement number replaces the branch filters, but the date, status and SOLTRA filters
        ' still apply.
        If (txtMovimientoConsulta.Text.Trim.Length > 0) Then
            sSql = sSql & " And SOL.Movimiento= '" & Me.txtMovimientoConsulta.Text.Trim().Replace("'", "''") & "'"
        Else
            ' A SelectedValue of 0 means no branch filter; when one is chosen, the combo's
            ' displayed Text is what gets compared.
            If (CboSucursalOriConsultaE.SelectedValue <> 0) Then
                sSql = sSql & " And SOL.Id_sucursal   = '" & CboSucursalOriConsultaE.Text.Trim().Replace("'", "''") & "'"
            End If
            If (cboSucursalDesConsultaE.SelectedValue <> 0) Then
                sSql = sSql & " And SOL.Id_sucursal1   = '" & Me.cboSucursalDesConsultaE.Text.Trim().Replace("'", "''") & "'"
            End If
        End If

        ' Both date bounds are inclusive.
        sSql = sSql & " And SOL.Fecha >= '" & Pub_FechayHora_Str(Me.DpFechaIni.Value, 1) & "'"
        sSql = sSql & " And SOL.Fecha <= '" & Pub_FechayHora_Str(Me.DpFechaFin.Value, 2) & "'"

        If Me.CboEstatusConsulta.Text.Trim.ToUpper() <> "TODOS" And Me.CboEstatusConsulta.Text.Trim.ToUpper() <> "TODAS" Then
            sSql = sSql & " And SOL.Estatus = '" & Me.CboEstatusConsulta.Text.Trim().Replace("'", "''") & "'"
        End If

        sSql = sSql & " And SOL.Tipo ='SOLTRA'"

        ' Every row is SOLTRA, so rows are in effect ordered by date alone.
        sSql = sSql & " Order By Fecha ,TipoMovimiento Asc "


        Return sSql

    End Function


End Class
