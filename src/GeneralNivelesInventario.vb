''' <summary>
''' The queries of the stock-against-target screen (FrmExistenciasvsObjetivo): the generic runner
''' of stored procedures of consultasGenericas_backOrders, and the export of a grid as an Excel
''' table.
''' </summary>
Public Class GeneralNivelesInventario
    Inherits consultasGenericas_backOrders

    ''' <summary>
    ''' Exports the grid's visible columns and rows to a new workbook, formatted as an Excel table
    ''' (headers in row 1), and shows it.
    ''' </summary>
    Public Sub ExportarGridAExcelConFormaTabla(ByVal Grid As DataGridView)
        ExportarGridAExcelconColores(Grid)
    End Sub

End Class
