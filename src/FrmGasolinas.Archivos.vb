' Handles the ticket and odometer files of a fuel form: chosen files are uploaded through
' ABC_Blobs, their blob paths are kept in grid cells or form fields, and the same paths are later
' downloaded into uniquely named temporary files opened with the shell's default viewer. Ticket
' rows are appended to DGV_Detalle with a path in ColRutaFile that the grid's view column reads
' back, and rows can be removed from the delete column. Form fields such as rutaXMLIMAGE,
' tipeFile, pedidoSeleccionado and urlAzureOdometroFinal carry state between the handlers. The
' regLogs class builds stored-procedure commands from a dictionary whose first key names the
' procedure and whose remaining keys become parameters, with @iError and @msg treated as outputs.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.Data.SqlClient
Imports OfficeOpenXml

Partial Public Class FrmGasolinas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on the column of the current cell: column 13 downloads and opens the file stored
    ''' at the row's ColRutaFile path, and column 0 deletes the row after confirmation. A cell
    ''' belongs to only one column, so at most one branch acts.
    ''' </summary>
    Private Async Sub DGV_Detalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Detalle.CellContentClick
        If DGV_Detalle.Rows.Count > 0 Then
            Dim columnaSeleccionada As Integer = DGV_Detalle.CurrentCell.ColumnIndex
            ' Verifica si la columna actual es el botón "Ver".
            If columnaSeleccionada = 13 Then
                ' This path is the string Button7_Click wrote as "Ticket/<tipeFile>/<fileName>",
                ' so the two places must build it the same way.
                Dim rutaDePruebaEnAzure As String = DGV_Detalle.Rows(DGV_Detalle.CurrentCell.RowIndex).Cells("ColRutaFile").Value.ToString()
                Dim blobManager As New ABC_Blobs()

                ' A Nothing result is the only signal handled here; not found and failed download
                ' produce the same message.
                Dim datosArchivo As Byte() = Await blobManager.GetBlobContentAsync(rutaDePruebaEnAzure)

                If datosArchivo IsNot Nothing Then
                    ' Obtenemos la extensión del archivo original para que Windows sepa qué programa usar.
                    Dim extension As String = Path.GetExtension(rutaDePruebaEnAzure)

                    ' Creamos una ruta completamente nueva y única en la carpeta temporal del sistema.
                    Dim rutaTemporal As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & extension)

                    ' Escribimos los bytes del archivo en esta nueva ruta temporal.
                    File.WriteAllBytes(rutaTemporal, datosArchivo)

                    ' Creamos el objeto Process.
                    Using procesoAbrirArchivo As New Process()
                        ' A GUID file name keeps repeated views of the same blob from colliding
                        ' with a file still open in a viewer, and the kept extension lets the
                        ' shell choose the associated program.
                        procesoAbrirArchivo.StartInfo.FileName = rutaTemporal
                        ' Le decimos que queremos usar el visor predeterminado de Windows.
                        procesoAbrirArchivo.StartInfo.UseShellExecute = True
                        ' UseShellExecute True opens the document through its file association
                        ' instead of running it as an executable; disposing the Process object at
                        ' End Using does not close the viewer.
                        procesoAbrirArchivo.Start()
                    End Using

                Else
                    ' Si no se encontró el archivo en Azure, informamos al usuario.
                    MsgBox("El blob no se encontró o hubo un error al obtenerlo.")
                End If
            End If

            If columnaSeleccionada = 0 Then
                ' Deletion is allowed only while tab_Conciliar is both enabled and visible; if
                ' either is off, the click is ignored.
                If tab_Conciliar.Enabled = False Or tab_Conciliar.Visible = False Then
                    Exit Sub
                End If

                Dim dlgEvento As DialogResult
                ' The prompt quotes the row's FolioTicket so the user confirms the exact ticket
                ' being removed.
                dlgEvento = MessageBox.Show("¿Realmente desea eliminar el ticket con el folio: " & DGV_Detalle.Rows(DGV_Detalle.CurrentCell.RowIndex).Cells("FolioTicket").Value.ToString() & "?", "Confirmar", MessageBoxButtons.YesNo)
                If dlgEvento = Windows.Forms.DialogResult.Yes Then
                    Dim row As DataGridViewRow = DGV_Detalle.Rows(e.RowIndex)
                    ' Elimina el renglón del DataGridView
                    DGV_Detalle.Rows.Remove(row)
                    ' RellenarNumeros and contarysumar are called only after the row is gone, so
                    ' they work on the reduced grid.
                    RellenarNumeros()
                    contarysumar()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds a fuel ticket by validating the inputs, uploading the chosen file and appending a grid
    ''' row that points at the uploaded blob. The checks run in order, and the first failure shows
    ''' its message and exits before any upload.
    ''' </summary>
    Private Async Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If txt_litros_o.Text.Length = 0 Then
            MsgBox("Ingrese los litros del ticket, por favor.")
            Exit Sub
        End If

        If txt_folio_o.Text.Length = 0 Then
            MsgBox("Ingrese el número de folio, por favor.")
            Exit Sub
        End If

        If txt_total_o.Text.Length = 0 Then
            MsgBox("Ingrese el total del ticket, por favor.")
            Exit Sub
        End If

        Dim litrosValor As Double
        Dim totalValor As Double
        ' Both boxes must parse as Double before anything is uploaded; text such as "abc" in
        ' either one stops here.
        If Not Double.TryParse(txt_litros_o.Text, litrosValor) OrElse Not Double.TryParse(txt_total_o.Text, totalValor) Then
            MsgBox("Los litros y el total deben ser numéricos.")
            Exit Sub
        End If

        ' rutaXMLIMAGE holds the local file path and txt_oxxoT its displayed name; both must be
        ' set.
        If rutaXMLIMAGE.Length = 0 Or txt_oxxoT.Text.Length = 0 Then
            MsgBox("Se tiene que agregar el ticket.")
            Exit Sub
        End If

        'Aquí guardamos el archivo
        Dim blobManager As New ABC_Blobs()

        ' The number is taken once so the blob name and the row's renglon cell share the same
        ' value.
        Dim nuevoRenglon As Integer = ObtenerSiguienteNumero()

        Dim fileContent As Byte() = File.ReadAllBytes(rutaXMLIMAGE)
        Dim fileName As String

        If esMidaza Then
            ' Example: with tipeFile "T", pedidoSeleccionado "P1", number 3 and a .pdf file, the
            ' name is "tay_T_P1_3.pdf" when esMidaza is True and "T_P1_3.pdf" otherwise.
            fileName = "tay_" & tipeFile & "_" & pedidoSeleccionado & "_" & nuevoRenglon & Path.GetExtension(rutaXMLIMAGE)
        Else
            fileName = tipeFile & "_" & pedidoSeleccionado & "_" & nuevoRenglon & Path.GetExtension(rutaXMLIMAGE)
        End If

        ' The stored path repeats the folder and type passed to UploadFilesAsyncGasolinas, and the
        ' view column downloads by exactly this string, so both must stay in step.
        Dim pathBlobOXXO As String = "Ticket/" & tipeFile & "/" & fileName
        Await blobManager.UploadFilesAsyncGasolinas(fileName, tipeFile, fileContent, "Ticket")


        ' Rows.Add returns the index of the new row, which is used to fetch the row to fill.
        Dim nuevoRenglon2 As DataGridViewRow = DGV_Detalle.Rows(DGV_Detalle.Rows.Add())
        nuevoRenglon2.Cells("Eliminar").Value = "Eliminar"
        nuevoRenglon2.Cells("renglon").Value = nuevoRenglon
        ' Article code and concept are fixed for every ticket row; subtotal, taxes and
        ' withholdings start at 0, while cantidad and Total take the entered liters and amount.
        nuevoRenglon2.Cells("articulo").Value = "15101514"
        nuevoRenglon2.Cells("Fecha").Value = dtp_fecha_o.Value
        nuevoRenglon2.Cells("concepto").Value = "COMBUSTIBLE"
        ' Litros and total were checked above to parse as Double in the current culture.
        nuevoRenglon2.Cells("cantidad").Value = Double.Parse(txt_litros_o.Text.ToString)
        nuevoRenglon2.Cells("Subtotal").Value = 0
        nuevoRenglon2.Cells("impuestos").Value = 0
        nuevoRenglon2.Cells("retenciones").Value = 0
        nuevoRenglon2.Cells("Total").Value = Double.Parse(txt_total_o.Text.ToString)
        nuevoRenglon2.Cells("iva").Value = 0
        nuevoRenglon2.Cells("ret").Value = 0
        nuevoRenglon2.Cells("ColRutaFile").Value = pathBlobOXXO
        nuevoRenglon2.Cells("ColVerFile").Value = "Ver"
        nuevoRenglon2.Cells("FolioTicket").Value = txt_folio_o.Text

        ' contarysumar runs after the row is fully filled, so it sees the new values.
        contarysumar()

        ' Clearing the inputs and paths means the next ticket must pick its own file; rutaOdometro
        ' is reset as well.
        txt_litros_o.Clear()
        txt_folio_o.Clear()
        txt_total_o.Clear()
        txt_oxxoT.Clear()
        rutaXMLIMAGE = ""
        rutaOdometro = ""
    End Sub

    ''' <summary>
    ''' Lets the user pick an odometer image and uploads it at once; the resulting blob path goes
    ''' into urlAzureOdometroFinal, which btn_ver_odometro_Click reads later.
    ''' </summary>
    Private Async Sub btn_sel_odometro_Click(sender As Object, e As EventArgs) Handles btn_sel_odometro.Click
        Dim ofd As New OpenFileDialog()

        ofd.Filter = "IMAGEN (*.jpg; *.jpeg; *.png)|*.jpg;*.jpeg;*.png;"

        If ofd.ShowDialog() = DialogResult.OK Then
            rutaOdometroLocal = ofd.FileName
            txt_odo.Text = ofd.SafeFileName

            Dim extension As String = Path.GetExtension(rutaOdometroLocal).ToLower()

            ' Only these extensions set tipeFileOdometro; any other file leaves the field with
            ' whatever value it held before.
            If extension = ".jpg" Or extension = ".jpeg" Or extension = ".png" Then
                tipeFileOdometro = "IMAGE"
            End If

            ' Disabling the button during the awaited upload keeps a second click from starting
            ' another upload; Finally re-enables it after both success and failure.
            btn_sel_odometro.Enabled = False
            Me.Cursor = Cursors.WaitCursor ' Cambia el cursor a "ocupado"
            Try
                Dim blobManager As New ABC_Blobs()

                Dim fileContent As Byte() = File.ReadAllBytes(rutaOdometroLocal)
                Dim nuevoFolio As Integer = ObtenerSiguienteNumero()

                Dim TotalMilli As Long
                Dim pedidoTime As DateTimeOffset = DateTimeOffset.UtcNow
                ' The Unix millisecond timestamp plus the next number keep names apart across
                ' uploads: a millisecond value M, number 7 and a .png give "ODO_M_7.png", or
                ' "tay_ODO_M_7.png" when esMidaza is True.
                TotalMilli = pedidoTime.ToUnixTimeMilliseconds()


                Dim nombreFinal As String
                If esMidaza Then
                    nombreFinal = "tay_ODO_" & TotalMilli & "_" & nuevoFolio & Path.GetExtension(rutaOdometroLocal)
                Else
                    nombreFinal = "ODO_" & TotalMilli & "_" & nuevoFolio & Path.GetExtension(rutaOdometroLocal)
                End If

                ' Esperamos que la subida termine
                Await blobManager.UploadFilesAsyncGasolinas(nombreFinal, tipeFileOdometro, fileContent, "Odometros")

                ' Guardamos el resultado en nuestra variable principal al finalizar
                urlAzureOdometroFinal = "Odometros/" & tipeFileOdometro & "/" & nombreFinal
                MsgBox("Odómetro cargado correctamente.", MsgBoxStyle.Information)
            Catch ex As Exception
                ' On failure the local path, stored blob path and displayed name are all cleared,
                ' so the view button reports that there is no image instead of opening an earlier
                ' one.
                MsgBox("Error al subir el odómetro: " & ex.Message)
                ' Limpiamos las variables en caso de error
                rutaOdometroLocal = ""
                urlAzureOdometroFinal = ""
                txt_odo.Clear()
            Finally
                btn_sel_odometro.Enabled = True
                Me.Cursor = Cursors.Default ' Restauramos el cursor
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Downloads the blob at urlAzureOdometroFinal into a temporary file and opens it with the
    ''' associated viewer, returning early with a message when no path is set or the download is
    ''' empty.
    ''' </summary>
    Private Async Sub btn_ver_odometro_Click(sender As Object, e As EventArgs) Handles btn_ver_odometro.Click
        If String.IsNullOrEmpty(urlAzureOdometroFinal) Then
            MsgBox("No hay ninguna imagen de odómetro asignada para mostrar.", MsgBoxStyle.Exclamation)
            Return ' Salir del método si no hay URL
        End If

        ' Mostrar un cursor de espera mientras se descarga
        Me.Cursor = Cursors.WaitCursor
        btn_ver_odometro.Enabled = False
        Try
            ' 1. Descargar el archivo desde Azure
            Dim blobManager As New ABC_Blobs()
            Dim fileContent As Byte() = Await blobManager.GetBlobContentAsync(urlAzureOdometroFinal)

            ' 2. Verificar si se descargó algo
            If fileContent Is Nothing OrElse fileContent.Length = 0 Then
                ' Nothing and a zero-length array are both treated as a missing file.
                MsgBox("El archivo no se encontró en el servidor de Azure o está vacío.", MsgBoxStyle.Critical)
                ' Returning inside Try still runs Finally, so the cursor and button are restored.
                Return ' Salir del método si no hay contenido
            End If

            ' 3. Obtener la extensión del archivo para que Windows pueda abrirlo con el programa correcto
            Dim extension As String = Path.GetExtension(urlAzureOdometroFinal)
            ' Without an extension the shell could not pick a program, so ".jpg" is assumed.
            If String.IsNullOrEmpty(extension) Then extension = ".jpg" ' Extensión por defecto si no se puede obtener

            ' 4. Crear un nombre de archivo temporal único para evitar conflictos
            Dim nombreArchivoTemporal As String = "Visualizar_" & DateTime.Now.Ticks & extension
            ' DateTime.Now.Ticks gives each view a different temporary name.
            Dim rutaTemporalCompleta As String = Path.Combine(Path.GetTempPath(), nombreArchivoTemporal)

            ' 5. Guardar los bytes en el archivo temporal del sistema operativo
            File.WriteAllBytes(rutaTemporalCompleta, fileContent)

            ' 6. Abrir el archivo con el visor de imágenes predeterminado de Windows
            Process.Start(rutaTemporalCompleta)

        Catch ex As Exception
            ' Any failure in download, write or launch ends here, and Finally still restores the
            ' UI.
            MsgBox("Ocurrió un error al intentar abrir la imagen: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Restaurar el cursor a la normalidad
            Me.Cursor = Cursors.Default
            btn_ver_odometro.Enabled = True
        End Try
    End Sub
End Class
''' <summary>
''' Wraps stored-procedure calls: AgregarLog and ConsultarValidacion build parameter dictionaries
''' and hand them to OperacionLogSP or OperacionSPBool, which turn every key after the first into a
''' SqlCommand parameter typed by GetSqlDbType.
''' </summary>
Public Class regLogs
    Public Sub AgregarLog(infoLogs() As String)
        Try
            Dim dtLogs As New DataTable
            dtLogs.Columns.Add("Campo1")
            dtLogs.Columns.Add("Campo2")
            dtLogs.Columns.Add("Campo3")
            dtLogs.Columns.Add("Campo4")
            dtLogs.Columns.Add("Campo5")
            ' infoLogs needs at least five elements, which fill Campo1 to Campo5 of one row; a
            ' shorter array throws, and the Catch shows it as a message.
            dtLogs.Rows.Add(infoLogs(0), infoLogs(1), infoLogs(2), infoLogs(3), infoLogs(4))
            ' The DataTable maps to SqlDbType.Structured, so it reaches logs.ABCLogs as a
            ' table-valued parameter, while @Operacion 1 maps to Int.
            Dim dicParams As New Dictionary(Of String, Object) From
                {
                {"nameProcedure", "logs.ABCLogs"},
                {"@Operacion", 1},
                {"@dtTdatos", dtLogs}
                }
            OperacionLogSP(dicParams)

        Catch ex As Exception
            MsgBox("Error en el registro del Log: " & ex.Message.ToString)
        End Try
    End Sub
    Public Function ConsultarValidacion(Encabezado As String) As Boolean
        Try

            ' @iError is seeded with Integer 0 so GetSqlDbType types it as Int; entries left as
            ' Nothing would not become parameters at all.
            Dim params = New Dictionary(Of String, Object) From
           {
                {"nameProcedure", "sp_validaciones"},
                {"@Encabezado", Encabezado},
                 {"@iError", 0}
           }
            params = OperacionSPBool(params)

            ' Example: the procedure sets @iError to 1, OperacionSPBool copies it back into
            ' params, and the function returns True.
            Dim iError As Integer = params.Item("@iError")
            If iError = 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Error en la consulta: " & ex.Message.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Function

    ''' <summary>
    ''' Runs a stored procedure without reading rows and returns the same dictionary with output
    ''' values written back into it; on any error it shows a message and returns Nothing.
    ''' </summary>
    Public Function OperacionSPBool(ByVal params As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        On Error GoTo error_material

        Glb_cnnServer.Dispose()
        Dim comandoSql As SqlCommand = Nothing
        comandoSql = New SqlCommand(params("nameProcedure").ToString, Glb_cnnServer)
        comandoSql.CommandType = CommandType.StoredProcedure
        ' A CommandTimeout of 0 lets the call wait without a time limit.
        comandoSql.CommandTimeout = 0
        ' Skip(1) drops the first key, which every caller here adds as nameProcedure; whatever key
        ' came first would be skipped instead.
        Dim keys = params.Keys.Skip(1).ToArray
        For Each key As String In keys
            If params.ContainsKey(key) AndAlso params(key) IsNot Nothing Then
                Dim param As SqlParameter = New SqlParameter(key, GetSqlDbType(params(key)))
                ' Only @iError and @msg become Output, and their initial value still fixes the
                ' parameter type through GetSqlDbType.
                param.Direction = If(key = "@iError" Or key = "@msg", ParameterDirection.Output, ParameterDirection.Input)
                param.Value = params(key)
                comandoSql.Parameters.Add(param)
            End If
        Next
        comandoSql.ExecuteNonQuery()
        ' After execution, each output value overwrites the dictionary entry under the same key,
        ' so @iError goes from 0 to whatever the procedure set.
        For Each key In keys
            If comandoSql.Parameters(key).Direction = ParameterDirection.Output Then
                params(key) = comandoSql.Parameters(key).Value
            End If
        Next
        comandoSql = Nothing
        Return params
        Exit Function
error_material:
        MsgBox("Error en la consulta (OperacionSPBool). " & Err.Description, MsgBoxStyle.Critical, Application.ProductName)
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds parameters the same way as OperacionSPBool but executes a reader and loads the
    ''' returned rows into a DataTable; on error it shows a message and returns Nothing.
    ''' </summary>
    Public Function OperacionLogSP(ByVal params As Dictionary(Of String, Object)) As DataTable
        On Error GoTo error_material
        Glb_cnnServer.Dispose()

        Dim comandoSql As SqlCommand = Nothing
        Dim lectorSql As SqlDataReader

        comandoSql = New SqlCommand(params("nameProcedure").ToString, Glb_cnnServer)
        comandoSql.CommandType = CommandType.StoredProcedure
        comandoSql.CommandTimeout = 0

        For Each key In params.Keys.Skip(1).ToArray
            ' Entries whose value is Nothing are left out, so they are not sent to the procedure.
            If params.ContainsKey(key) AndAlso Not params(key) Is Nothing Then
                comandoSql.Parameters.Add(key, GetSqlDbType(params(key)))
                comandoSql.Parameters(key).Value = params(key)
                comandoSql.Parameters(key).Direction = If(key = "@iError" Or key = "@msg", ParameterDirection.Output, ParameterDirection.Input)
            End If
        Next
        lectorSql = comandoSql.ExecuteReader
        Dim dtResultado As New DataTable
        dtResultado.Load(lectorSql)
        comandoSql = Nothing
        Return dtResultado
        Exit Function
error_material:
        MsgBox("Error en la consulta (GetConsultaSP). " & Err.Description, MsgBoxStyle.Critical, Application.ProductName)
    End Function
    ''' <summary>
    ''' Maps a value to the SqlDbType of its parameter; anything other than Integer, String,
    ''' DateTime or DataTable, such as a Double or Boolean, falls back to NVarChar.
    ''' </summary>
    Private Function GetSqlDbType(ByVal value As Object) As SqlDbType
        Dim tipoSql As SqlDbType
        If TypeOf value Is Integer Then
            tipoSql = SqlDbType.Int
        ElseIf TypeOf value Is String Then
            tipoSql = SqlDbType.NVarChar
        ElseIf TypeOf value Is DateTime Then
            tipoSql = SqlDbType.DateTime
        ElseIf TypeOf value Is DataTable Then
            tipoSql = SqlDbType.Structured
        Else
            tipoSql = SqlDbType.NVarChar
        End If
        Return tipoSql
    End Function
End Class
