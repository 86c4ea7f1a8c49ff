' Declares the controls and grid columns for a fuel-related Windows Forms form, along with two
' form-level fields that hold working state for the form's methods.
Imports System.Data.SqlClient
Imports WinFormAnimation
Imports Lib_Tools_eNet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmGasolinas
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach through Handles clauses, and assigning a new control
    ''' to a field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents btn_Exportar As Button
    ''' <summary>
    ''' Button columns raise no click event of their own; their clicks reach code through the grid's
    ''' CellContentClick, so handlers must check the column index.
    ''' </summary>
    Friend WithEvents Eliminar As DataGridViewButtonColumn
    Friend WithEvents renglon As DataGridViewTextBoxColumn
    Friend WithEvents articulo As DataGridViewTextBoxColumn
    Friend WithEvents Fecha As DataGridViewTextBoxColumn
    Friend WithEvents concepto As DataGridViewTextBoxColumn
    Friend WithEvents cantidad As DataGridViewTextBoxColumn
    Friend WithEvents Subtotal As DataGridViewTextBoxColumn
    Friend WithEvents impuestos As DataGridViewTextBoxColumn
    Friend WithEvents retenciones As DataGridViewTextBoxColumn
    Friend WithEvents Total As DataGridViewTextBoxColumn
    Friend WithEvents iva As DataGridViewTextBoxColumn
    Friend WithEvents ret As DataGridViewTextBoxColumn
    Friend WithEvents ColRutaFile As DataGridViewTextBoxColumn
    Friend WithEvents ColVerFile As DataGridViewButtonColumn
    Friend WithEvents FolioTicket As DataGridViewTextBoxColumn
    Friend WithEvents btn_sel_odometro As Button
    Friend WithEvents txt_odo As TextBox
    Friend WithEvents Label56 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents btn_ver_odometro As Button
    Friend WithEvents PnlLatIzquierdo As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label55 As Label
    Friend WithEvents cmb_FiltroCarga As ComboBox

#Region "variables_Globales"
    ''' <summary>
    ''' Dim at class level is Private, and Accion stays 0 until some method assigns it.
    ''' </summary>
    Dim Accion As Integer

    ''' <summary>
    ''' RowTemDetalle is Nothing until assigned, so code reading it first must check for Nothing.
    ''' </summary>
    Dim RowTemDetalle As DataRow

#End Region


End Class
