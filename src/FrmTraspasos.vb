' Declares the controls and working state of a Windows Forms form that shows inventory movement
' records. The movement grids get two parallel column sets, prefixed R and E, each with origin and
' destination branch, movement, type, folio, status, a button column, date, concept, line count,
' quantity, subtotal, tax, amount, timestamp and user. Two radio buttons choose between with and
' without carta porte. The fields hold data tables, a SQL transaction and integer and string
' selections, all private to the form instance. The constructor calls InitializeComponent, and
' Dispose releases the component container.
Imports calvaTix.lib_r.ArchivosAzure
Imports calvaTix.lib_q
Imports Azure.Storage.Blobs
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTraspasos
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These unprefixed columns carry general movement data plus the CFDI transfer movement and XML
    ''' fields; the WithEvents declaration lets handlers attach to each column object.
    ''' </summary>
    Friend WithEvents ColFecha As System.Windows.Forms.DataGridViewTextBoxColumn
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
    ''' <summary>
    ''' The R-prefixed set pairs each field of an origin movement (branch, movement, type, folio)
    ''' with its destination counterpart, marked by the suffix 1.
    ''' </summary>
    Friend WithEvents ColRSucursalOri As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRTipoMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRFolioAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRSucursalDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRMovimiento1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRTipoMovimiento1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRFolio1Almacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColREstatus As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A button column rather than a text column, so its cells render as clickable buttons;
    ''' ColEPoliza and ColCFDI_XML follow the same pattern.
    ''' </summary>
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
    Friend WithEvents ColES As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Grouping both radio buttons in GroupBox1 makes them mutually exclusive, so only one carta
    ''' porte choice is checked at a time.
    ''' </summary>
    Friend WithEvents rbSinCartaPorte As System.Windows.Forms.RadioButton
    Friend WithEvents rbConCartaPorte As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The E-prefixed set mirrors the R-prefixed set column for column, with the same
    ''' origin/destination pairing and the same button column for the poliza.
    ''' </summary>
    Friend WithEvents ColESucursalOri As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColETipoMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEFolioAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColESucursalDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEMovimiento1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColETipoMovimiento1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEFolio1Almacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEEstatus As System.Windows.Forms.DataGridViewTextBoxColumn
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
    Friend WithEvents ColEntradaSalida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColMovimiento_CFDI_Traslado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCFDI_XML As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColXMLTraslado As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Three string fields declared in one statement; each starts as Nothing until assigned.
    ''' </summary>
    Private MovimientoInv, EstatusMovimientoInv, NumDocto As String
    Private Movimiento As String

    ''' <summary>
    ''' Integer fields written with an initializer start at 0, the same as their default, so reading
    ''' them before assignment yields 0.
    ''' </summary>
    Dim iPlazo As Integer = 0
    Private AccionMovtosInv As Integer
    Private AccionMovtosInvDet As Integer
    ''' <summary>
    ''' A single transaction field held at form level, so one SqlTransaction object can be shared
    ''' across the form's database calls instead of living in one method.
    ''' </summary>
    Private Transa As SqlTransaction

    ''' <summary>
    ''' Each DataTable gets an internal name in its constructor, which identifies it inside a
    ''' DataSet or when serialized.
    ''' </summary>
    Private dtDetalleMovtosInv As New DataTable("DetalleMovtosInvent") 'Tabla para obtener los resultados
    Private dtDetalleMovtosInvTempo As New DataTable("DetalleMovtosInventTempo") 'Tabla para obtener los resultados temporal
    ''' <summary>
    ''' A strongly typed table from the dsAlmacen dataset, so its columns are fixed by that schema
    ''' rather than added at run time.
    ''' </summary>
    Private DtMovtoAlmacen As New dsAlmacen.RptMovtosAlmacenDataTable
    Private RowTemDetalle As DataRow
    Private rowTempCredito As DataRow
    Dim iOpcEx1 As Integer = 0
    Dim iOpcCbos As Integer = 0
    Dim iSelectTab As Integer
    Dim iTipoOpc As Integer
    ''' <summary>
    ''' ARGB built from red 255, green 108, blue 0 with full opacity, an orange tone.
    ''' </summary>
    Private ColorTabSeleccionado As Color = Color.FromArgb(255, 108, 0)
    Dim sOrigen As String
    Dim sDestino As String
    Dim sEstatus As String
    Dim sTipoMovto As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' The container is released only on an explicit dispose, not from a finalizer, and
            ' only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
