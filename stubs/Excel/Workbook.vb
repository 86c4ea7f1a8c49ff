' Stand-in for Microsoft.Office.Interop.Excel (see Application.vb): a workbook and its sheets.
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms
Imports OfficeOpenXml

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbook

        Private ReadOnly App As Application
        Friend ReadOnly Paquete As ExcelPackage
        ''' <summary>The file it was read from or saved to; Nothing while a new workbook is unsaved.</summary>
        Friend Archivo As FileInfo
        Friend ReadOnly Nuevo As Boolean
        Friend SoloLectura As Boolean
        ''' <summary>The range that Range.Select chose, where Worksheet.Paste writes.</summary>
        Friend Seleccion As Range

        Friend Sub New(ByVal App As Application, ByVal Paquete As ExcelPackage, ByVal Archivo As FileInfo)
            Me.App = App
            Me.Paquete = Paquete
            Me.Archivo = Archivo
            Nuevo = Archivo Is Nothing
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public Sub Close(Optional ByVal SaveChanges As Boolean = False)
            If SaveChanges And Not SoloLectura Then Guardar()
            Paquete.Dispose()
            App.Libros.Remove(Me)
        End Sub

        ''' <summary>
        ''' Writes the workbook to its file. A new workbook gets the first free LibroN.xlsx of the
        ''' user's documents folder, and the user is told where it is.
        ''' </summary>
        Friend Sub Guardar()
            If Archivo IsNot Nothing Then
                Paquete.SaveAs(Archivo)
                Return
            End If
            Dim Carpeta As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            Directory.CreateDirectory(Carpeta)
            Dim N As Integer = 1
            Do While File.Exists(Path.Combine(Carpeta, "Libro" & N & ".xlsx"))
                N += 1
            Loop
            Archivo = New FileInfo(Path.Combine(Carpeta, "Libro" & N & ".xlsx"))
            Paquete.SaveAs(Archivo)
            MessageBox.Show("El libro de Excel se guardó en:" & vbCrLf & Archivo.FullName, "Excel", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

    End Class

    ''' <summary>The sheets of a workbook, by position (from 1) or by name.</summary>
    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly Libro As Workbook

        Friend Sub New(ByVal Libro As Workbook)
            Me.Libro = Libro
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                Dim Hoja As ExcelWorksheet
                If TypeOf Index Is String Then
                    Hoja = Libro.Paquete.Workbook.Worksheets(CStr(Index))
                Else
                    Dim Posicion As Integer = CInt(Index)
                    Hoja = If(Posicion >= 1 And Posicion <= Libro.Paquete.Workbook.Worksheets.Count, Libro.Paquete.Workbook.Worksheets(Posicion), Nothing)
                End If
                If Hoja Is Nothing Then Throw New ArgumentException("No existe la hoja " & CStr(Index))
                Return New Worksheet(Libro, Hoja)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim Hojas As New List(Of Worksheet)
            For Each Hoja As ExcelWorksheet In Libro.Paquete.Workbook.Worksheets
                Hojas.Add(New Worksheet(Libro, Hoja))
            Next
            Return Hojas.GetEnumerator()
        End Function

    End Class

End Namespace
