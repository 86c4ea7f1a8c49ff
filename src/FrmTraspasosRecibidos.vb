' Declares the designer-managed controls and private working state of a Windows Forms form, and
' releases the form's component container when the form is disposed. The grid columns, combo
' boxes, text boxes, panel, labels and date picker are WithEvents fields, so handlers in this
' partial class can bind to them. They stay Nothing until the constructor's call to
' InitializeComponent creates them. The private fields hold state shared by the class's methods: a
' SQL transaction, data tables, row references and integer option flags.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTraspasosRecibidos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws, so the
        ' form's own resources are still released.
        Try
            ' Owned components are disposed only on an explicit Dispose(True), not during
            ' finalization. The Nothing check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UnidadVta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Enviada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Recibida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Pendiente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostoUnitario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpIVA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Importe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PorcDscto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dscto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents subtotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Movimientodet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboSucursalDesConsultaR As ComboBox
    Friend WithEvents CboSucursalOriConsultaR As ComboBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtMovimientoRecConsulta As TextBox
    Friend WithEvents txtMovTraEnv As TextBox
    Friend WithEvents dpFecha As DateTimePicker
    Friend WithEvents ColRSucursalOri As DataGridViewTextBoxColumn
    Friend WithEvents ColRMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColRTipoMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColRFolioAlmacen As DataGridViewTextBoxColumn
    Friend WithEvents ColRSucursalDes As DataGridViewTextBoxColumn
    Friend WithEvents colRMovimiento1 As DataGridViewTextBoxColumn
    Friend WithEvents ColRTipoMovimiento1 As DataGridViewTextBoxColumn
    Friend WithEvents ColRFolio1Almacen As DataGridViewTextBoxColumn
    Friend WithEvents ColREstatus As DataGridViewTextBoxColumn
    ''' <summary>
    ''' This is the only button column here; its cells render as clickable buttons rather than text.
    ''' </summary>
    Friend WithEvents ColRPoliza As DataGridViewButtonColumn
    Friend WithEvents ColRDoctoOrigen As DataGridViewTextBoxColumn
    Friend WithEvents ColRFolioDoctoOrigen As DataGridViewTextBoxColumn
    Friend WithEvents ColRFecha As DataGridViewTextBoxColumn
    Friend WithEvents ColRConcepto As DataGridViewTextBoxColumn
    Friend WithEvents ColRRenglones As DataGridViewTextBoxColumn
    Friend WithEvents ColRCantidadArt As DataGridViewTextBoxColumn
    Friend WithEvents ColRSubtotal As DataGridViewTextBoxColumn
    Friend WithEvents ColRImpIva As DataGridViewTextBoxColumn
    Friend WithEvents ColRImporte As DataGridViewTextBoxColumn
    Friend WithEvents ColRFum As DataGridViewTextBoxColumn
    Friend WithEvents ColRId_Usuario As DataGridViewTextBoxColumn
    Friend WithEvents ColRES As DataGridViewTextBoxColumn

    ''' <summary>
    ''' These strings start as Nothing, not as empty strings, until a method assigns them.
    ''' </summary>
    Private MovimientoInv As String, EstatusMovimientoInv As String, NumDocto As String, Movimiento As String
    Private iPlazo As Int32 = 0
    ''' <summary>
    ''' Both integers default to 0, the same starting value iPlazo is given explicitly.
    ''' </summary>
    Private AccionMovtosInv As Int32, AccionMovtosInvDet As Int32
    ''' <summary>
    ''' A class-level Dim is Private. Transa is Nothing until a transaction is begun and assigned.
    ''' </summary>
    Dim Transa As SqlTransaction
    ''' <summary>
    ''' Both tables exist from construction with no columns or rows. The constructor argument sets
    ''' each table's TableName.
    ''' </summary>
    Private dtDetalleMovtosInv As New DataTable("DetalleMovtosInvent")
    Private dtDetalleMovtosInvTempo As New DataTable("DetalleMovtosInventTempo")
    ''' <summary>
    ''' This is a typed table whose column schema comes from the dsAlmacen typed dataset.
    ''' </summary>
    Private DtMovtoAlmacen As New dsAlmacen.RptMovtosAlmacenDataTable
    Private RowTemDetalle As DataRow
    Private rowTempCredito As DataRow
    Dim iOpcEx1 As Int32 = 0
    Dim iOpcCbos As Int32 = 0
    Dim iSelectTab As Int32
    Dim iTipoOpc As Int32

    ''' <summary>
    ''' InitializeComponent must run first so the control fields are assigned before any other code
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
