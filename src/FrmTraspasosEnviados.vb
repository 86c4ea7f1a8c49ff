' Declares a Windows Forms window with a tab control, filter combo boxes, quantity, cost and date
' text fields, action buttons and a grid with two sets of text columns plus one button column. It
' also holds form-level state: a SQL transaction handle, two detail DataTables, a typed report
' table, row references and integer option flags. The constructor builds the controls through
' InitializeComponent. Dispose releases the designer's component container before handing off to
' the base form.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTraspasosEnviados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The WithEvents control fields below stay Nothing until InitializeComponent assigns them, so
    ''' no control may be touched before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form's Dispose run even when releasing the components
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' not touched then. The container is Nothing when no designer component needing
            ' cleanup was created.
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
    ''' WithEvents lets procedures bind to these controls' events with Handles clauses, and
    ''' reassigning a field moves those bindings to the new control.
    ''' </summary>
    Friend WithEvents CboEstatusConsulta As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GridEnviados As System.Windows.Forms.DataGridView
    Friend WithEvents SSTab As System.Windows.Forms.TabControl
    Friend WithEvents CmdSalir As System.Windows.Forms.Button
    Friend WithEvents FrameAcciones As System.Windows.Forms.GroupBox
    Friend WithEvents gpoEnv As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboDestino As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboSucursalDesConsultaE As System.Windows.Forms.ComboBox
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
    Friend WithEvents gpoRec As GroupBox
    Friend WithEvents Label18 As Label
    Friend WithEvents dpFecha1 As DateTimePicker
    Friend WithEvents txtFolio1 As TextBox
    Friend WithEvents txtTipo1 As TextBox
    Friend WithEvents txtMovimiento1 As TextBox
    Friend WithEvents ColRenglon As DataGridViewTextBoxColumn
    Friend WithEvents Articulo As DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As DataGridViewTextBoxColumn
    Friend WithEvents UnidadVta As DataGridViewTextBoxColumn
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
    Friend WithEvents ColESucursalOri As DataGridViewTextBoxColumn
    Friend WithEvents ColEMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColETipoMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColEFolioAlmacen As DataGridViewTextBoxColumn
    Friend WithEvents ColESucursalDes As DataGridViewTextBoxColumn
    Friend WithEvents colEMovimiento1 As DataGridViewTextBoxColumn
    Friend WithEvents ColETipoMovimiento1 As DataGridViewTextBoxColumn
    Friend WithEvents ColEFolio1Almacen As DataGridViewTextBoxColumn
    Friend WithEvents ColEEstatus As DataGridViewTextBoxColumn
    ''' <summary>
    ''' As a DataGridViewButtonColumn, its cells draw as buttons, and clicks on them reach the
    ''' grid's cell click events rather than being edited as text.
    ''' </summary>
    Friend WithEvents ColEPoliza As DataGridViewButtonColumn
    Friend WithEvents ColEFecha As DataGridViewTextBoxColumn
    Friend WithEvents ColEConcepto As DataGridViewTextBoxColumn
    Friend WithEvents ColERenglones As DataGridViewTextBoxColumn
    Friend WithEvents ColECantidadArt As DataGridViewTextBoxColumn
    Friend WithEvents ColESubtotal As DataGridViewTextBoxColumn
    Friend WithEvents ColEImpIva As DataGridViewTextBoxColumn
    Friend WithEvents ColEImporte As DataGridViewTextBoxColumn
    Friend WithEvents ColEFum As DataGridViewTextBoxColumn
    Friend WithEvents ColEId_Usuario As DataGridViewTextBoxColumn
    Friend WithEvents ColEES As DataGridViewTextBoxColumn

#Region "Declaraciones"
    Dim MovimientoInv As String
    Dim EstatusMovimientoInv As String
    Dim NumDocto As String
    Dim Movimiento As String
    Dim sTipoMovto As String
    ''' <summary>
    ''' Integer fields without an initializer already start at 0, so the explicit zeros here and on
    ''' the option flags match the defaults given to AccionMovtosInv, iSelectTab and iTipoOpc.
    ''' </summary>
    Dim iPlazo As Integer = 0
    Dim AccionMovtosInv As Integer
    Dim AccionMovtosInvDet As Integer
    ''' <summary>
    ''' A SqlTransaction is bound to one open connection, and every command run under it must have
    ''' its Transaction set to this object.
    ''' </summary>
    Dim Transa As SqlTransaction
    ''' <summary>
    ''' Both tables are created with the form, so they are never Nothing. The strings only set each
    ''' TableName and leave the tables without columns.
    ''' </summary>
    Dim dtDetalleMovtosInv As New DataTable("DetalleMovtosInvent")
    Dim dtDetalleMovtosInvTempo As New DataTable("DetalleMovtosInventTempo")
    ''' <summary>
    ''' An empty instance of the typed table from the dsAlmacen dataset, so its columns are already
    ''' defined by that dataset's schema.
    ''' </summary>
    Dim DtMovtoAlmacen As New dsAlmacen.RptMovtosAlmacenDataTable
    ''' <summary>
    ''' These only hold references to DataRow objects, start as Nothing, and must be assigned before
    ''' any member is read through them.
    ''' </summary>
    Dim RowTemDetalle As DataRow
    Dim rowTempCredito As DataRow

    Dim iOpcEx1 As Integer = 0
    Dim iOpcCbos As Integer = 0
    Dim iSelectTab As Integer

    Dim iTipoOpc As Integer
#End Region
End Class
