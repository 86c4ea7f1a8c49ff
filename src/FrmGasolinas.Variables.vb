' Declares the instance state of the FrmGasolinas form that the rest of the partial class shares,
' including helper objects, selection strings, file paths and a detail table, plus the constructor
' and Dispose.
Imports System.Security.Cryptography.X509Certificates

Imports Newtonsoft.Json.Linq
Imports System.Xml.XPath
Imports Newtonsoft.Json
Imports System.Runtime.Serialization.Formatters
Imports System.Data.Common
Imports System.Security.Policy
Imports System.Web
Imports System.Web.UI.WebControls

Partial Public Class FrmGasolinas
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

#Disable Warning IDE1006 ' Estilos de nombres
    Dim _consActivos As New ConsultasActivos()
#Enable Warning IDE1006 ' Estilos de nombres
    Dim _absActivos As New ABC_Activos()
    Dim id_vehiculo As String = ""
    Dim id_Empleado As String = ""
    Dim id_EmpleadoPrestamos As String = ""
    Dim pedidoSeleccionado As String = ""
    Dim estatusSeleccionado As String = ""
    Dim selGasolinera As String = ""
    Dim rutaXMLIMAGE As String = ""
    Dim tipeFile As String = ""
    Dim inicio As Boolean = False
    Dim rutaOdometro As String = ""
    Dim tipeFileOdometro As String = ""
    ''' <summary>
    ''' Created with a name but no columns, so its schema must be added before any rows.
    ''' </summary>
    Dim dtDetallePedido As New DataTable("DetallePedido")
    Private _classLog As New regLogs()
    Dim esTaycosa As Boolean = False
    Dim rutaOdometroLocal As String = ""
    Dim urlAzureOdometroFinal As String = ""
    Dim litrosOriginal As Decimal = 0

    ''' <summary>
    ''' InitializeComponent must run first so the designer's controls exist before other code uses
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, and the Finally still disposes
            ' the base Form if this throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
