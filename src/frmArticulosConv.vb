' Declares the state of a Windows Forms form: labels, buttons, combo boxes, text boxes, two group
' boxes, a panel, a tab control, a DataGridView with typed columns and a Crystal Reports document,
' plus private fields for the current movement, its status, detail tables and mode flags. The
' control fields are declared WithEvents so that handlers in the class can attach with Handles
' clauses. The constructor builds the controls, and Dispose releases the designer's component
' container before the base form cleans up.
Imports System.Data.SqlClient
Imports calvaTix.frmConsulta


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmArticulosConv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first so that each WithEvents control field is assigned before
    ''' any other code or event handler uses it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs if releasing the component
        ' container throws.
        Try
            ' Managed components are released only when disposing is True, which means an explicit
            ' Dispose call and not finalization. The Nothing check covers a form whose designer
            ' never created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared with Dim at class level, so the field is Private and only this form can reach it.
    ''' WithEvents still lets the class handle the report's events.
    ''' </summary>
    Dim WithEvents Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Friend WithEvents Label47 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents CboEstatusConsulta As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmdRefrescar As Button
    Friend WithEvents Grid As DataGridView
    Friend WithEvents SSTab As TabControl
    Friend WithEvents cmdModificar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents CmdCancela As Button
    Friend WithEvents CmdAceptar As Button
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdConsultar As Button
    Friend WithEvents FrameAcciones As GroupBox
    Friend WithEvents gpoEnv As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cboDestino As ComboBox
    Friend WithEvents txtPedida As TextBox
    Friend WithEvents txtDisponible As TextBox
    Friend WithEvents TxtExistencia As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents btnDesactualizar As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtCostoMin As TextBox
    Friend WithEvents txtCostoMax As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cboSucursalDesConsultaE As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents ColSucursalOri As DataGridViewTextBoxColumn
    Friend WithEvents ColMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColTipoMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColFolioAlmacen As DataGridViewTextBoxColumn
    Friend WithEvents ColEstatus As DataGridViewTextBoxColumn
    ''' <summary>
    ''' ColPoliza is a button column, so clicks on it arrive through the grid's cell click events
    ''' rather than as editable cell text.
    ''' </summary>
    Friend WithEvents ColPoliza As DataGridViewButtonColumn
    Friend WithEvents ColDoctoOrigen As DataGridViewTextBoxColumn
    Friend WithEvents ColFolioDoctoOrigen As DataGridViewTextBoxColumn
    Friend WithEvents ColFecha As DataGridViewTextBoxColumn
    Friend WithEvents ColConcepto As DataGridViewTextBoxColumn
    Friend WithEvents ColRenglones As DataGridViewTextBoxColumn
    Friend WithEvents ColCantidadArt As DataGridViewTextBoxColumn
    Friend WithEvents ColSubtotal As DataGridViewTextBoxColumn
    Friend WithEvents ColImpIva As DataGridViewTextBoxColumn
    Friend WithEvents ColImporte As DataGridViewTextBoxColumn
    Friend WithEvents ColFum As DataGridViewTextBoxColumn
    Friend WithEvents ColId_Usuario As DataGridViewTextBoxColumn
    Friend WithEvents ColES As DataGridViewTextBoxColumn
    Friend WithEvents CmdProdducion As Button
    Friend WithEvents ColRenglon As DataGridViewTextBoxColumn
    Friend WithEvents Articulo As DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As DataGridViewTextBoxColumn
    Friend WithEvents UnidadVta As DataGridViewTextBoxColumn
    Friend WithEvents Solicitada As DataGridViewTextBoxColumn
    Friend WithEvents Enviada As DataGridViewTextBoxColumn
    Friend WithEvents Recibida As DataGridViewTextBoxColumn
    Friend WithEvents Pendiente As DataGridViewTextBoxColumn
    Friend WithEvents CostoUnitario As DataGridViewTextBoxColumn
    Friend WithEvents iva As DataGridViewTextBoxColumn
    Friend WithEvents ImpIVA As DataGridViewTextBoxColumn
    Friend WithEvents Importe As DataGridViewTextBoxColumn
    Friend WithEvents PorcDscto As DataGridViewTextBoxColumn
    Friend WithEvents Dscto As DataGridViewTextBoxColumn
    Friend WithEvents subtotal As DataGridViewTextBoxColumn
    Friend WithEvents Movimientodet As DataGridViewTextBoxColumn

    Private MovimientoInv As String
    Private EstatusMovimientoInv As String
    Private NumDocto As String
    Private Disponible As Double
    Private Movimiento As String
    ''' <summary>
    ''' iPlazo is set to zero explicitly. The other Integer fields also start at zero because that
    ''' is their default.
    ''' </summary>
    Private iPlazo As Integer = 0
    Private AccionMovtosInv As Integer
    Private iRenglon As Integer
    Private AccionMovtosInvDet As Integer
    ''' <summary>
    ''' Transa is shared across methods. Any command that joins it must use the same connection, and
    ''' the transaction must be committed or rolled back before that connection closes.
    ''' </summary>
    Private Transa As SqlTransaction
    ''' <summary>
    ''' Both detail tables are created together with the form, so they are never Nothing. Their
    ''' names are fixed strings given at construction.
    ''' </summary>
    Private dtDetalleMovtosInv As New DataTable("DetalleMovtosInvent")
    Private dtDetalleMovtosInvTempo As New DataTable("DetalleMovtosInventTempo")
    ''' <summary>
    ''' A typed table from the dsAlmacen dataset, also allocated with the form, so it starts empty
    ''' rather than as Nothing.
    ''' </summary>
    Private DtMovtoAlmacen As New dsAlmacen.RptMovtosAlmacenDataTable
    ''' <summary>
    ''' RowTemDetalle and rowTempCredito stay Nothing until assigned, so reading their members
    ''' before that raises a NullReferenceException.
    ''' </summary>
    Private RowTemDetalle As DataRow
    Private rowTempCredito As DataRow
    ''' <summary>
    ''' iOpcEx1 and iOpcCbos start at zero, so any check on them sees zero until code changes them.
    ''' </summary>
    Private iOpcEx1 As Integer = 0
    Private iOpcCbos As Integer = 0
    Private iSelectTab As Integer
    Private iTipoOpc As Integer
End Class
