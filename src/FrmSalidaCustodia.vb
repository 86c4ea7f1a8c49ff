' Declares the controls, grid columns and private state of a Windows Forms window, builds its
' controls in the constructor and frees its component container when disposed. The private fields
' hold movement strings, integer action and option codes, one SQL transaction and in-memory data
' tables that the form's methods share.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSalidaCustodia
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the form's methods handle these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents TxtExistencia As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnBuscaRecibe As Button
    Friend WithEvents txtId_Recibe As TextBox
    Friend WithEvents txtNomRecibe As TextBox
    Friend WithEvents BtnBuscaEntrega As Button
    Friend WithEvents TxtId_Entrega As TextBox
    Friend WithEvents TxtNomEntrega As TextBox
    Friend WithEvents ColRenglon As DataGridViewTextBoxColumn
    Friend WithEvents Articulo As DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As DataGridViewTextBoxColumn
    Friend WithEvents UnidadOperacion As DataGridViewTextBoxColumn
    Friend WithEvents Cantidad As DataGridViewTextBoxColumn
    Friend WithEvents Movimientodet As DataGridViewTextBoxColumn
    Friend WithEvents ColSucursal As DataGridViewTextBoxColumn
    Friend WithEvents ColMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColTipoMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents ColFolio As DataGridViewTextBoxColumn
    Friend WithEvents ColEstatus As DataGridViewTextBoxColumn
    Friend WithEvents ColFecha As DataGridViewTextBoxColumn
    Friend WithEvents ColConcepto As DataGridViewTextBoxColumn
    Friend WithEvents ColRenglones As DataGridViewTextBoxColumn
    Friend WithEvents ColCantidadArt As DataGridViewTextBoxColumn
    Friend WithEvents ColRecibe As DataGridViewTextBoxColumn
    Friend WithEvents ColEntrega As DataGridViewTextBoxColumn
    Friend WithEvents ColFum As DataGridViewTextBoxColumn
    Friend WithEvents ColId_Usuario As DataGridViewTextBoxColumn

#Region "Declaraciones de Variables"

    Private MovimientoSinInv As String
    Private EstatusMovimientoSinInv As String
    Private NumDocto As String
    Private Movimiento As String
    ''' <summary>
    ''' Integer fields already default to 0, so these initializers only make the starting value
    ''' explicit.
    ''' </summary>
    Private iPlazo As Integer = 0
    Private AccionMovtosInv As Integer
    Private AccionMovtosInvDet As Integer
    ''' <summary>
    ''' Kept at form level so several methods can run commands inside one transaction, and each
    ''' SqlCommand that uses it must use the transaction's own connection.
    ''' </summary>
    Private Transa As SqlTransaction

    ''' <summary>
    ''' One table of each kind per form instance, and the names become each TableName, which must
    ''' differ if both join one DataSet.
    ''' </summary>
    Dim dtDetalleMovtosSinInv As New DataTable("DetalleMovtosSinInv")
    Dim dtDetalleMovtosSinInvTempo As New DataTable("DetalleMovtosSinInvTempo")
    Private DtMovtoSinInv As New dsAlmacen.RptMovtosAlmacenDataTable
    Private RowTemDetalle As DataRow

    Private rowTempCredito As DataRow
    Private iOpcEx1 As Integer = 0
    Private iOpcCbos As Integer = 0
    Private iSelectTab As Integer
    Private iTipoOpc As Integer
#End Region

    ''' <summary>
    ''' InitializeComponent runs before anything else so the controls exist before any other member
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if freeing the components throws.
        Try
            ' When disposing is False, managed components are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
