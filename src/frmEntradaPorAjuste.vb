' Declares part of a Windows Forms window: its text boxes, date picker, combo box and the grid
' columns it shows, plus private per-instance state such as movement identifiers, action codes, a
' SQL transaction and in-memory detail tables. The constructor builds the controls through
' InitializeComponent, and Dispose releases the designer's component container before the base
' form cleans up.
Imports Newtonsoft.Json


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEntradaPorAjuste
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and Friend
    ''' makes them reachable from anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents TxtTotSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents DpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtTotRenglones As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotArticulos As System.Windows.Forms.TextBox
    Friend WithEvents txtOcConsulta As System.Windows.Forms.TextBox
    Friend WithEvents txtMovimientoConsulta As System.Windows.Forms.TextBox
    Friend WithEvents txtTipo As System.Windows.Forms.TextBox
    Friend WithEvents CboDoctoOrigen As ComboBox
    Friend WithEvents ColRenglon As DataGridViewTextBoxColumn
    Friend WithEvents Articulo As DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As DataGridViewTextBoxColumn
    Friend WithEvents UnidadVta As DataGridViewTextBoxColumn
    Friend WithEvents Enviada As DataGridViewTextBoxColumn
    Friend WithEvents recibida As DataGridViewTextBoxColumn
    Friend WithEvents Pendiente As DataGridViewTextBoxColumn
    Friend WithEvents CostoUnitario As DataGridViewTextBoxColumn
    Friend WithEvents iva As DataGridViewTextBoxColumn
    Friend WithEvents ImpIVA As DataGridViewTextBoxColumn
    Friend WithEvents Importe As DataGridViewTextBoxColumn
    Friend WithEvents PorcDscto As DataGridViewTextBoxColumn
    Friend WithEvents Dscto As DataGridViewTextBoxColumn
    Friend WithEvents subtotal As DataGridViewTextBoxColumn
    Friend WithEvents Movimientodet As DataGridViewTextBoxColumn
    Friend WithEvents ColSuc As DataGridViewTextBoxColumn
    Friend WithEvents ColSuc1 As DataGridViewTextBoxColumn
    Friend WithEvents ColCveSuc As DataGridViewTextBoxColumn
    Friend WithEvents ColCveSuc1 As DataGridViewTextBoxColumn
    Friend WithEvents ColSucursal As DataGridViewTextBoxColumn
    Friend WithEvents ColMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColTipoGenera As DataGridViewTextBoxColumn
    Friend WithEvents ColFolioOrigen As DataGridViewTextBoxColumn
    Friend WithEvents ColTipoMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColFolioAlmacen As DataGridViewTextBoxColumn
    Friend WithEvents ColEstatus As DataGridViewTextBoxColumn
    Friend WithEvents ColFecha As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Unlike the text columns around it, this is a button column, so clicks in its cells raise
    ''' grid click events instead of opening an editor.
    ''' </summary>
    Friend WithEvents ColPoliza As DataGridViewButtonColumn
    Friend WithEvents ColProveedor As DataGridViewTextBoxColumn
    Friend WithEvents ColNombreProveedor As DataGridViewTextBoxColumn
    Friend WithEvents ColConcepto As DataGridViewTextBoxColumn
    Friend WithEvents ColRenglones As DataGridViewTextBoxColumn
    Friend WithEvents ColCantidadArt As DataGridViewTextBoxColumn
    Friend WithEvents ColSubtotal As DataGridViewTextBoxColumn
    Friend WithEvents ColImpIva As DataGridViewTextBoxColumn
    Friend WithEvents ColDescuento As DataGridViewTextBoxColumn
    Friend WithEvents ColImporte As DataGridViewTextBoxColumn
    Friend WithEvents ColFum As DataGridViewTextBoxColumn
    Friend WithEvents ColId_Usuario As DataGridViewTextBoxColumn

    Private MovimientoInv As String
    Private EstatusMovimientoInv As String
    Private NumDocto As String
    Private Movimiento As String  'Se usa para saber el movimiento entrada por ajuste
    Private iPlazo As Int32 = 0
    Private AccionMovtosInv As Int32
    Private AccionMovtosInvDet As Int32
    ''' <summary>
    ''' Held as a field rather than a local, so a single SqlTransaction object can be reached from
    ''' more than one method of the form.
    ''' </summary>
    Private Transa As SqlClient.SqlTransaction
    ''' <summary>
    ''' Both detail tables are created by field initializers, which run before the constructor body,
    ''' so they already exist and are never Nothing when InitializeComponent runs.
    ''' </summary>
    Private dtDetalleMovtosInv As System.Data.DataTable = New System.Data.DataTable("DetalleMovtosInvent")
    Private dtDetalleMovtosInvTempo As System.Data.DataTable = New System.Data.DataTable("DetalleMovtosInventTempo")
    ''' <summary>
    ''' A typed table from the dsAlmacen dataset, also created when the form instance is created.
    ''' </summary>
    Private DtMovtoAlmacen As New dsAlmacen.RptMovtosAlmacenDataTable
    Private RowTemDetalle As System.Data.DataRow
    Private rowTempCredito As System.Data.DataRow
    ''' <summary>
    ''' Both option flags start at zero for every new form.
    ''' </summary>
    Private iOpcEx1 As Integer = 0
    Private iOpcCbos As Integer = 0
    Private iSelectTab As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs even if disposing the components
        ' throws.
        Try
            ' disposing is False when called from the finalizer, where managed objects must not be
            ' touched, and components stays Nothing when the form has no non-visual components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
