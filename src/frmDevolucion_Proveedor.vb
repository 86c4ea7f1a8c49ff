' Windows Forms form that keeps shared state in fields (status and movement strings, action codes,
' a SQL transaction, data tables and rows) and releases its component container when disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDevolucion_Proveedor
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private EstatusDevPro As String
    Private MovimientoDevPro As String
    Private AccionDevoluciones As Integer
    Private AccionDevolucionesDet As Integer
    Private Transa As SqlClient.SqlTransaction
    ''' <summary>
    ''' Created empty together with the form instance, so it is never Nothing.
    ''' </summary>
    Private dtDetalleDevolucion As New DataTable("DetalleDevolucion")
    Private DtMovtoAlmacen As New dsAlmacen.RptMovtosAlmacenDataTable
    Private RowTemDetalle As DataRow
    Private rowTempCredito As DataRow
    ''' <summary>
    ''' Both integer options start at zero for each new form.
    ''' </summary>
    Private iOpGpoCredito As Int32 = 0
    Private iOpcEx1 As Int32 = 0
    Private iSelectTab As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not during finalization. The
            ' container may also be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
