' Holds the declarations behind an order-reception form: the text boxes and date pickers for the
' header and totals, the grid columns for the detail lines and for a list of inventory movements,
' and the private state shared by the form's methods. That state is an inventory-movement key and
' status, action codes, a SQL transaction and working data tables. The constructor builds the
' controls through InitializeComponent. Dispose releases the designer's component container before
' the base form tears down.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRececpionPedidos
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses bind to these controls, and assigning
    ''' a new instance to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents TxtTotSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents DpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtTotRenglones As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotArticulos As System.Windows.Forms.TextBox
    Friend WithEvents txtFolioOrigen As System.Windows.Forms.TextBox
    Friend WithEvents txtOcConsulta As System.Windows.Forms.TextBox
    Friend WithEvents txtMovimientoConsulta As System.Windows.Forms.TextBox
    Friend WithEvents txtTipo As System.Windows.Forms.TextBox
    Friend WithEvents CboDoctoOrigen As System.Windows.Forms.ComboBox
    Friend WithEvents dpFechaDoctoOrigen As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These columns define the detail grid's layout, and the grid's columns collection can also
    ''' look them up by their Name.
    ''' </summary>
    Friend WithEvents ColRenglon As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Articulo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UnidadVta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Enviada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents recibida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pendiente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostoUnitario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpIVA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Importe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PorcDscto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dscto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents subtotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Movimientodet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSuc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSuc1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCveSuc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCveSuc1 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A check box column holds a checked state per cell rather than text, so code reading it gets
    ''' a Boolean-like value, or Nothing if the cell was never set.
    ''' </summary>
    Friend WithEvents ColTieneBackOrder As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColSucursal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTipoGenera As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFolioOrigen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTipoMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFolioAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEstatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A button column raises no Click event of its own; presses reach the owning grid as
    ''' CellContentClick or CellClick with this column's index.
    ''' </summary>
    Friend WithEvents ColPoliza As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColProveedor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColNombreProveedor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColConcepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRenglones As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCantidadArt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSubtotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColImpIva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColDescuento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColImporte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColId_Usuario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabBackOrder As System.Windows.Forms.TabPage

    ''' <summary>
    ''' Form-level state, kept between event handlers; the string fields start as Nothing until
    ''' assigned.
    ''' </summary>
    Private MovimientoInv As String
    Private EstatusMovimientoInv As String
    Private NumDocto As String
    Private Movimiento As String
    Private iPlazo As Integer = 0
    Private AccionMovtosInv, AccionMovtosInvDet As Integer
    ''' <summary>
    ''' A SqlTransaction only covers commands that are created on its connection and given this
    ''' transaction, and it is left open until committed or rolled back.
    ''' </summary>
    Private Transa As SqlClient.SqlTransaction
    ''' <summary>
    ''' Each table is created empty with a fixed TableName, and has no columns until code adds them.
    ''' </summary>
    Private dtDetalleMovtosInv As DataTable = New DataTable("DetalleMovtosInvent")
    Private dtDetalleMovtosInvTempo As DataTable = New DataTable("DetalleMovtosInventTempo")
    ''' <summary>
    ''' Typed table from the dsAlmacen dataset; its columns come from the dataset schema.
    ''' </summary>
    Private DtMovtoAlmacen As New dsAlmacen.RptMovtosAlmacenDataTable
    ''' <summary>
    ''' Both row references stay Nothing until a row is assigned, so code must check them before
    ''' use.
    ''' </summary>
    Private RowTemDetalle As DataRow
    Private rowTempCredito As DataRow
    ''' <summary>
    ''' Integer flags starting at 0; iSelectTab gets the Integer default of 0 as well.
    ''' </summary>
    Private iOpcEx1 As Integer = 0
    Private iOpcCbos As Integer = 0
    Private iSelectTab As Integer

    ''' <summary>
    ''' InitializeComponent must run first so every control field above is created before other code
    ''' touches it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the components
        ' throws. When disposing is False, as from a finalizer, the managed components are left
        ' alone.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
