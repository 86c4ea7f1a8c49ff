' Imports a physical inventory count from an Excel workbook into the form's detail table and saves
' it. The click handler lets the user pick a workbook and opens it once to confirm that a sheet
' named after the movement text exists. It then reopens the workbook read-only and scans its rows,
' matching the column 1 article codes against dtDetalleInvFisico. The whole table then goes to
' Conexiones.SP_UpdateInventFisicosDet. The Excel objects live in shared fields that releaseObject
' closes and clears.
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class frmInvFisicos
    Inherits System.Windows.Forms.Form

    Private Sub BtnImportarExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImportarExcel.Click
        ' Any runtime error jumps to L0, which shows the error and releases Excel.
        On Error GoTo L0

        Dim Existe As Integer = 0
        Dim Fila As Integer
        Dim Articulo As String
        Dim Cantidad As Decimal
        Dim Dr() As DataRow
        Dim ColAnt As Integer

        NomHoja = txtMovimiento.Text
        XlApp = New Excel.Application
        OpenDialog.Title = "Selecciona Archivo .xlsx Para Importar al Servidor "
        If Directory.Exists(Trim(TxtDirectorio)) Then
            OpenDialog.InitialDirectory = Trim(TxtDirectorio)
        Else
            OpenDialog.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        End If

        OpenDialog.ValidateNames = True
        OpenDialog.CheckFileExists = True
        OpenDialog.CheckPathExists = True
        OpenDialog.DefaultExt = ".xlsx"
        OpenDialog.FileName = ""
        OpenDialog.DefaultExt = ".xlsx"
        OpenDialog.Filter = "File Excel 2007-2013 |*.xlsx|File Excel 2000-2003 |*.xls"
        OpenDialog.ShowDialog()
        If OpenDialog.FileName <> "" Then
            TxtDirectorio = Trim(OpenDialog.FileName)
        Else
            TxtDirectorio = ""
        End If
        ' A cancelled dialog leaves FileName empty, so this check fails and the Excel instance
        ' started above is released before leaving.
        If Not File.Exists(TxtDirectorio) Then
            TxtDirectorio = ""
            releaseObject()
            Exit Sub
        Else
        End If
        ' This first open is only used to list the sheet names; the second open below passes True
        ' for ReadOnly.
        xlWorkBook = XlApp.Workbooks.Open(Trim(TxtDirectorio), False, False)
        XlApp.ScreenUpdating = False
        Existe = 0
        For Each Hoja As Object In xlWorkBook.Sheets
            If CStr(NomHoja) = Hoja.name Then
                Existe = 1
            End If
        Next

        If Existe = 0 Then
            MsgBox("La hoja  " & Trim(NomHoja) & " para el inventaro actual no existe en el Archivo de Excel")
            releaseObject()
            Exit Sub
        End If

        ' Closes the first instance and starts a fresh one for reading.
        releaseObject()
        XlApp = New Excel.Application
        Barra.Minimum = 0
        Barra.Value = 0

        xlWorkBook = XlApp.Workbooks.Open(Trim(TxtDirectorio), False, True)
        XlApp.ScreenUpdating = False
        xlWorkSheet = xlWorkBook.Worksheets(NomHoja)
        xlWorkSheet.Select()
        ColAnt = 0
        Fila = 1
        ' ColAnt counts consecutive rows missing either column 1 or column 5 and resets on any row
        ' that has both, even a non-numeric one. For example, if data ends at row 100, rows 101 to
        ' 116 raise ColAnt to 16 and the loop stops.
        Do While ColAnt <= 15
            If Len(Trim(CStr(xlWorkSheet.Cells(Fila, 1).Value))) > 0 And Len(Trim(CStr(xlWorkSheet.Cells(Fila, 5).Value))) > 0 Then

                ColAnt = 0
                ' Trim does not remove non-breaking spaces (ChrW(160)), so they are stripped
                ' separately.
                Articulo = Replace(Trim(CStr(xlWorkSheet.Cells(Fila, 1).Value)), ChrW(160), "")

                If IsNumeric(xlWorkSheet.Cells(Fila, 5).Value) Then

                    Cantidad = xlWorkSheet.Cells(Fila, 5).Value
                    ' Quotes are doubled so a code containing an apostrophe does not break the
                    ' Select filter. Only the first matching row is updated, and unmatched codes
                    ' are ignored.
                    Dr = dtDetalleInvFisico.Select("Articulo='" & Replace(Articulo, "'", "''") & "'")
                    If Dr.Length > 0 Then
                        Dr(0).Item("ExistenciaFisica") = Cantidad
                        ' An empty cell yields Nothing, which is stored as DBNull rather than a
                        ' value.
                        Dr(0).Item("Faltante") = If(xlWorkSheet.Cells(Fila, 8).Value, DBNull.Value)
                        Dr(0).Item("Dañado") = If(xlWorkSheet.Cells(Fila, 9).Value, DBNull.Value)
                        Dr(0).Item("Obsoleto") = If(xlWorkSheet.Cells(Fila, 10).Value, DBNull.Value)
                        Dr(0).Item("Sobrante") = If(xlWorkSheet.Cells(Fila, 11).Value, DBNull.Value)
                    End If
                End If
            Else
                ColAnt = ColAnt + 1
            End If
            Fila = Fila + 1
            ' Keeping Maximum ten above Value lets the bar advance without knowing the row count
            ' in advance.
            Barra.Maximum = Barra.Value + 10
            Barra.Value = Barra.Value + 1
        Loop
        Dim xok As Boolean

        ' The whole table is sent, including rows the sheet did not touch.
        xok = Conexiones.SP_UpdateInventFisicosDet(dtDetalleInvFisico)

        If xok Then
            MsgBox("La Importacin del Inventario Fisico se ha Cargado Satisfactoriamente", MsgBoxStyle.Information, "Importacion InvFisico")
            GridArti.DataSource = dtDetalleInvFisico

            TotalesInFisico()
        Else
            MsgBox("Error al intentar Cargar la informacion, intente nuevamente", MsgBoxStyle.Exclamation, "Importacion InvFisico")
        End If

        ' *** LIBERAMOS LA HOJA DE TRABAJO***
        If xlWorkBook Is Nothing Then
            Exit Sub
        Else
            releaseObject()
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, Err.Number)
        releaseObject()
    End Sub

    ''' <summary>
    ''' Closes the workbook without saving, quits Excel and releases the COM references. If any step
    ''' throws, the fields are simply cleared. GC.Collect runs either way so released wrappers are
    ''' finalized.
    ''' </summary>
    Private Sub releaseObject()
        Try
            If Not xlWorkBook Is Nothing Then xlWorkBook.Close(False)

            XlApp.Quit()
            If Not xlWorkSheet Is Nothing Then Marshal.ReleaseComObject(xlWorkSheet)
            If Not xlWorkBook Is Nothing Then Marshal.ReleaseComObject(xlWorkBook)
            If Not XlApp Is Nothing Then Marshal.ReleaseComObject(XlApp)
            xlWorkBook = Nothing
            XlApp = Nothing
            xlWorkSheet = Nothing
        Catch ex As Exception
            xlWorkBook = Nothing
            XlApp = Nothing
            xlWorkSheet = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub TxtCodigoArticulo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCodigoArticulo.TextChanged

    End Sub
End Class
