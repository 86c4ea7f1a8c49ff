' Holds construction, disposal and form-wide state for the order form, including a SQL
' transaction, two data tables and time spans that the rest of the partial class can share. The
' constructor must run InitializeComponent before any control is used.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Web
Imports Newtonsoft.Json

Imports Azure.Storage
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models

Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOrdenReparto
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Dim AccionOSDet As Integer
    Dim Transa As SqlTransaction
    Dim dtDetallePedidoMO As New DataTable("DetallePedidoMO")
    Dim dtOrdenServicio As New dsAlmacen.dtOrdenRepartoDataTable

    Dim sEmpresa As String

    Dim iOpcEx1 As Integer = 0

    Dim iSelRow As Integer

    ''' <summary>
    ''' All three TimeSpan fields start at zero until code assigns them.
    ''' </summary>
    Dim hrIni As TimeSpan, hrFin As TimeSpan, nHrsMO As TimeSpan

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if releasing the
        ' designer components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
