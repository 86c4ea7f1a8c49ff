Imports System.Data.SqlClient
Public Class consultasGenericas_backOrders
    ''' <summary>
    ''' Runs the stored procedure named in "nameProcedure" and returns its first result set. On
    ''' error it shows a message box and returns Nothing.
    ''' </summary>
    Public Function GetConsultaSP(ByVal params As Dictionary(Of String, Object)) As DataTable
        On Error GoTo errPtr
        Glb_cnnServer.Dispose()
        With Glb_cnnServer

            Dim SPCmd As SqlCommand = Nothing
            ' The loop below skips the first dictionary entry, so "nameProcedure" must be added
            ' first.
            SPCmd = New SqlCommand(params("nameProcedure").ToString, Glb_cnnServer)
            SPCmd.CommandType = CommandType.StoredProcedure
            ' A timeout of 0 lets the command wait with no limit.
            SPCmd.CommandTimeout = 0 'SIN ESPERAR

            Dim SPReader As SqlDataReader

            ' Agregar otros parámetros
            For Each key As String In params.Keys.Skip(1)
                ' Entries whose value is Nothing are not sent as parameters at all.
                If params.ContainsKey(key) AndAlso params(key) IsNot Nothing Then
                    SPCmd.Parameters.Add(key, GetSqlDbType(params(key)))
                    SPCmd.Parameters(key).Value = params(key)
                    ' Only these two names are sent as output parameters.
                    SPCmd.Parameters(key).Direction = If(key = "@iError" Or key = "@msg", ParameterDirection.Output, ParameterDirection.Input)
                End If
            Next

            'Relleno el reader con los datos que me devuelve
            SPReader = SPCmd.ExecuteReader

            'Relleno el DATATABLE por medio del READER 
            Dim DT As DataTable = New DataTable
            DT.Load(SPReader)
            SPCmd = Nothing 'Libero el objeto SQLCommand de la memoria
            Return DT
        End With
errPtr:
        MsgBox("Error en la consulta (GetConsultaSP). " + Err.Description, vbCritical, Application.ProductName)
    End Function

    ''' <summary>
    ''' Any type not listed, such as Long, Decimal or Boolean, is sent as NVarChar.
    ''' </summary>
    Private Function GetSqlDbType(ByVal value As Object) As SqlDbType
        If TypeOf value Is Integer Then
            Return SqlDbType.Int
        ElseIf TypeOf value Is String Then
            Return SqlDbType.NVarChar
        ElseIf TypeOf value Is DateTime Then
            Return SqlDbType.DateTime
        ElseIf TypeOf value Is DataTable Then
            Return SqlDbType.Structured
        Else
            ' Agrega otros tipos de datos según sea necesario
            Return SqlDbType.NVarChar ' Tipo predeterminado
        End If
    End Function

    ''' <summary>
    ''' Only visible columns are exported, placed side by side from column A. Headers go in row 1.
    ''' </summary>
    Public Sub ExportarGridAExcelconColores(Grid As DataGridView)
        ' Crear una nueva instancia de la aplicación Excel
        Dim excelApp As New Microsoft.Office.Interop.Excel.Application()
        ' Crear un nuevo libro de Excel
        Dim workBook As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Add()
        ' Crear una nueva hoja de Excel
        Dim workSheet As Microsoft.Office.Interop.Excel.Worksheet = workBook.Sheets(1)
        ' Columna de inicio en la hoja de Excel
        Dim columnaExcel As Integer = 1

        ' Exportar cabeceras de columnas
        For columna = 0 To Grid.Columns.Count - 1
            If Grid.Columns(columna).Visible = True Then
                workSheet.Cells(1, columnaExcel).Value = Grid.Columns(columna).HeaderText
                columnaExcel += 1
            End If
        Next

        ' Exportar datos de las filas
        For fila = 0 To Grid.Rows.Count - 1
            columnaExcel = 1
            For columna = 0 To Grid.Columns.Count - 1
                If Grid.Columns(columna).Visible = True Then
                    ' Grid row 0 lands in sheet row 2, below the headers.
                    workSheet.Cells(fila + 2, columnaExcel).Value = Grid.Rows(fila).Cells(columna).Value

                    ' Aplicar colores si están presentes en las celdas del DataGridView
                    Dim backColor As Color = Grid.Rows(fila).Cells(columna).Style.BackColor
                    ' Only colours set on the cell's own style are copied.
                    If backColor <> Color.Empty Then
                        ' RGB packs the colour as R + G*256 + B*65536, so pure red (255,0,0)
                        ' becomes 255.
                        workSheet.Cells(fila + 2, columnaExcel).Interior.Color = RGB(backColor.R, backColor.G, backColor.B)
                    End If

                    Dim foreColor As Color = Grid.Rows(fila).Cells(columna).Style.ForeColor
                    If foreColor <> Color.Empty Then
                        workSheet.Cells(fila + 2, columnaExcel).Font.Color = RGB(foreColor.R, foreColor.G, foreColor.B)
                    End If

                    ' After each row this is one past the last visible column. The table then
                    ' spans Rows.Count + 1 rows and columnaExcel - 1 columns. For example, 10 rows
                    ' and 3 visible columns give 11 x 3 from A1.
                    columnaExcel += 1
                End If
            Next
        Next


        'Aplicar tabla al resultado
        workSheet.ListObjects.Add(Microsoft.Office.Interop.Excel.XlListObjectSourceType.xlSrcRange, workSheet.Range("A1").Resize(Grid.Rows.Count + 1, columnaExcel - 1), , Microsoft.Office.Interop.Excel.XlYesNoGuess.xlYes).TableStyle = "TableStyleLight8"

        ' Ajustar automáticamente el ancho de las columnas
        workSheet.Columns.AutoFit()

        ' Mostrar y visualizar el archivo creado en Excel con los datos del GRID
        excelApp.Visible = True

    End Sub


End Class
