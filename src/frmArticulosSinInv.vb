' Declares part of a Windows Forms form: a few form-level state fields, a constructor, disposal of
' the designer's component container, and the control fields the designer creates. The constructor
' calls InitializeComponent before doing anything else. Dispose releases the components container
' first and then always hands off to the base form's Dispose. The WithEvents control fields are
' reachable from the rest of the assembly.
Imports System.Data.SqlClient
Imports calvaTix.DAOCatalogos
Imports calvaTix.ControlFacturas
Imports calvaTix.DAOArticulosMasConsultas
Imports calvaTix.DAOUsuarios
Imports calvaTix.ClasesCompartidas
Imports calvaTix.clasesNegocio
Imports Microsoft.VisualBasic.FileIO



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmArticulosSinInv
    Inherits System.Windows.Forms.Form

#Region "DECLARACION DE VARIABLES"

    ''' <summary>
    ''' Starts as Nothing until code assigns an article code.
    ''' </summary>
    Dim CodArticulo As String
    ''' <summary>
    ''' Integer field, so it starts at 0 for each new form instance.
    ''' </summary>
    Dim Contador As Integer
    ''' <summary>
    ''' The typed table is created by the field initializer, so it exists before the constructor
    ''' body runs and is never Nothing on a new instance.
    ''' </summary>
    Dim DtArticulos As New dsAlmacen.dtPedidosAlmacenDataTable
    ''' <summary>
    ''' Holds no row until one is assigned.
    ''' </summary>
    Dim RowTemp As System.Data.DataRow

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs even if disposing the components
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone. AndAlso skips the Dispose call when the container was never created.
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
    ''' WithEvents lets event handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents txtCapacidad As System.Windows.Forms.TextBox
    Friend WithEvents CboMarcasConsulta As System.Windows.Forms.ComboBox
    Friend WithEvents chkCodigoAut As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblcUnidadMedida As System.Windows.Forms.Label
    Friend WithEvents ColArticulo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCodigoInterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCodigoBarras As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Being a button column, clicks in this column come through the grid's cell events rather than
    ''' a Button's Click event.
    ''' </summary>
    Friend WithEvents ColDependencia As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColDivision As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColDepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFamilia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColMarca As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Colestatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColFum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColId_Usuario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Two parallel groups of machinery text boxes follow, each with its own search button.
    ''' </summary>
    Friend WithEvents TxtId_Maquinaria_R As System.Windows.Forms.TextBox
    Friend WithEvents BtnBuscaMaquinaria As System.Windows.Forms.Button
    Friend WithEvents TxtMarca_R As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtTipoMaquinaria_R As System.Windows.Forms.TextBox
    Friend WithEvents TxtModelo_R As System.Windows.Forms.TextBox
    Friend WithEvents TxtSerie_R As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtIdMaqConsulta As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscaMaqConsulta As System.Windows.Forms.Button
    Friend WithEvents txtMarcaMaqConsulta As System.Windows.Forms.TextBox
    Friend WithEvents txtTipoMaqConsulta As System.Windows.Forms.TextBox
    Friend WithEvents txtModeloMaqConsulta As System.Windows.Forms.TextBox
    Friend WithEvents txtSerieMaqConsulta As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

End Class
