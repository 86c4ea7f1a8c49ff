' Declares the state shared by the form's methods (a SQL transaction, a detail DataTable with its
' rows, Excel interop objects, and integer option flags) and disposes the designer's component
' container along with the form.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmInvFisicos
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on explicit disposal; the container is Nothing when the
            ' designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Dim InvMovimiento As String
    Dim iEstatusInvFisico As String
    Dim iPlazo As Integer = 0
    Dim AccionInvFisico As Integer
    Dim AccionInvFisicoDet As Integer
    Private Transa As SqlTransaction
    ''' <summary>
    ''' The table is created empty along with the form, named dtDetalleInvFisico.
    ''' </summary>
    Private dtDetalleInvFisico As New DataTable("dtDetalleInvFisico")
    Private RowTemDetalle As DataRow
    Private rowTempCredito As DataRow

    Dim iOpGpoCredito As Integer = 0
    Dim iOpcEx1 As Integer = 0
    Dim iOpcCbos As Integer = 0
    Dim iSelectTab As Integer 'Pestaña elegida


    Dim XlApp As Excel.Application
    Dim xlWorkBook As Excel.Workbook
    Dim xlWorkSheet As Excel.Worksheet
    Dim TxtDirectorio As String
    Dim Control As Integer = 0
    Dim NomHoja As String = ""

    ''' <summary>
    ''' InitializeComponent must run first so the designer's controls exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
