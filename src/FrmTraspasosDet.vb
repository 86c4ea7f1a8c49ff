' Partial half of a Windows Forms form that declares its controls, a set of grid text columns and
' the private state the form works with, and handles construction and disposal; the constructor
' must run InitializeComponent first so that the WithEvents fields hold controls before any
' handler uses them, and Dispose releases the designer's component container before handing off to
' the base form.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTraspasosDet
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SSTab As TabControl
    Friend WithEvents FrameAcciones As GroupBox
    Friend WithEvents gpoEnv As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cboDestino As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cboSucursalDesConsultaE As ComboBox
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
    Friend WithEvents Button1 As Button
    Friend WithEvents txtSucDestino As TextBox
    Friend WithEvents txtSucOrigen As TextBox
    Friend WithEvents CmdCancela As Button
    Friend WithEvents CmdAceptar As Button
    Friend WithEvents cmdRegresar As Button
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
    Friend WithEvents chkTodas As CheckBox

    ''' <summary>
    ''' Fields declared with Dim at class level are private to this form; the strings start as
    ''' Nothing and the integers as 0 until code assigns them.
    ''' </summary>
    Dim MovimientoInv As String
    Dim sId_SucursalO As String
    Dim sId_SucursalD As String
    Dim sTipo As String
    Dim EstatusMovimientoInv As String
    Dim NumDocto As String
    Dim Movimiento As String
    Dim sTipoMovto As String
    Dim iPlazo As Integer = 0
    Dim AccionMovtosInv As Integer
    Dim AccionMovtosInvDet As Integer

    ''' <summary>
    ''' Holds no transaction until one is assigned, so code using it must check for Nothing first.
    ''' </summary>
    Dim Transa As SqlClient.SqlTransaction
    ''' <summary>
    ''' Each form instance builds its own named tables here, so separate instances never share
    ''' detail rows.
    ''' </summary>
    Dim dtDetalleMovtosInv As DataTable = New DataTable("DetalleMovtosInvent")
    Dim dtDetalleMovtosInvTempo As DataTable = New DataTable("DetalleMovtosInventTempo")
    ''' <summary>
    ''' A fresh typed table from the dsAlmacen dataset is created per instance and starts with no
    ''' rows.
    ''' </summary>
    Dim DtMovtoAlmacen As dsAlmacen.RptMovtosAlmacenDataTable = New dsAlmacen.RptMovtosAlmacenDataTable
    Dim RowTemDetalle As DataRow
    Dim rowTempCredito As DataRow
    Dim iOpcEx1 As Integer = 0
    Dim iOpcCbos As Integer = 0
    Dim iSelectTab As Integer
    Dim iTipoOpc As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar reemplazos de Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' container throws.
        Try
            ' The container is touched only on an explicit Dispose call, not from finalization,
            ' and only when it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
