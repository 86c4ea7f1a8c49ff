' A Windows Forms form class that declares its controls and grid columns as WithEvents fields,
' including a DataGridView named GridArti and several filter check boxes, along with per-instance
' state for one order: strings, a Date, an Integer and a typed DataTable. The constructor runs
' InitializeComponent before anything else, and the Dispose override frees the component container
' before the base form is disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPedidosServicioTaller
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, methods declared with Handles on them are wired up when
    ''' a control is assigned to the field. Friend access lets other code in the same assembly reach
    ''' them.
    ''' </summary>
    Friend WithEvents chk_EsPropiaFiltro As CheckBox
    Friend WithEvents ChkFP As CheckBox
    Friend WithEvents ChkFC As CheckBox
    Friend WithEvents ChkSF As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label61 As Label
    ''' <summary>
    ''' The grid columns are fields in their own right, so code can refer to a column object by name
    ''' instead of by index.
    ''' </summary>
    Friend WithEvents ColServicio As DataGridViewTextBoxColumn
    Friend WithEvents ColPedido As DataGridViewTextBoxColumn
    Friend WithEvents ColActualizar As DataGridViewButtonColumn
    Friend WithEvents Empresa As DataGridViewTextBoxColumn
    Friend WithEvents Almacen As DataGridViewTextBoxColumn
    Friend WithEvents Fecha As DataGridViewTextBoxColumn
    Friend WithEvents ColTipo As DataGridViewTextBoxColumn
    Friend WithEvents Autorizacion As DataGridViewButtonColumn
    Friend WithEvents CodDWH As DataGridViewTextBoxColumn
    Friend WithEvents Estatus As DataGridViewTextBoxColumn
    Friend WithEvents NumArti As DataGridViewTextBoxColumn
    Friend WithEvents Cantidad As DataGridViewTextBoxColumn
    Friend WithEvents TotalCosto As DataGridViewTextBoxColumn
    Friend WithEvents ColTotalPrecioVenta As DataGridViewTextBoxColumn
    Friend WithEvents Concepto As DataGridViewTextBoxColumn
    Friend WithEvents ColMecanico As DataGridViewTextBoxColumn
    Friend WithEvents ColSolicita As DataGridViewTextBoxColumn
    Friend WithEvents ColFum As DataGridViewTextBoxColumn
    Friend WithEvents ColUsuario As DataGridViewTextBoxColumn
    Friend WithEvents GridArti As DataGridView
    Friend WithEvents Ren As DataGridViewTextBoxColumn
    Friend WithEvents Factura As DataGridViewTextBoxColumn
    Friend WithEvents ColCotizacion As DataGridViewTextBoxColumn
    Friend WithEvents ColArticulo As DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As DataGridViewTextBoxColumn
    Friend WithEvents ColCantidad As DataGridViewTextBoxColumn
    Friend WithEvents ColCosto As DataGridViewTextBoxColumn
    Friend WithEvents ColPrecioVta As DataGridViewTextBoxColumn
    Friend WithEvents ColRecibida As DataGridViewTextBoxColumn
    Friend WithEvents ColPendiente As DataGridViewTextBoxColumn
    Friend WithEvents ColDevuelta As DataGridViewTextBoxColumn
    Friend WithEvents ColImporteCosto As DataGridViewTextBoxColumn
    Friend WithEvents ColImportePrecioVenta As DataGridViewTextBoxColumn
    Friend WithEvents ColIva1 As DataGridViewTextBoxColumn
    Friend WithEvents ColImpuestoCosto As DataGridViewTextBoxColumn
    Friend WithEvents ColImpuestoPrecioVenta As DataGridViewTextBoxColumn
    Friend WithEvents ColSubtotalCosto As DataGridViewTextBoxColumn
    Friend WithEvents ColSubtotalPrecioVenta As DataGridViewTextBoxColumn

    ''' <summary>
    ''' A class-level Dim is Private. Each form instance keeps its own copy of these values.
    ''' </summary>
    Dim sPedido As String
    Dim sEmpresa As String
    Dim sSucursal As String
    Dim TipoPedido As String
    Dim EstatusPedido As String
    Dim FechaPedido As Date
    Dim EstatusConfirmoPedido As String
    Dim EstatusImpresion As String
    ''' <summary>
    ''' This stays 0 until it is assigned, and the Date field stays at Date.MinValue until then.
    ''' </summary>
    Dim CodDwhPedido As Integer
    Dim EstatusPedidoSolicitud As String
    Dim ConfirmoPedidoSolicitud As String

    ''' <summary>
    ''' Each instance creates its own typed table, so every form starts with an empty table that is
    ''' not shared with others.
    ''' </summary>
    Private dtTempPedidosAlmacen As New dsAlmacen.dtPedidosAlmacenDataTable
    Dim rowTemp As DataRow
    ''' <summary>
    ''' Because it is Shared, one value is shared by every open instance of this form, and a change
    ''' made through any instance is seen by all of them.
    ''' </summary>
    Private Shared iChange As Integer
    Dim ProveedorPedido As String

    ''' <summary>
    ''' Controls and columns are Nothing until InitializeComponent runs, so any setup code must come
    ''' after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs if disposing the components
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization and the managed components
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
