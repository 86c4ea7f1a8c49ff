' Declares the controls and working state of a Windows Forms form, and creates and disposes it.
' Its grid column fields come in two parallel sets of nineteen, prefixed ColE and ColR, and each
' set has one button column for Poliza. The private fields hold data tables, a SQL transaction
' slot, option flags and filter strings, all to be filled in by other code of the class. Field
' initializers run before InitializeComponent, so the tables already exist when the designer code
' runs.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Collections.Generic
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Drawing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTraspasosTodoTipoSuc
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other code of the class attach handlers to these columns with Handles
    ''' clauses, and the designer code must assign each one before it is used.
    ''' </summary>
    Friend WithEvents ColFechaEnvio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFechaRecibe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColConcepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRenglones As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCantidadArt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSubtotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColImpIva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColImporte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColId_Usuario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColESucursalOri As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColETipoMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEFolioAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColESucursalDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEMovimiento1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColETipoMovimiento1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEFolio1Almacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEEstatus As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Unlike its neighbours, this is a button column, so its cells draw as buttons instead of
    ''' plain text.
    ''' </summary>
    Friend WithEvents ColEPoliza As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColEFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEConcepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColERenglones As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColECantidadArt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColESubtotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEImpIva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEImporte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEFum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEId_Usuario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRSucursalOri As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRTipoMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRFolioAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRSucursalDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRMovimiento1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRTipoMovimiento1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRFolio1Almacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColREstatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRPoliza As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColRFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRConcepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRRenglones As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRCantidadArt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRSubtotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRImpIva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRImporte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRFum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRId_Usuario As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The type here is written without its namespace, unlike the fields above, but it names the
    ''' same text box column class.
    ''' </summary>
    Friend WithEvents ColES As DataGridViewTextBoxColumn

#Region "Propiedades y Objetos"

    ''' <summary>
    ''' These strings start as Nothing, not empty, until some method assigns them.
    ''' </summary>
    Dim MovimientoInv As String
    Dim EstatusMovimientoInv As String
    Dim NumDocto As String
    Dim Movimiento As String

    ''' <summary>
    ''' Explicitly zero, which is also the Integer default, so code that reads it before any
    ''' assignment sees 0.
    ''' </summary>
    Dim iPlazo As Integer = 0
    Dim AccionMovtosInv, AccionMovtosInvDet As Integer

    ''' <summary>
    ''' Stays Nothing until a transaction is begun on a connection, and any command enlisted in it
    ''' must use that same connection.
    ''' </summary>
    Dim Transa As SqlTransaction

    ''' <summary>
    ''' Both tables are created empty and without columns, and their names only label them inside a
    ''' DataSet or in output.
    ''' </summary>
    Dim dtDetalleMovtosInv As New DataTable("DetalleMovtosInvent")
    Dim dtDetalleMovtosInvTempo As New DataTable("DetalleMovtosInventTempo")
    ''' <summary>
    ''' Typed table from the dsAlmacen dataset, so its columns are fixed by that schema.
    ''' </summary>
    Dim DtMovtoAlmacen As New dsAlmacen.RptMovtosAlmacenDataTable

    Dim RowTemDetalle, rowTempCredito As DataRow

    Dim iOpcEx1 As Integer = 0
    Dim iOpcCbos As Integer = 0
    Dim iSelectTab As Integer
    Dim iTipoOpc As Integer
    ''' <summary>
    ''' Fixed RGB color, built once per form instance.
    ''' </summary>
    Dim ColorTabSeleccionado As Color = Color.FromArgb(255, 108, 0)
    Dim sOrigen, sDestino, sEstatus, sTipoMovto As String

#End Region

    ''' <summary>
    ''' VB runs the field initializers above after the base constructor and before this body, so
    ''' InitializeComponent can already rely on the DataTables.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Form release its handle even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed components are
            ' left alone, and components is Nothing when the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
