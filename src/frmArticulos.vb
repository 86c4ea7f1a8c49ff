' Defines the designer-side part of an item form. It declares the form's controls and a few
' private working fields. Its constructor builds the controls through InitializeComponent, and its
' Dispose releases the designer's component container before disposing the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArticulos
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the components
        ' throws.
        Try
            ' Components are released only on explicit disposal, where disposing is True, and only
            ' when the container exists. A finalizer-driven call skips this managed cleanup.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtUnidadVenta2 As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents txtCapacidadVenta1 As TextBox
    Friend WithEvents txtCapacidadOperacion1 As TextBox
    Friend WithEvents txtUnidadCompra1 As TextBox
    Friend WithEvents lblCantidadCompra As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents cboFiltroUnidadVenta As ComboBox
    Friend WithEvents cboFiltroUnidadCompra As ComboBox
    Friend WithEvents btnDimensiones As Button
    Friend WithEvents chkEsObjetoImpuesto As CheckBox

    Private CodArticulo As String
    Private Contador As Integer
    ''' <summary>
    ''' The table is created together with the form, so it exists, empty, before any code fills it.
    ''' </summary>
    Private DtArticulos As New dsAlmacen.dtPedidosAlmacenDataTable
    Private RowTemp As DataRow
    Private dTasa As Double
    Private dTasaFron As Double

    ''' <summary>
    ''' InitializeComponent runs here so that the WithEvents controls exist before any later code or
    ''' handler uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
