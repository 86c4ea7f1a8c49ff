' Keeps the detail grid DGV_Detalle and its total labels in step, and drives the actions on the
' orders grid dgv_terrenos. Importing a CFDI XML stages one row in dtDetallePedido, uploads the
' original file to blob storage, copies the staged row into DGV_Detalle and recalculates totals
' through contarysumar. ObtenerSiguienteNumero reads and RellenarNumeros writes the renglon column
' that the import fills. The orders-grid handlers share pedidoSeleccionado, estatusSeleccionado
' and urlAzureOdometroFinal, toggle a row in the cargas table, open the odometer dialog and switch
' the form into a read-only consult view; date and filter changes and the load toggle reload the
' list through consultaGrid.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Windows.Forms.DataVisualization.Charting
Imports eShop
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports ThoughtWorks.QRCode.Codec
Imports Newtonsoft.Json.Linq
Imports Org.BouncyCastle.Asn1.Cms
Partial Public Class FrmGasolinas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both sets of total boxes get the same values. The line count and the sums both come
    ''' from the grid rows.
    ''' </summary>
    Private Sub contarysumar()
        Dim sumSubtotal As Double = 0.0
        Dim sumImpuestos As Double = 0.0
        Dim sumRetenciones As Double = 0.0
        Dim sumTotal As Double = 0.0
        Dim Sumreal As Double = 0.0
        Dim conteoRenglones As Integer
        conteoRenglones = 0
        For Each row As DataGridViewRow In DGV_Detalle.Rows
            If Not row.IsNewRow Then conteoRenglones += 1
            ' Verificar que la celda no sea DBNull antes de convertirla
            If Not IsDBNull(row.Cells("Subtotal").Value) Then
                sumSubtotal += Convert.ToDouble(row.Cells("Subtotal").Value)
            End If
            If Not IsDBNull(row.Cells("impuestos").Value) Then
                sumImpuestos += Convert.ToDouble(row.Cells("impuestos").Value)
            End If
            If Not IsDBNull(row.Cells("retenciones").Value) Then
                sumRetenciones += Convert.ToDouble(row.Cells("retenciones").Value)
            End If
            If Not IsDBNull(row.Cells("Total").Value) Then
                sumTotal += Convert.ToDouble(row.Cells("Total").Value)
            End If
            If Not IsDBNull(row.Cells("Cantidad").Value) Then
                Sumreal += Convert.ToDouble(row.Cells("Cantidad").Value)
            End If
        Next

        ' Assigning a Double or Integer to Text relies on implicit conversion to String, so sums
        ' appear without thousands separators or fixed decimals, e.g. 1234.5 shows as 1234.5.
        lbl1_Renglones.Text = conteoRenglones
        lbl1_impuestos.Text = sumImpuestos
        lbl1_Retenciones.Text = sumRetenciones
        lbl1_subtotal.Text = sumSubtotal
        lbl1_total.Text = sumTotal

        lbl2_Reales.Text = Sumreal
        lbl2_Rengolnes.Text = conteoRenglones
        lbl2_Impuestos.Text = sumImpuestos
        lbl2_Retenciones.Text = sumRetenciones
        lbl2_subtotal.Text = sumSubtotal
        lbl2_Total.Text = sumTotal
        lbl1_Reales.Text = Sumreal
    End Sub

    ''' <summary>
    ''' Renumbers every row 1, 2, 3 and so on in display order, overwriting existing renglon values,
    ''' so gaps left by deleted rows close up: rows numbered 1, 3, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub RellenarNumeros()
        Dim contador As Integer = 1

        For Each fila As DataGridViewRow In DGV_Detalle.Rows
            fila.Cells("renglon").Value = contador.ToString()
            contador += 1
        Next
    End Sub


    ''' <summary>
    ''' Returns the smallest positive number missing from a run starting at 1 in the renglon column,
    ''' so numbers freed by deleted rows are reused.
    ''' </summary>
    Public Function ObtenerSiguienteNumero() As Integer
        ' Si no hay filas, retorna 1
        If DGV_Detalle.Rows.Count = 0 Then
            Return 1
        End If

        ' Obtener todos los valores de la columna renglon y ordenarlos
        Dim numeros As New List(Of Integer)()
        ' Empty or non-numeric renglon cells are skipped, so a row without a number does not hold
        ' a slot.
        For Each fila As DataGridViewRow In DGV_Detalle.Rows
            Dim valor = fila.Cells("renglon").Value
            If valor IsNot Nothing AndAlso IsNumeric(valor) Then
                numeros.Add(CInt(valor))
            End If
        Next

        numeros.Sort() ' Ordena los números para facilitar la búsqueda

        ' Buscar el primer número faltante
        Dim siguiente As Integer = 1
        ' Walks the sorted list while it matches 1, 2, 3 and so on: with 1, 2, 4 it matches 1 and
        ' 2, stops at 4 and returns 3, and with 1, 2, 3 it returns 4. A repeated number stops the
        ' scan early, so 1, 1, 2 returns 2, and a leading 0 returns 1.
        For Each num In numeros
            If num <> siguiente Then
                Exit For
            End If
            siguiente += 1
        Next

        Return siguiente
    End Function
    ''' <summary>
    ''' Either end of the date range reloads the list through consultaGrid, so each change of a
    ''' picker triggers a new query.
    ''' </summary>
    Private Sub dtpInicio_ValueChanged(sender As Object, e As EventArgs) Handles dtpInicio.ValueChanged
        consultaGrid()
    End Sub

    Private Sub dtpFin_ValueChanged(sender As Object, e As EventArgs) Handles dtpFin.ValueChanged
        consultaGrid()
    End Sub

    Private Sub btn_Exportar_Click(sender As Object, e As EventArgs) Handles btn_Exportar.Click

        Me.Cursor = Cursors.WaitCursor

        On Error GoTo MANEJA_ERROR
        ' Export only runs with at least one row in the orders grid; an empty list gets a message
        ' instead.
        If dgv_terrenos.Rows.Count > 0 Then
            _consActivos.Exporta_a_Excel_Resuemn(dgv_terrenos)
        Else
            MessageBox.Show("No se puede exportar a excel porque no hay registros")
        End If

        Me.Cursor = Cursors.Default
        Exit Sub

' Reached only when the export raises an error; it restores the cursor, because the error jumps
' past the normal reset, and shows the error text.
MANEJA_ERROR: Me.Cursor = Cursors.Default : MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( btn_Exportar_Click )") : Exit Sub
    End Sub

    ''' <summary>
    ''' Needs a selected order in pedidoSeleccionado; the odometer dialog receives that order and is
    ''' shown modally, so the form waits until it closes, and nothing here reloads the grid
    ''' afterwards.
    ''' </summary>
    Private Sub Button2_Click_2(sender As Object, e As EventArgs) Handles btnCambiaKilometraje.Click

        ' ------------------------------------------------------------
        ' Validación
        ' ------------------------------------------------------------
        If pedidoSeleccionado = "" Then
            MsgBox("Seleccione un pedido para modificar")
            Exit Sub
        End If

        ' ------------------------------------------------------------
        ' Abrir modal de cambio de odómetro
        ' ------------------------------------------------------------
        Dim pedidoModal As New FrmModal_CambioOdometro
        pedidoModal.pedido = pedidoSeleccionado
        pedidoModal.ShowDialog()

    End Sub

    Private Sub txt_odo_TextChanged(sender As Object, e As EventArgs) Handles txt_odo.TextChanged

    End Sub

    Private Sub cmdConsultar_Click_1(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        ' The selection is copied before Limpiar and written back after it, so the order and
        ' status used below are the ones picked before the form was reset.
        Dim pedidoTemporal As String = pedidoSeleccionado
        Dim estatusTemporal As String = estatusSeleccionado

        If pedidoTemporal = "" Then
            MsgBox("Seleccione un pedido para consultar")
            Exit Sub
        End If

        Limpiar()

        pedidoSeleccionado = pedidoTemporal
        estatusSeleccionado = estatusTemporal


        ' ModificarPedidoCaptura runs with Accion set to 3, and every consult-view change below
        ' happens only when that call returns True.
        Accion = 3
        If ModificarPedidoCaptura() = True Then

            tab_general.SelectedIndex = 1
            pnl_T2_Base.Enabled = True

            ' ==== ODÓMETRO: obtener ruta de la tabla ====
            Dim rutaOdometro As String = ""

            ' Tomamos la ruta desde la fila seleccionada del grid (columna "ColRutaOdometro")
            If dgv_terrenos.CurrentRow IsNot Nothing AndAlso
       dgv_terrenos.Columns.Contains("ColRutaOdometro") AndAlso
       dgv_terrenos.CurrentRow.Cells("ColRutaOdometro").Value IsNot Nothing Then

                ' The path comes from the current row of dgv_terrenos, not from its selected rows;
                ' only the file name is shown in txt_odo, while the full path goes to
                ' urlAzureOdometroFinal.
                rutaOdometro = dgv_terrenos.CurrentRow.Cells("ColRutaOdometro").Value.ToString()
            End If

            If Not String.IsNullOrEmpty(rutaOdometro) Then
                urlAzureOdometroFinal = rutaOdometro
                txt_odo.Text = Path.GetFileName(rutaOdometro)
                btn_ver_odometro.Enabled = True
            Else
                ' With no path in the row, whatever urlAzureOdometroFinal already holds decides:
                ' an empty value clears the box and disables viewing, any other value keeps
                ' viewing enabled.
                If String.IsNullOrEmpty(urlAzureOdometroFinal) Then
                    txt_odo.Text = ""
                    btn_ver_odometro.Enabled = False
                Else
                    btn_ver_odometro.Enabled = True
                End If
            End If
            ' ============================================

            ' En CONSULTA no se modifica odómetro
            btn_sel_odometro.Enabled = False
            ' The box stays enabled but read-only, so the name can still be read and selected
            ' while choosing a new odometer file is switched off.
            txt_odo.Enabled = True
            txt_odo.ReadOnly = True

            DesactivaAcciones()
            CmdAceptar.Enabled = False

            pnl_superior.Enabled = False
            pnl_middleLeft.Enabled = False
            ' Only FINALIZAR and FINALIZADO show tab_Conciliar, and even then disabled, so it can
            ' be seen but not edited; any other status hides it. The status is trimmed and
            ' upper-cased first, so " finalizado " also matches.
            Select Case estatusTemporal.Trim().ToUpper()
                Case "FINALIZAR"
                    tab_Conciliar.Enabled = False
                    tab_Conciliar.Visible = True
                Case "FINALIZADO"
                    tab_Conciliar.Enabled = False
                    tab_Conciliar.Visible = True
                Case Else
                    tab_Conciliar.Enabled = False
                    tab_Conciliar.Visible = False
            End Select

            ' El tab se selecciona dentro del TabControl, no del grid
            If tab_Conciliar.Visible Then
                ' The provider text is compared the same way; "si vale" picks the second page,
                ' every other provider the first.
                If cmb_provedor.Text.Trim().ToUpper() = "SI VALE" Then
                    tab_Conciliar.SelectedIndex = 1
                Else
                    tab_Conciliar.SelectedIndex = 0
                End If
            End If
        End If


    End Sub

    Private Sub btn_AsignarCarga_Click(sender As Object, e As EventArgs) Handles btn_AsignarCarga.Click
        ' The check uses CurrentRow, not SelectedRows, which the SelectionChanged handler uses to
        ' enable this button.
        If dgv_terrenos.CurrentRow Is Nothing Then
            MsgBox("Por favor, selecciona un pedido de la lista.", MsgBoxStyle.Exclamation, "Atención")
            Exit Sub
        End If

        ' Errors from here on, including a Pedido cell with no value or a failed command, go to
        ' ErrorCarga, which only shows the message.
        On Error GoTo ErrorCarga

        Dim idPedido As String = dgv_terrenos.CurrentRow.Cells("Pedido").Value.ToString()
        Dim usuarioActual As String = NetVariables.Glb_Usuario
        Dim query As String = ""
        query &= " IF EXISTS (SELECT 1 FROM cargas WHERE pedido = @pedido) "
        query &= " BEGIN "
        query &= "    UPDATE cargas "
        ' Toggles the load flag: an existing 1 becomes 0, 0 becomes 1, and NULL also becomes 1
        ' because NULL = 1 is not true; an order with no cargas row gets a new row with 1. Each
        ' run also stamps the user and the server time.
        query &= "    SET tiene_carga = CASE WHEN tiene_carga = 1 THEN 0 ELSE 1 END, "
        query &= "        usuario = @usuario, "
        query &= "        fecha = GETDATE() "
        query &= "    WHERE pedido = @pedido "
        query &= " END "
        query &= " ELSE "
        query &= " BEGIN "
        query &= "    INSERT INTO cargas (pedido, tiene_carga, usuario, fecha) "
        query &= "    VALUES (@pedido, 1, @usuario, GETDATE()) "
        query &= " END "

        ' EJECUCIÓN
        Dim cmdCargas As New SqlClient.SqlCommand(query, Conexiones.Glb_cnnServer())
        cmdCargas.Parameters.AddWithValue("@pedido", idPedido)
        ' Parameters keep the order number and user out of the SQL text; a missing user name is
        ' stored as an empty string.
        cmdCargas.Parameters.AddWithValue("@usuario", If(usuarioActual, ""))
        cmdCargas.ExecuteNonQuery()

        Dim filaActual As Integer = dgv_terrenos.CurrentRow.Index
        ' The list is rebuilt after the change so the grid reflects the toggled flag.
        consultaGrid()
        Exit Sub

ErrorCarga:
        MsgBox("Error al asignar carga: " & Err.Description, MsgBoxStyle.Critical)
    End Sub

    Private Sub dgv_terrenos_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_terrenos.SelectionChanged
        ' The button is enabled only while at least one row is selected.
        If dgv_terrenos.SelectedRows.Count > 0 Then
            btn_AsignarCarga.Enabled = True
        Else
            btn_AsignarCarga.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Changing the load filter reloads the list the same way the date pickers do.
    ''' </summary>
    Private Sub cmb_FiltroCarga_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_FiltroCarga.SelectedIndexChanged
        consultaGrid()
    End Sub

    ''' <summary>
    ''' Imports one CFDI XML as a detail line. rutaXMLIMAGE holds the file path on entry and is
    ''' replaced by the XML text below, so the path is kept in ruta for reading the bytes and taking
    ''' the extension later.
    ''' </summary>
    Private Async Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        Dim Efecto As String
        Dim ruta As String = ""

        If txt_sivaleT.Text.Length() = 0 Or rutaXMLIMAGE.Length = 0 Then
            MsgBox("Favor de agregar  un archivo XML correctamente.", MsgBoxStyle.Information, "Referencia Incorrecta")
            Exit Sub
        Else
            ruta = rutaXMLIMAGE
            Try
                Using reader As XmlTextReader = New XmlTextReader(rutaXMLIMAGE)
                ' With XmlResolver set to Nothing the reader does not fetch external DTDs or
                ' entities, and SqlXml reads the whole document, so a malformed file fails here
                ' before anything is staged.
                reader.XmlResolver = Nothing
                Dim myXml As SqlTypes.SqlXml = New SqlTypes.SqlXml(reader)
                rutaXMLIMAGE = myXml.Value.ToString
                End Using
            Catch ex As Exception

                MsgBox("El XML que quiere importar no tiene el formato correcto, favor de abrirlo con un explorador web como EDGE." &
                        vbLf & "Esto para asegurarse de que su XML tenga un formato correcto." &
                        vbLf & vbLf & "En caso de no visualizar un XML favor de solicitar nuevamente sus documentos fiscales, ya sea con su proveedor o directamente al SAT." &
                        vbLf, MsgBoxStyle.Critical, "Error de XML")
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try
        End If

        Try
            Dim xmlDoc As New XmlDocument()
            xmlDoc.XmlResolver = Nothing
            ' LoadXml parses text, not a path, which is why the document text was put into
            ' rutaXMLIMAGE above.
            xmlDoc.LoadXml(rutaXMLIMAGE)

            RowTemDetalle = dtDetallePedido.NewRow
            RowTemDetalle("Ticket") = VOficina.DameFoto(Nothing)

            Dim nodeList As XmlNodeList

            ' GetElementsByTagName matches the qualified name, so only elements written with the
            ' cfdi: prefix are found; if more than one matches, the last one's SubTotal and Total
            ' are kept.
            nodeList = xmlDoc.GetElementsByTagName("cfdi:Comprobante")
            For Each nodeChild As XmlNode In nodeList

                ' renglon here is the grid row count plus one, computed separately from the gap
                ' search that names the uploaded file, so after deletions the two numbers can
                ' differ.
                RowTemDetalle("renglon") = (DGV_Detalle.Rows.Count + 1)
                RowTemDetalle("Subtotal") = nodeChild.Attributes.GetNamedItem("SubTotal").InnerText
                RowTemDetalle("Total") = nodeChild.Attributes.GetNamedItem("Total").InnerText
            Next

            nodeList = xmlDoc.GetElementsByTagName("cfdi:Concepto")
            Dim articulo As String = ""
            Dim concepto As String = ""
            Dim cantidad As Double = 0.0

            ' All concepts are read: cantidad is the sum of their Cantidad values, while articulo
            ' and concepto keep the last concept's values; with Cantidad 20.5 and 10 the row gets
            ' 30.5 and the second concept's codes.
            For Each nodeChild As XmlNode In nodeList

                articulo = nodeChild.Attributes.GetNamedItem("ClaveProdServ").InnerText
                concepto = nodeChild.Attributes.GetNamedItem("Descripcion").InnerText
                cantidad += CDbl(nodeChild.Attributes.GetNamedItem("Cantidad").InnerText)
            Next

            RowTemDetalle("articulo") = articulo
            RowTemDetalle("concepto") = concepto
            RowTemDetalle("cantidad") = cantidad

            ' The search is recursive, so it also finds cfdi:Impuestos nested inside each concept;
            ' each node overwrites impuestos, with "0" when it lacks TotalImpuestosTrasladados,
            ' and the last one in document order wins.
            nodeList = xmlDoc.GetElementsByTagName("cfdi:Impuestos")
            Dim element As XmlElement
            Dim TasaOCuota As Decimal

            Dim IvaTicket As Integer = 0


            For Each nodeChild As XmlNode In nodeList


                Try
                    Dim elementWithGivenAttribute As XmlAttribute
                    elementWithGivenAttribute = nodeChild.Attributes.GetNamedItem("TotalImpuestosTrasladados")

                    If elementWithGivenAttribute IsNot Nothing AndAlso elementWithGivenAttribute.InnerText IsNot Nothing Then
                        RowTemDetalle("impuestos") = elementWithGivenAttribute.InnerText
                    Else
                        RowTemDetalle("impuestos") = "0"
                    End If

                    ' Reassigning nodeList does not disturb the outer loop, which keeps the
                    ' enumerator it took at its start; the two inner loops walk each group under
                    ' the node and then each entry in that group.
                    nodeList = nodeChild.ChildNodes
                    For Each stringNode As Object In nodeList

                        For Each element In stringNode
                            'iva

                            Try
                                Dim Impuesto As String = Trim(element.Attributes.GetNamedItem("Impuesto").InnerText)
                                ' An entry without TasaOCuota throws here, shows the message and
                                ' moves on to the next entry; a later matching entry overwrites
                                ' IvaTicket.
                                TasaOCuota = Trim(element.Attributes.GetNamedItem("TasaOCuota").InnerText)
                                If Impuesto = "002" Then
                                    If TasaOCuota = 0 Then
                                        IvaTicket = 0
                                    Else
                                        ' The rate is stored as a whole percentage: TasaOCuota
                                        ' 0.160000 becomes 16, and 0 stays 0.
                                        IvaTicket = Convert.ToInt32(TasaOCuota * 100)
                                    End If
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message, , "Error ( Leer el XML )")
                            End Try
                        Next
                    Next
                Catch ex As Exception

                End Try
            Next

            ' The timbre UUID becomes FolioTicket; without a TimbreFiscalDigital element the
            ' column is not set.
            nodeList = xmlDoc.GetElementsByTagName("tfd:TimbreFiscalDigital")
            For Each nodeChild As XmlNode In nodeList
                RowTemDetalle("FolioTicket") = nodeChild.Attributes.GetNamedItem("UUID").InnerText
            Next

            ' iva comes from the tax scan above; ret and retenciones are always 0 for an imported
            ' line.
            RowTemDetalle("iva") = IvaTicket
            RowTemDetalle("ret") = 0
            RowTemDetalle("retenciones") = 0

            'Fecha de Pedido
            RowTemDetalle("Fecha") = Conexiones.Pub_FechayHora_Str(Date.Now, 2)


            ' The row is only staged here; it reaches DGV_Detalle in the copy loop after the
            ' upload.
            dtDetallePedido.Rows.Add(RowTemDetalle)

            ' Subir archivos Azure
            Dim AzureBlobs As New ABC_Blobs
            'SUBIR COPIA A AZURE
            ' Leer el archivo en una matriz de bytes


            Dim fileContent() As Byte = File.ReadAllBytes(ruta)
            'Rutas Final para subir en Azure

            Dim renglonId As Integer = Me.ObtenerSiguienteNumero()


            ' Both names take the extension from ruta, since rutaXMLIMAGE no longer holds a path.
            If esMidaza = True Then
                ' Example: tipeFile "A", pedido "12", renglonId 3 and a ".xml" file give
                ' "A_12_3.xml", with "tay_" in front when esMidaza is set.
                Efecto = "tay_" & tipeFile & "_" & pedidoSeleccionado & "_" & renglonId & Path.GetExtension(ruta)
            Else
                Efecto = tipeFile & "_" & pedidoSeleccionado & "_" & renglonId & Path.GetExtension(ruta)
            End If


            ' Built from the same folder, tipeFile and Efecto that the upload receives, and stored
            ' in each new grid row's ColRutaFile.
            Dim rutaSaveAzure As String = "Ticket/" & tipeFile & "/" & Efecto

            ' If the upload throws, the Catch below shows the message and clears the staged row
            ' from dtDetallePedido, so the next import does not copy it to the grid.
            Await AzureBlobs.UploadFilesAsyncGasolinas(Efecto, tipeFile, fileContent, "Ticket")


            ' Every staged row is copied and each gets the same rutaSaveAzure; because the table
            ' is cleared after each import and on failure, it normally holds just this one row.
            For Each renglon As DataRow In dtDetallePedido.Rows
                Dim newRow As DataGridViewRow = DGV_Detalle.Rows(DGV_Detalle.Rows.Add())


                newRow.Cells("Eliminar").Value = "Eliminar"
                newRow.Cells("renglon").Value = renglon("renglon")
                newRow.Cells("articulo").Value = renglon("articulo")
                newRow.Cells("Fecha").Value = renglon("Fecha")
                newRow.Cells("concepto").Value = renglon("concepto")
                newRow.Cells("cantidad").Value = renglon("cantidad")
                newRow.Cells("Subtotal").Value = renglon("Subtotal")
                newRow.Cells("impuestos").Value = renglon("impuestos")
                newRow.Cells("retenciones").Value = renglon("retenciones")
                newRow.Cells("Total").Value = renglon("Total")
                newRow.Cells("iva").Value = renglon("iva")
                newRow.Cells("ret").Value = renglon("ret")
                newRow.Cells("ColRutaFile").Value = rutaSaveAzure
                newRow.Cells("ColVerFile").Value = "Ver"
                newRow.Cells("FolioTicket").Value = renglon("FolioTicket")

            Next

            ' Clearing the staging table, the text box and rutaXMLIMAGE makes the check at the top
            ' refuse another import until a new file is picked.
            dtDetallePedido.Rows.Clear()
            txt_sivaleT.Clear()
            rutaXMLIMAGE = ""

            ' Totals are recalculated only after the grid rows exist, so the new line is counted.
            contarysumar()

        Catch ex As Exception
            dtDetallePedido.Rows.Clear()
            MsgBox(ex.Message)
            Exit Sub
        End Try


    End Sub

End Class
