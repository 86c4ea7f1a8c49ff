' Stand-in for Microsoft Excel's automation library (Microsoft.Office.Interop.Excel; Excel is a
' host program, not to be had): the Application that the program creates, with its workbooks.
' Workbooks are real .xlsx files read and written through EPPlus 4.5.3.3. Excel shows the user
' a workbook when the program makes the application visible; here a new workbook is then saved
' as LibroN.xlsx in the user's documents folder and the user is told its path.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports OfficeOpenXml

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application

        Friend ReadOnly Libros As New List(Of Workbook)
        Private ReadOnly _Workbooks As Workbooks
        Private _Visible As Boolean

        Public Sub New()
            _Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _Workbooks
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public Property ScreenUpdating As Boolean = True

        ''' <summary>Made visible, the workbooks that the program created are saved (again) for the user to open.</summary>
        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(ByVal value As Boolean)
                _Visible = value
                If value Then
                    For Each Libro As Workbook In Libros
                        If Libro.Nuevo Then Libro.Guardar()
                    Next
                End If
            End Set
        End Property

        Public Sub Quit()
            For Each Libro As Workbook In Libros
                Libro.Paquete.Dispose()
            Next
            Libros.Clear()
        End Sub

    End Class

    Public Class Workbooks

        Private ReadOnly App As Application

        Friend Sub New(ByVal App As Application)
            Me.App = App
        End Sub

        ''' <summary>A new workbook with one sheet, Hoja1.</summary>
        Public Function Add() As Workbook
            Dim Paquete As New ExcelPackage
            Paquete.Workbook.Worksheets.Add("Hoja1")
            Dim Libro As New Workbook(App, Paquete, Nothing)
            App.Libros.Add(Libro)
            Return Libro
        End Function

        ''' <summary>Reads the .xlsx file. UpdateLinks changes nothing here; a workbook opened ReadOnly is never written back.</summary>
        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing) As Workbook
            If Not File.Exists(Filename) Then Throw New FileNotFoundException("No se encontró el archivo " & Filename, Filename)
            Dim Archivo As New FileInfo(Filename)
            Dim Libro As New Workbook(App, New ExcelPackage(Archivo), Archivo)
            Libro.SoloLectura = [ReadOnly] IsNot Nothing AndAlso CBool([ReadOnly])
            App.Libros.Add(Libro)
            Return Libro
        End Function

    End Class

End Namespace
