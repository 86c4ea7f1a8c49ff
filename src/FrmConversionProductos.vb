' Declares the controls and form-level working state of a Windows Forms window that shows two
' article records side by side, marked by the suffixes S and E, along with grids of movement
' headers and detail lines. The fields are created by InitializeComponent in the constructor, and
' every other part of this partial class reads and writes them. A SQL transaction and in-memory
' DataTables are held at form level so that successive event handlers can share the same data and
' connection work. Dispose releases the designer container before the base form.
Imports System.Web.HttpServerUtility

Imports Newtonsoft.Json

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.ApplicationServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmConversionProductos
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses. The E
    ''' group covers the article, its classification fields, stock, sale unit, quantity choice and
    ''' cost, while the S side adds stock, cost and txtSalida.
    ''' </summary>
    Friend WithEvents TxtExistenciaS As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtNombreArticuloE As System.Windows.Forms.TextBox
    Friend WithEvents TxtArticuloE As System.Windows.Forms.TextBox
    Friend WithEvents txtFamiliaE As System.Windows.Forms.TextBox
    Friend WithEvents txtDeptoE As System.Windows.Forms.TextBox
    Friend WithEvents txtDivisionE As System.Windows.Forms.TextBox
    Friend WithEvents txtInventariableE As System.Windows.Forms.TextBox
    Friend WithEvents TxtExistenciaE As System.Windows.Forms.TextBox
    Friend WithEvents TxtUnidadVtaE As System.Windows.Forms.TextBox
    Friend WithEvents CmbCantidadE As System.Windows.Forms.ComboBox
    Friend WithEvents txtSalida As System.Windows.Forms.TextBox
    Friend WithEvents txtCostoE As System.Windows.Forms.TextBox
    Friend WithEvents txtCostoS As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Header columns come first, running from ColSucursal to ColId_Usuario. The detail columns
    ''' that follow repeat article, line, quantity and cost once with the S suffix and once with the
    ''' E suffix, then end with Movimientodet.
    ''' </summary>
    Friend WithEvents ColSucursal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTipoMovimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColEstatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColConcepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCantidadArtS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCantidadArtE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColId_Usuario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ArticuloS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RenglonS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CantidadS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostoS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ArticuloE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RenglonE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CantidadE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostoE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Movimientodet As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' These fields keep their values between event handlers for the life of the form. iPlazo,
    ''' iOpcEx1 and iOpcCbos start at zero, and the other numeric fields also default to zero.
    ''' </summary>
    Dim MovimientoSinInv As String
    Dim EstatusMovimientoInv As String
    Dim NumDocto As String
    Dim Movimiento As String
    Dim iPlazo As Integer = 0
    Dim AccionMovtosInv As Integer
    Dim AccionMovtosInvDet As Integer
    ''' <summary>
    ''' Transa is Nothing until some method assigns it, so any code that uses it must check for that
    ''' first.
    ''' </summary>
    Dim Transa As SqlClient.SqlTransaction
    ''' <summary>
    ''' Both DataTables start with no columns or rows, whereas DtMovtoConver is a typed table whose
    ''' schema comes from dsAlmacen.
    ''' </summary>
    Dim dtDetalleMovtoConverInv As New DataTable("DetalleMovtoConver")
    Dim dtDetalleMovtoConverTempo As New DataTable("DetalleMovtoConverTempo")
    Dim DtMovtoConver As New dsAlmacen.RptMovtoConverAlmacenDataTable
    Dim RowTemDetalle As DataRow
    Dim rowTempCredito As DataRow
    Dim iOpcEx1 As Integer = 0
    Dim iOpcCbos As Integer = 0
    Dim iSelectTab As Integer
    Dim iTipoOpc As Integer

    ''' <summary>
    ''' InitializeComponent must run before any other code touches the control fields, because they
    ''' stay Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the container throws. The
        ' container is released only on an explicit Dispose call and only when it exists.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
