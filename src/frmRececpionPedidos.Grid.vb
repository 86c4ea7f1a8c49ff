' Prepares the form's grid display and the schema of an in-memory detail table. One routine fixes
' the alignment and font of named columns in Grid. The other adds nineteen typed columns to
' dtDetalleMovtosInv. Both act on form fields: Grid, dtDetalleMovtosInv and RowTemDetalle.
Imports Guifreaks.NavigationBar
Imports System.Windows.Forms.DataVisualization.Charting
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CefSharp
Imports System.Web
Imports Newtonsoft.Json
Partial Public Class frmRececpionPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so handlers in the class can attach to these controls through Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents btnBuscaOC As System.Windows.Forms.Button
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Private WithEvents btnDesactualizar As System.Windows.Forms.Button

    ''' <summary>
    ''' Right-aligns the money and quantity columns and centres ColRenglones, ColEstatus and ColFum.
    ''' Each name must match an existing column, because Grid.Columns(name) returns Nothing for an
    ''' unknown name and setting its style then throws.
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
        ' The grid-wide default style gives Arial 8.25 to every cell whose column or row style
        ' sets no font of its own.
        Grid.DefaultCellStyle.Font = New Font("Arial", 8.25F, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Must run once, on a table with none of these columns, since adding a column name already
    ''' present raises a DuplicateNameException.
    ''' </summary>
    Sub CrearDtDetalleArticulos()
        RowTemDetalle = dtDetalleMovtosInv.NewRow
        dtDetalleMovtosInv.Columns.Add("Renglon", GetType(Integer))
        dtDetalleMovtosInv.Columns.Add("Cve_sucursal", GetType(String))
        dtDetalleMovtosInv.Columns.Add("Cve_sucursal1", GetType(String))
        dtDetalleMovtosInv.Columns.Add("Id_Sucursal", GetType(String))
        dtDetalleMovtosInv.Columns.Add("Id_Sucursal1", GetType(String))
        dtDetalleMovtosInv.Columns.Add("Articulo", GetType(String))
        dtDetalleMovtosInv.Columns.Add("Descripcion", GetType(String))
        dtDetalleMovtosInv.Columns.Add("unidadvta", GetType(String))
        dtDetalleMovtosInv.Columns.Add("enviada", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("recibida", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("pendiente", GetType(Decimal))
        ' costo through subtotal are Decimal so money amounts stay exact instead of picking up
        ' binary floating-point rounding.
        dtDetalleMovtosInv.Columns.Add("costo", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("importe", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("iva", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("impiva", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("porcdscto", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("dscto", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("subtotal", GetType(Decimal))
        ' Like every column added here, Movimiento accepts DBNull by default, so rows may leave it
        ' unset.
        dtDetalleMovtosInv.Columns.Add("Movimiento", GetType(String))

    End Sub

End Class
