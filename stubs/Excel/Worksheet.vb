' Stand-in for Microsoft.Office.Interop.Excel (see Application.vb): a sheet, its ranges and
' their format, the tables (list objects) and the enumerations the program uses.
Imports System.Windows.Forms
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports OfficeOpenXml.Table

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet

        Friend ReadOnly Libro As Workbook
        Friend ReadOnly Hoja As ExcelWorksheet

        Friend Sub New(ByVal Libro As Workbook, ByVal Hoja As ExcelWorksheet)
            Me.Libro = Libro
            Me.Hoja = Hoja
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Hoja.Name
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                Return New Range(Me, Hoja.Cells(RowIndex, ColumnIndex))
            End Get
        End Property

        ''' <summary>Row RowIndex across every column; without it, the rows in use.</summary>
        Public ReadOnly Property Rows(Optional ByVal RowIndex As Object = Nothing) As Range
            Get
                If RowIndex Is Nothing Then Return EnUso()
                Return New Range(Me, Hoja.Cells(CInt(RowIndex), 1, CInt(RowIndex), ExcelPackage.MaxColumns))
            End Get
        End Property

        ''' <summary>The columns of an address such as "A:AF"; without it, the columns in use.</summary>
        Public ReadOnly Property Columns(Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                If ColumnIndex Is Nothing Then Return EnUso()
                Return New Range(Me, Hoja.Cells(CStr(ColumnIndex)))
            End Get
        End Property

        Public ReadOnly Property Range(ByVal Cell1 As String) As Range
            Get
                Return New Range(Me, Hoja.Cells(Cell1))
            End Get
        End Property

        Public ReadOnly Property ListObjects As ListObjects
            Get
                Return New ListObjects(Me)
            End Get
        End Property

        ''' <summary>Makes it the workbook's active sheet.</summary>
        Public Sub [Select]()
            Hoja.Select()
        End Sub

        ''' <summary>
        ''' Writes the clipboard's text (rows by line, cells by tab, as a grid copies itself) from
        ''' the selected cell on (A1 when none); numbers become numbers, as Excel reads them.
        ''' </summary>
        Public Sub Paste()
            Dim Inicio As ExcelCellAddress = New ExcelCellAddress(1, 1)
            If Libro.Seleccion IsNot Nothing AndAlso Libro.Seleccion.Hoja.Hoja Is Hoja Then Inicio = Libro.Seleccion.Celdas.Start
            Dim Lineas() As String = Clipboard.GetText().Replace(vbCrLf, vbLf).TrimEnd(CChar(vbLf)).Split(CChar(vbLf))
            For r As Integer = 0 To Lineas.Length - 1
                Dim Valores() As String = Lineas(r).Split(CChar(vbTab))
                For c As Integer = 0 To Valores.Length - 1
                    Dim Valor As String = Valores(c)
                    Hoja.Cells(Inicio.Row + r, Inicio.Column + c).Value = If(Valor = "", Nothing, If(IsNumeric(Valor), CObj(CDbl(Valor)), Valor))
                Next
            Next
        End Sub

        Private Function EnUso() As Range
            If Hoja.Dimension Is Nothing Then Return New Range(Me, Hoja.Cells(1, 1))
            Return New Range(Me, Hoja.Cells(Hoja.Dimension.Address))
        End Function

    End Class

    Public Class Range

        Friend ReadOnly Hoja As Worksheet
        Friend ReadOnly Celdas As ExcelRange

        Friend Sub New(ByVal Hoja As Worksheet, ByVal Celdas As ExcelRange)
            Me.Hoja = Hoja
            Me.Celdas = Celdas
        End Sub

        ''' <summary>The cell's value: text, a number (Double) or a date; Nothing when empty.</summary>
        Public Property Value As Object
            Get
                Return Celdas.Value
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is DBNull Then value = Nothing
                Celdas.Value = value
                If TypeOf value Is Date Then Celdas.Style.Numberformat.Format = If(CDate(value).TimeOfDay = TimeSpan.Zero, "dd/mm/yyyy", "dd/mm/yyyy hh:mm")
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Celdas)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Celdas)
            End Get
        End Property

        ''' <summary>Excel's alignment constants: -4131 or 2 left, -4108 or 3 centre, -4152 or 4 right; others general.</summary>
        Public WriteOnly Property HorizontalAlignment As Object
            Set(ByVal value As Object)
                Select Case CInt(value)
                    Case -4131, 2
                        Celdas.Style.HorizontalAlignment = ExcelHorizontalAlignment.Left
                    Case -4108, 3
                        Celdas.Style.HorizontalAlignment = ExcelHorizontalAlignment.Center
                    Case -4152, 4
                        Celdas.Style.HorizontalAlignment = ExcelHorizontalAlignment.Right
                    Case Else
                        Celdas.Style.HorizontalAlignment = ExcelHorizontalAlignment.General
                End Select
            End Set
        End Property

        Public WriteOnly Property WrapText As Object
            Set(ByVal value As Object)
                Celdas.Style.WrapText = CBool(value)
            End Set
        End Property

        ''' <summary>The Index-th cell of the range, counted along its rows.</summary>
        Public ReadOnly Property Cells(ByVal Index As Integer) As Range
            Get
                Dim Ancho As Integer = Celdas.End.Column - Celdas.Start.Column + 1
                Return New Range(Hoja, Hoja.Hoja.Cells(Celdas.Start.Row + (Index - 1) \ Ancho, Celdas.Start.Column + (Index - 1) Mod Ancho))
            End Get
        End Property

        ''' <summary>The range of that many rows and columns from this range's first cell.</summary>
        Public Function Resize(ByVal RowSize As Integer, ByVal ColumnSize As Integer) As Range
            Return New Range(Hoja, Hoja.Hoja.Cells(Celdas.Start.Row, Celdas.Start.Column, Celdas.Start.Row + RowSize - 1, Celdas.Start.Column + ColumnSize - 1))
        End Function

        ''' <summary>Fits the widths of the range's columns to their contents.</summary>
        Public Sub AutoFit()
            Celdas.AutoFitColumns()
        End Sub

        Public Sub [Select]()
            Hoja.Libro.Seleccion = Me
        End Sub

    End Class

    Public Class Interior

        Private ReadOnly Celdas As ExcelRange

        Friend Sub New(ByVal Celdas As ExcelRange)
            Me.Celdas = Celdas
        End Sub

        ''' <summary>The fill colour: Excel's RGB number or a System.Drawing.Color.</summary>
        Public WriteOnly Property Color As Object
            Set(ByVal value As Object)
                Celdas.Style.Fill.PatternType = ExcelFillStyle.Solid
                Celdas.Style.Fill.BackgroundColor.SetColor(Colores.Color(value))
            End Set
        End Property

    End Class

    Public Class Font

        Private ReadOnly Celdas As ExcelRange

        Friend Sub New(ByVal Celdas As ExcelRange)
            Me.Celdas = Celdas
        End Sub

        ''' <summary>The text colour: Excel's RGB number or a System.Drawing.Color.</summary>
        Public WriteOnly Property Color As Object
            Set(ByVal value As Object)
                Celdas.Style.Font.Color.SetColor(Colores.Color(value))
            End Set
        End Property

        Public WriteOnly Property Bold As Object
            Set(ByVal value As Object)
                Celdas.Style.Font.Bold = CBool(value)
            End Set
        End Property

    End Class

    Friend Module Colores

        ''' <summary>A System.Drawing.Color as it is, or Excel's number R + G * 256 + B * 65536 (what VB's RGB gives).</summary>
        Function Color(ByVal value As Object) As System.Drawing.Color
            If TypeOf value Is System.Drawing.Color Then Return CType(value, System.Drawing.Color)
            Dim Numero As Integer = CInt(value)
            Return System.Drawing.Color.FromArgb(Numero And &HFF, (Numero >> 8) And &HFF, (Numero >> 16) And &HFF)
        End Function

    End Module

    Public Class ListObjects

        Private ReadOnly Hoja As Worksheet

        Friend Sub New(ByVal Hoja As Worksheet)
            Me.Hoja = Hoja
        End Sub

        ''' <summary>Makes the range a table (TablaN); with xlYes its first row holds the headers. LinkSource changes nothing here.</summary>
        Public Function Add(ByVal SourceType As XlListObjectSourceType, ByVal Source As Range, Optional ByVal LinkSource As Object = Nothing, Optional ByVal XlListObjectHasHeaders As XlYesNoGuess = XlYesNoGuess.xlYes) As ListObject
            Dim N As Integer = 1
            For Each Otra As ExcelWorksheet In Hoja.Libro.Paquete.Workbook.Worksheets
                N += Otra.Tables.Count
            Next
            Dim Tabla As ExcelTable = Hoja.Hoja.Tables.Add(New ExcelAddressBase(Source.Celdas.Address), "Tabla" & N)
            Tabla.ShowHeader = XlListObjectHasHeaders = XlYesNoGuess.xlYes
            Return New ListObject(Tabla)
        End Function

    End Class

    Public Class ListObject

        Private ReadOnly Tabla As ExcelTable

        Friend Sub New(ByVal Tabla As ExcelTable)
            Me.Tabla = Tabla
        End Sub

        ''' <summary>A table style name such as "TableStyleLight8".</summary>
        Public WriteOnly Property TableStyle As Object
            Set(ByVal value As Object)
                Tabla.TableStyle = CType([Enum].Parse(GetType(TableStyles), CStr(value).Replace("TableStyle", ""), True), TableStyles)
            End Set
        End Property

    End Class

    Public Enum XlListObjectSourceType
        xlSrcRange = 1
    End Enum

    Public Enum XlYesNoGuess
        xlYes = 1
    End Enum

End Namespace
