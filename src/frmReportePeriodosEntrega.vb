Imports System.ComponentModel
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmReportePeriodosEntrega
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declares, inside a designer-generated partial form class, three groups of grid columns
    ''' (zones, sucursales and sucursal detail) plus private state: three DataTable references, a
    ''' RegistroRepartoConexiones instance and an Integer opcion. Because the column fields are
    ''' WithEvents, Handles clauses can name them, and assigning a new column to one moves those
    ''' handlers onto it.
    ''' </summary>
    Friend WithEvents DgvZonasIdZona As DataGridViewTextBoxColumn
    Friend WithEvents DgvZonasZona As DataGridViewTextBoxColumn
    Friend WithEvents DgvZonasTotalFacturas As DataGridViewTextBoxColumn
    Friend WithEvents DgvZonasEntregada As DataGridViewTextBoxColumn
    Friend WithEvents DgvZonasPendiente As DataGridViewTextBoxColumn
    Friend WithEvents DgvZonasEntregadaTiempo As DataGridViewTextBoxColumn
    Friend WithEvents DgvZonasEntregadasConRetraso As DataGridViewTextBoxColumn
    Friend WithEvents DgvZonasPendienteRetraso As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The sucursal group repeats the zone group's count columns but has only an identifier column
    ''' and no name column.
    ''' </summary>
    Friend WithEvents DgvSucursalesIdSucursal As DataGridViewTextBoxColumn
    Friend WithEvents DgvSucursalesTotalFacturas As DataGridViewTextBoxColumn
    Friend WithEvents DgvSucursalesEntregada As DataGridViewTextBoxColumn
    Friend WithEvents DgvSucursalesPendiente As DataGridViewTextBoxColumn
    Friend WithEvents DgvSucursalesEnregadasTiempo As DataGridViewTextBoxColumn
    Friend WithEvents DgvSucursalesEntregadasConRetraso As DataGridViewTextBoxColumn
    Friend WithEvents DgvSucursalesPendientesConRetraso As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The detail group mixes text columns with two DataGridViewCheckBoxColumn fields, whose cells
    ''' show a check state instead of text.
    ''' </summary>
    Friend WithEvents DgvDetalleSucMovimiento As DataGridViewTextBoxColumn
    Friend WithEvents DgvDetalleSucEstado As DataGridViewTextBoxColumn
    Friend WithEvents DgvDetalleSucFechaEntrega As DataGridViewTextBoxColumn
    Friend WithEvents DgvDetalleSucFechaLlegada As DataGridViewTextBoxColumn
    Friend WithEvents DgvDetalleSucPendiente As DataGridViewCheckBoxColumn
    Friend WithEvents DgvDetalleSucEntregadaTiempo As DataGridViewCheckBoxColumn

    ''' <summary>
    ''' These fields are not WithEvents, so no Handles clause can target them. The reference fields
    ''' hold Nothing and opcion holds 0 until something assigns them.
    ''' </summary>
    Private dtRegiones As DataTable
    Private dtZonas As DataTable
    Private dtSucursales As DataTable
    ''' <summary>
    ''' The full namespace path names this type without needing an Imports line for it.
    ''' </summary>
    Private _conexiones As RegistroReparto.Reporte.RegistroRepartoConexiones
    Private opcion As Integer
End Class
