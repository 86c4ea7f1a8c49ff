Imports Microsoft.Office.Interop

Partial Public Module Conexiones

    ''' <summary>
    ''' Exports a grid as the user sees it to a new Excel workbook and shows it: the visible
    ''' columns in their display order, their headers in row 1 (bold) and below them the grid's
    ''' visible rows, one per sheet row, with the cells' values.
    ''' </summary>
    Public Sub Exporta_a_Excel(ByVal Grid As DataGridView)
        Try
            Dim XlApp As New Excel.Application
            Dim XlLibro As Excel.Workbook = XlApp.Workbooks.Add()
            Dim XlHoja As Excel.Worksheet = XlLibro.Worksheets(1)
            Dim Columnas As List(Of DataGridViewColumn) = Grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()

            For c As Integer = 0 To Columnas.Count - 1
                XlHoja.Cells(1, c + 1).Value = Columnas(c).HeaderText
            Next
            Dim Fila As Integer = 2
            For Each Renglon As DataGridViewRow In Grid.Rows
                If Renglon.IsNewRow Or Not Renglon.Visible Then Continue For
                For c As Integer = 0 To Columnas.Count - 1
                    XlHoja.Cells(Fila, c + 1).Value = Renglon.Cells(Columnas(c).Index).Value
                Next
                Fila += 1
            Next

            XlHoja.Rows(1).Font.Bold = True
            XlHoja.Columns.AutoFit()
            XlApp.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error al exportar a Excel")
        End Try
    End Sub

End Module
