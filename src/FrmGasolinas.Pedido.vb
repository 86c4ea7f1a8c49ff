' This code handles fuel requests. It checks the request form and sends a create, modify or cancel
' to _absActivos.ABC_solGAsolinas, using mode codes "1", "2" and "8". Before a modify whose litres
' changed, it checks the monthly litre budget. It also fills and filters the dgv_terrenos list,
' and clicks on that grid confirm or finalize requests. A chosen request can be loaded back into
' the form, together with its detail grid. Several fields are shared between methods: a row click
' sets pedidoSeleccionado and estatusSeleccionado before ModificarPedidoCaptura runs, and
' ModificarPedidoCaptura sets litrosOriginal, which RedireccionAccion later compares against.
Imports System.IO
Imports System.ComponentModel

Partial Public Class FrmGasolinas
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------

    ' ================= Helper para redirección general del botón Accion =================
    Private Function RedireccionAccion() As Boolean
        ' The checks run in a fixed order and stop at the first failure, showing a message and
        ' returning False without calling the backend. Only when every check passes does Accion
        ' choose the backend call, and the function returns True only if ABC_solGAsolinas returns
        ' True.
        If txt_Vehiculo.Text.Length = 0 Then
            MsgBox("Seleccione el vehiculo por favor.")
            Return False
        End If

        If txt_nuevoOdometro.Text.Length = 0 Then
            MsgBox("Inserte nuevo odometro por favor.")
            Return False
        End If
        ' Any text that Decimal.TryParse accepts in the current culture passes this check,
        ' including zero. No range check is made against the previous odometer reading in
        ' txt_Odometro.
        Dim odometroNuevo As Decimal = 0
        If Not Decimal.TryParse(txt_nuevoOdometro.Text.ToString, odometroNuevo) Then
            MsgBox("El nuevo odometro no tiene un valor numérico válido.")
            txt_nuevoOdometro.Focus()
            Return False
        End If

        If cmb_provedor.SelectedIndex = -1 Then
            MsgBox("Seleccione un provedor por favor.")
            Return False
        End If

        If txt_Concepto.Text.Length = 0 Then
            MsgBox("Inserte el concepto por favor.")
            Return False
        End If

        ' The litres value must be strictly positive, so "0" or "-3" is rejected with focus on the
        ' box. Unlike the odometer, this text is trimmed before parsing.
        Dim litrosSolicitados As Decimal = 0
        If txt_Litros.Text.Length = 0 Then
            MsgBox("Inserte los litros por favor.")
            Return False
        Else
            If Not Decimal.TryParse(txt_Litros.Text.Trim(), litrosSolicitados) Then
                MsgBox("Los litros no tienen un valor numérico válido.")
                txt_Litros.Focus()
                Return False
            End If
            If litrosSolicitados <= 0 Then
                MsgBox("Los litros deben ser mayores a cero.")
                txt_Litros.Focus()
                Return False
            End If

            ' The budget prompt appears only when an existing request is being modified and the
            ' litres differ from the value loaded by ModificarPedidoCaptura. For example, if 40
            ' was loaded and 40 is kept, the prompt is skipped; if 55 is typed, the budget is
            ' checked.
            If Accion = 2 AndAlso pedidoSeleccionado <> "" AndAlso litrosSolicitados <> litrosOriginal Then
                If Not ContinuaConPresupuestoExcedido(litrosSolicitados) Then
                    Return False
                End If
            End If
        End If

        If Chk_prestamo.Checked Then
            If Nom_EmpleadoPrestamo.Text.Length = 0 Then
                MsgBox("Seleccione a quien va el prestamo por favor.")
                Return False
            End If
        End If

        ' In effect, empP is id_EmpleadoPrestamos whenever that field is non-empty, and
        ' id_Empleado otherwise. If the two ids are equal, the inner Else gives the same value
        ' either way.
        Dim empP As String = ""
        If id_EmpleadoPrestamos <> "" Then
            If id_EmpleadoPrestamos <> id_Empleado Then
                empP = id_EmpleadoPrestamos
            Else
                empP = id_Empleado
            End If
        Else
            empP = id_Empleado
        End If

        ' A new request sends an empty request id and no detail table, with mode "1". The loan
        ' flag is sent as 1 or 0, and the four zeros and CDec(0) are fixed values for every
        ' action.
        If Accion = 1 Then ' Nuevo Registro
            ' The checks above ensure the new odometer text is numeric, so Decimal.Parse does not
            ' throw. SelectedValue is non-null here because SelectedIndex = -1
            ' was already rejected.
            If _absActivos.ABC_solGAsolinas(cmb_sucursalnew.Text, id_vehiculo, empP, "", "COMBUSTIBLE", dtp_fechaSol.Value,
                                             cmb_provedor.SelectedValue.ToString, txt_Concepto.Text, 0, 0, 0, 0,
                                             Decimal.Parse(txt_nuevoOdometro.Text.ToString), Nothing, "1", litrosSolicitados, CDec(0),
                                             IIf(Chk_prestamo.Checked, 1, 0), urlAzureOdometroFinal) = True Then
                Return True
            Else
                Return False
            End If
        ElseIf Accion = 2 Then ' Modificar Pedido
            ' A modify sends the selected request id and a detail table rebuilt from DGV_Detalle
            ' by TablaDetalleLLenado, with mode "2".
            If _absActivos.ABC_solGAsolinas(cmb_sucursalnew.Text, id_vehiculo, empP, pedidoSeleccionado, "COMBUSTIBLE", dtp_fechaSol.Value,
                                             cmb_provedor.SelectedValue.ToString, txt_Concepto.Text, 0, 0, 0, 0,
                                             Decimal.Parse(txt_nuevoOdometro.Text.ToString), TablaDetalleLLenado(), "2", litrosSolicitados, CDec(0),
                                             IIf(Chk_prestamo.Checked, 1, 0), urlAzureOdometroFinal) = True Then
                Return True
            Else
                Return False
            End If
        ElseIf Accion = 10 Then ' Cancelar Pedido
            ' A cancel uses mode "8" but still needs every field above to pass validation. The
            ' budget prompt is never shown here because it applies only when Accion is 2.
            If _absActivos.ABC_solGAsolinas(cmb_sucursalnew.Text, id_vehiculo, empP, pedidoSeleccionado, "COMBUSTIBLE", dtp_fechaSol.Value,
                                             cmb_provedor.SelectedValue.ToString, txt_Concepto.Text, 0, 0, 0, 0,
                                             Decimal.Parse(txt_nuevoOdometro.Text.ToString), Nothing, "8", litrosSolicitados, CDec(0),
                                             IIf(Chk_prestamo.Checked, 1, 0), urlAzureOdometroFinal) = True Then
                Return True
            Else
                Return False
            End If
        Else
            ' Any Accion value other than 1, 2 or 10 reaches this branch.
            MsgBox("Error desconocido, no se realizó ninguna acción.")
            Return False
        End If

    End Function


    ''' <summary>
    ''' The function returns True, meaning go ahead, when no budget row exists, when the budget is
    ''' zero or less, or when the litres fit in what is left. Only an over-budget amount asks the
    ''' user, and the answer decides the result.
    ''' </summary>
    Private Function ContinuaConPresupuestoExcedido(litros As Decimal) As Boolean

        ' The budget is looked up by the selected request, and only the first row returned is
        ' read.
        Dim dtCheck As DataTable = _consActivos.ConsultaPresupuestoLitros(pedidoSeleccionado)

        If dtCheck Is Nothing OrElse dtCheck.Rows.Count = 0 Then

            Return True
        End If

        Dim presupuestoLitros As Decimal = 0
        Dim consumidoOtros As Decimal = 0
        ' If a value cannot be parsed, TryParse leaves it at 0. An unreadable Presupuesto
        ' therefore skips the check entirely.
        Decimal.TryParse(dtCheck.Rows(0).Item("Presupuesto").ToString(), presupuestoLitros)
        Decimal.TryParse(dtCheck.Rows(0).Item("ConsumidoOtros").ToString(), consumidoOtros)

        If presupuestoLitros <= 0 Then
            Return True
        End If

        ' For example, with Presupuesto 200 and ConsumidoOtros 150, the amount available is 50.
        ' Typing 50 litres passes without a prompt, while typing 60 shows the warning.
        Dim disponible As Decimal = presupuestoLitros - consumidoOtros
        If litros <= disponible Then
            Return True
        End If

        Dim msg As String = "Los litros capturados rebasan el presupuesto del mes." & vbLf & vbLf &
                            "Presupuesto del mes: " & presupuestoLitros.ToString("N2") & vbLf &
                            "Consumido en otros pedidos: " & consumidoOtros.ToString("N2") & vbLf &
                            "Disponible para este pedido: " & disponible.ToString("N2") & vbLf &
                            "Litros capturados: " & litros.ToString("N2") & vbLf & vbLf &
                            "¿Desea continuar de todos modos?"

        ' Only a Yes answer lets RedireccionAccion continue to the backend call.
        Return MessageBox.Show(msg, "Presupuesto excedido",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Warning) = DialogResult.Yes
    End Function


    ''' <summary>
    ''' The table's columns are matched by position to the values added below. Grid cells 1 to 12
    ''' fill the first twelve columns, and cell 14 fills FolioTicket. Rows.Add converts each value
    ''' to its column type and throws if it cannot, so the DGV_Detalle column order must stay
    ''' aligned with this list.
    ''' </summary>
    Private Function TablaDetalleLLenado() As DataTable
        Dim dt As New DataTable()
        dt.Columns.Add("renglon", GetType(Integer))
        dt.Columns.Add("articulo", GetType(String))
        dt.Columns.Add("Fecha", GetType(Date))
        dt.Columns.Add("concepto", GetType(String))
        dt.Columns.Add("cantidad", GetType(Double))
        dt.Columns.Add("Subtotal", GetType(Double))
        dt.Columns.Add("impuestos", GetType(Double))
        dt.Columns.Add("retenciones", GetType(Double))
        dt.Columns.Add("Total", GetType(Double))
        dt.Columns.Add("iva", GetType(Integer))
        dt.Columns.Add("ret", GetType(Integer))
        dt.Columns.Add("ColRutaFile", GetType(String))
        dt.Columns.Add("Cve_Documento", GetType(String))
        dt.Columns.Add("NA1", GetType(Byte()))
        dt.Columns.Add("NA2", GetType(String))
        dt.Columns.Add("FolioTicket", GetType(String))
        dt.Columns.Add("NA3", GetType(String))

        ' Cells 0 and 13 are not copied. Cve_Documento is always "gasolinas", NA1 is DBNull, and
        ' NA2 and NA3 are always empty strings.
        For Each row As DataGridViewRow In DGV_Detalle.Rows
            dt.Rows.Add(row.Cells(1).Value, row.Cells(2).Value, row.Cells(3).Value, row.Cells(4).Value, row.Cells(5).Value,
                        row.Cells(6).Value, row.Cells(7).Value, row.Cells(8).Value, row.Cells(9).Value, row.Cells(10).Value,
                        row.Cells(11).Value, row.Cells(12).Value, "gasolinas", DBNull.Value, "", row.Cells(14).Value, "")
        Next

        Return dt
    End Function

    ''' <summary>
    ''' The loan button is usable only while the loan box is ticked.
    ''' </summary>
    Private Sub Chk_prestamo_CheckedChanged(sender As Object, e As EventArgs) Handles Chk_prestamo.CheckedChanged
        If Chk_prestamo.Checked = True Then
            btn_Prestamo.Enabled = True
        Else
            btn_Prestamo.Enabled = False
            ' The displayed name and id_EmpleadoPrestamos are both cleared, so RedireccionAccion
            ' falls back to id_Empleado when it picks empP.
            Nom_EmpleadoPrestamo.Clear()
            id_EmpleadoPrestamos = ""
        End If
    End Sub

    ''' <summary>
    ''' DesbloqueaDatosSolicitud runs first, and then every request, odometer, detail and total
    ''' field is reset. Setting cmb_provedor.SelectedIndex to 0 requires the provider list to hold
    ''' at least one item.
    ''' </summary>
    Private Sub Limpiar()
        DesbloqueaDatosSolicitud()
        ''-------------------datos de solicitud---
        txt_Responsable.Clear()
        txt_Odometro.Clear()
        txt_Vehiculo.Clear()
        txt_placas.Clear()
        ' Unticking the box raises CheckedChanged, which clears the loan name and id if the box
        ' had been ticked.
        Chk_prestamo.Checked = False
        dtp_fechaSol.Value = Date.Now
        txt_nuevoOdometro.Clear()
        cmb_provedor.SelectedIndex = 0
        txt_Concepto.Clear()
        txt_Litros.Clear()
        ' Resetting litrosOriginal means a later modify compares against the value freshly loaded
        ' by ModificarPedidoCaptura.
        litrosOriginal = 0
        ''--------------------datos del odometro---
        txt_odo.Clear()
        urlAzureOdometroFinal = ""
        rutaOdometroLocal = ""
        btn_ver_odometro.Enabled = True
        ''-------------------------------------
        DGV_Detalle.DataSource = Nothing
        DGV_Detalle.Rows.Clear()
        ''-------------------------------------
        id_EmpleadoPrestamos = ""
        id_vehiculo = ""
        id_Empleado = ""
        ' With pedidoSeleccionado empty, ModificarPedidoCaptura refuses to run until another row
        ' is selected.
        pedidoSeleccionado = ""
        estatusSeleccionado = ""
        DGV_Detalle.Rows.Clear()
        lbl1_Renglones.Clear()
        lbl1_impuestos.Clear()
        lbl1_Retenciones.Clear()
        lbl1_subtotal.Clear()
        lbl1_total.Clear()
        lbl1_Reales.Clear()

        lbl2_Rengolnes.Clear()
        lbl2_Impuestos.Clear()
        lbl2_Retenciones.Clear()
        lbl2_subtotal.Clear()
        lbl2_Total.Clear()
        lbl2_Reales.Clear()
    End Sub

    ''' <summary>
    ''' The grid is queried only when inicio is True, so filter events raised before then do
    ''' nothing. The start date is sent at 00:00:00 and the end date at 23:59:59 so both whole days
    ''' are included. In these custom formats, "/" becomes the culture's date separator.
    ''' </summary>
    Private Sub consultaGrid()
        Dim consulta As DataTable
        If inicio = True Then

            consulta = New DataTable
            consulta = _consActivos.ConsultaSolGasolinasTable(cmb_SucursalIni.SelectedValue.ToString, cmb_provedoresIni.SelectedValue.ToString, cmb_Estatus.Text, txt_T1_nombre.Text, txt_NomVehiculoIni.Text, dtpInicio.Value.ToString("yyyy/MM/dd 00:00:00"), dtpFin.Value.ToString("yyyy/MM/dd 23:59:59"), cmb_FiltroCarga.Text)

            ' The grid is unbound and cleared before the new table is bound.
            dgv_terrenos.DataSource = Nothing
            dgv_terrenos.Rows.Clear()
            dgv_terrenos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgv_terrenos.DataSource = consulta
            ' Column 1 is hidden, but CellClick still reads it. The selection is cleared and
            ' btn_AsignarCarga is disabled, so no row starts out selected.
            dgv_terrenos.Columns(1).Visible = False
            dgv_terrenos.ClearSelection()
            btn_AsignarCarga.Enabled = False

            Return


        End If
    End Sub

    Private Sub cmdRefrescar_Click(sender As Object, e As EventArgs)
        consultaGrid()
    End Sub

    ''' <summary>
    ''' Only the displayed text of column 0 is changed; the stored cell value stays the same. The
    ''' status is upper-cased and trimmed, so " captura " matches CAPTURA.
    ''' </summary>
    Private Sub dgv_terrenos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_terrenos.CellFormatting


        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            Try
                ' Obtener el estatus de la fila actual
                Dim estatus As String = ""

                ' Buscar la columna de estatus por nombre
                If dgv_terrenos.Columns.Contains("Estatus") Then
                    If dgv_terrenos.Rows(e.RowIndex).Cells("Estatus").Value IsNot Nothing Then
                        estatus = dgv_terrenos.Rows(e.RowIndex).Cells("Estatus").Value.ToString().ToUpper().Trim()
                    End If
                Else
                    ' Probar con columnas por índice si no existe por nombre
                    estatus = dgv_terrenos.Rows(e.RowIndex).Cells(7).Value.ToString().ToUpper().Trim()
                End If




                Select Case estatus
                    Case "CAPTURA"
                        e.Value = "CONFIRMAR"

                    Case "CONFIRMADO"
                        e.Value = "FINALIZAR"

                    Case "FINALIZADO"
                        e.Value = "VER"

                    Case Else
                        e.Value = "VER"
                End Select

            Catch ex As Exception

                e.Value = "VER"
            End Try

            ' Setting FormattingApplied makes the grid show e.Value as it is, with no further
            ' formatting.
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>
    ''' Any click on a data row stores the request id from cell 4 and the status from cell 1. A
    ''' click on the header clears both. Only clicks in column 0 go on to trigger an action.
    ''' </summary>
    Private Sub dgv_terrenos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_terrenos.CellClick
        If e.RowIndex >= 0 Then
            ' Obtener datos de la fila seleccionada
            Try

                Dim filaSeleccionada As DataGridViewRow = dgv_terrenos.Rows(e.RowIndex)


                If filaSeleccionada.Cells(4).Value IsNot Nothing Then
                    pedidoSeleccionado = filaSeleccionada.Cells(4).Value.ToString()
                End If

                If filaSeleccionada.Cells(1).Value IsNot Nothing Then
                    estatusSeleccionado = filaSeleccionada.Cells(1).Value.ToString()
                End If

            Catch ex As Exception
                Console.WriteLine("Error al seleccionar fila: " & ex.Message)
            End Try

            If e.ColumnIndex = 0 Then

                ' The action depends on the hidden cell 1 holding "CONFIRMAR" or "FINALIZAR". The
                ' dialogs show the request id from cell 4 and the employee from cell 8.
                If dgv_terrenos.Rows(e.RowIndex).Cells(1).Value.ToString = "CONFIRMAR" Then


                    ' Confirming is allowed only for users who hold the CONFIRMAR_GAS_PRA_OTROS
                    ' permission.
                    If _consActivos.PermisoConfirmar("CONFIRMAR_GAS_PRA_OTROS") Then
                        Dim datos As String
                        datos = dgv_terrenos.Rows(e.RowIndex).Cells(4).Value.ToString()


                        If MessageBox.Show("¿Confirmar la solicitud:" + datos + " del empleado: " + dgv_terrenos.Rows(e.RowIndex).Cells(8).Value.ToString() + " ?", "Confirmar", System.Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            ' Only a return value of 1 counts as success and reloads the grid. Any
                            ' other result changes nothing and shows no message.
                            If _absActivos.UpdateEstatusSolGas(datos, "CONFIRMAR") = 1 Then
                                consultaGrid()

                            End If
                        End If

                    Else
                        MessageBox.Show("Usted no tiene permisos para confirmar gastos de gasolina.", "Sin Permisos")
                    End If

                ElseIf dgv_terrenos.Rows(e.RowIndex).Cells(1).Value.ToString = "FINALIZAR" Then

                    Dim datos As String
                    datos = dgv_terrenos.Rows(e.RowIndex).Cells(4).Value.ToString()


                    If MessageBox.Show("¿Finalizar la solicitud:" + datos + " del empleado: " + dgv_terrenos.Rows(e.RowIndex).Cells(8).Value.ToString() + " ?", "Confirmar", System.Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        ' After a successful finalize, the grid is reloaded first and then the
                        ' success message is shown.
                        If _absActivos.UpdateEstatusSolGas(datos, "FINALIZAR") = 1 Then
                            consultaGrid()
                            MsgBox("Pedido: " & datos & " finalizado con éxito.")
                        End If
                    End If


                Else
                    ' A click on column 0 of a row with any other status does nothing.
                    Exit Sub
                End If

            End If

        Else
            pedidoSeleccionado = ""
            estatusSeleccionado = ""
        End If
    End Sub


    ''' <summary>
    ''' Each change to a filter reruns consultaGrid, including every keystroke in the name and
    ''' vehicle text boxes below.
    ''' </summary>
    Private Sub cmb_SucursalIni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SucursalIni.SelectedIndexChanged
        consultaGrid()
    End Sub

    Private Sub cmb_provedoresIni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_provedoresIni.SelectedIndexChanged
        consultaGrid()
    End Sub

    Private Sub cmb_Estatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Estatus.SelectedIndexChanged
        consultaGrid()
    End Sub

    Private Sub txt_T1_nombre_TextChanged(sender As Object, e As EventArgs) Handles txt_T1_nombre.TextChanged
        consultaGrid()
    End Sub

    Private Sub txt_NomVehiculoIni_TextChanged(sender As Object, e As EventArgs) Handles txt_NomVehiculoIni.TextChanged
        consultaGrid()
    End Sub


    'Busca para modificar
    Public Function ModificarPedidoCaptura() As Boolean
        ' A row must have been selected first, which sets pedidoSeleccionado. The form is filled
        ' by column position from the first row returned by ObtienePedidoSinDetalle. If no row
        ' comes back, the form is cleared and False is returned.
        If pedidoSeleccionado = "" Then
            MsgBox("Seleccione un pedido para modificar")
            Return False
        End If
        ' The odometer photo state is cleared before loading, so the previous request's URL is not
        ' kept when this request has none.
        urlAzureOdometroFinal = ""
        rutaOdometroLocal = ""
        txt_odo.Clear()

        Dim dtMaestro As DataTable = _consActivos.ObtienePedidoSinDetalle(pedidoSeleccionado)

        If dtMaestro.Rows.Count > 0 Then
            Dim row As DataRow = dtMaestro.Rows(0)

            'DATOS DE SOLICITUD
            txt_Responsable.Text = row.Item(1).ToString
            txt_Vehiculo.Text = row.Item(3).ToString
            txt_Odometro.Text = row.Item(2).ToString()
            txt_placas.Text = row.Item(4).ToString()
            id_vehiculo = CStr(row.Item(5).ToString)
            id_Empleado = CStr(row.Item(6).ToString)


            ' The loan flag is compared through late binding. When the flag is false,
            ' id_EmpleadoPrestamos is cleared only through CheckedChanged, and only if the box had
            ' been ticked before.
            If row.Item(7) = True Then 'Check prestamo true o false
                Chk_prestamo.Checked = True
                Nom_EmpleadoPrestamo.Text = row.Item(8).ToString
                id_EmpleadoPrestamos = CStr(row.Item(9).ToString())
            Else
                Chk_prestamo.Checked = False
                Nom_EmpleadoPrestamo.Clear()
            End If

            cmb_sucursalnew.Text = row.Item(10).ToString
            ' Date.Parse reads the stored text using the current culture.
            dtp_fechaSol.Value = Date.Parse(row.Item(11).ToString)
            txt_nuevoOdometro.Text = row.Item(12).ToString
            ' The provider is chosen by matching its value, not its displayed text.
            cmb_provedor.SelectedValue = row.Item(13).ToString
            txt_Concepto.Text = row.Item(14).ToString
            txt_Litros.Text = row.Item(15).ToString

            ' litrosOriginal records the loaded litres, which RedireccionAccion uses to decide
            ' whether to run the budget check. Text that cannot be parsed leaves it at 0.
            Decimal.TryParse(txt_Litros.Text.Trim(), litrosOriginal)

            'AZURE
            Try
                ' RutaOdometro is optional. Only the file name is shown in txt_odo, while the full
                ' URL is kept so that RedireccionAccion sends it again.
                If dtMaestro.Columns.Contains("RutaOdometro") AndAlso Not IsDBNull(row("RutaOdometro")) Then
                    Dim urlExistente As String = row("RutaOdometro").ToString()
                    If urlExistente.Length > 0 Then
                        urlAzureOdometroFinal = urlExistente
                        txt_odo.Text = Path.GetFileName(urlExistente)
                    End If
                End If
            Catch ex As Exception
                Console.WriteLine("Error al leer imagen: " & ex.Message)
            End Try


            ' Requests whose grid status is "CONFIRMAR" hide the conciliation tab. All other
            ' requests pick the tab by provider and then load their detail lines.
            If estatusSeleccionado = "CONFIRMAR" Then
                tab_Conciliar.Visible = False
            Else
                tab_Conciliar.Visible = True
                configComprobacion()
                rellenarDetalle()
            End If

            Return True
        End If
        Limpiar()

        Return False
    End Function

    ''' <summary>
    ''' The loaded rows are appended to DGV_Detalle, and the grid is not cleared here first.
    ''' Database names are mapped to grid columns as follows: fum to Fecha, Descripcion to concepto,
    ''' recibida to cantidad, impiva to impuestos, descto2 to retenciones, descto1 to ret,
    ''' rutaArchivo to ColRutaFile, and tyc to FolioTicket.
    ''' </summary>
    Private Sub rellenarDetalle()
        Dim dtDetalle As DataTable = _consActivos.ConsultaDetallePedido(pedidoSeleccionado)
        For Each fila As DataRow In dtDetalle.Rows
            Dim nuevaFila As DataGridViewRow = DGV_Detalle.Rows(DGV_Detalle.Rows.Add())
            nuevaFila.Cells("Eliminar").Value = "Eliminar"
            nuevaFila.Cells("renglon").Value = fila("renglon")
            nuevaFila.Cells("articulo").Value = fila("articulo")
            nuevaFila.Cells("Fecha").Value = fila("fum")
            nuevaFila.Cells("concepto").Value = fila("Descripcion")
            nuevaFila.Cells("cantidad").Value = fila("recibida")
            nuevaFila.Cells("Subtotal").Value = fila("subtotal")
            nuevaFila.Cells("impuestos").Value = fila("impiva")
            nuevaFila.Cells("retenciones").Value = fila("descto2")
            nuevaFila.Cells("Total").Value = fila("total")
            nuevaFila.Cells("iva").Value = fila("iva")
            nuevaFila.Cells("ret").Value = fila("descto1")
            nuevaFila.Cells("ColRutaFile").Value = fila("rutaArchivo")
            nuevaFila.Cells("ColVerFile").Value = "Ver" 'Button text
            nuevaFila.Cells("FolioTicket").Value = fila("tyc")
        Next
        ' The totals are recalculated only when there is at least one row.
        If DGV_Detalle.Rows.Count > 0 Then
            contarysumar()
        End If
    End Sub

    Private Sub dgv_terrenos_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles dgv_terrenos.RowPrePaint
        If e.RowIndex >= 0 Then

            Dim row As DataGridViewRow = dgv_terrenos.Rows(e.RowIndex)


            ' Both cells are looked up by name, so the grid must have columns named Estatus and
            ' Total.
            Dim estatusCell As DataGridViewCell = row.Cells("Estatus")
            Dim totalCell As DataGridViewCell = row.Cells("Total")


            If estatusCell.Value IsNot Nothing Then
                Dim estatus As String = estatusCell.Value.ToString().ToUpper().Trim()

                Dim montoAprobado As Decimal = 0
                If totalCell.Value IsNot Nothing AndAlso Not IsDBNull(totalCell.Value) Then
                    ' The currency symbol and thousands commas are removed before parsing, so
                    ' "$1,234.50" becomes 1234.50. Text that cannot be parsed leaves the amount at
                    ' 0.
                    Decimal.TryParse(totalCell.Value.ToString().Replace("$", "").Replace(",", "").Trim(), montoAprobado)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click on a data row stores the request id from cell 4 and the status from cell 1,
    ''' then calls cmdModificar_Click with no sender or event arguments.
    ''' </summary>
    Private Sub dgv_terrenos_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_terrenos.CellContentDoubleClick

        If e.RowIndex >= 0 Then
            pedidoSeleccionado = dgv_terrenos.Rows(e.RowIndex).Cells(4).Value.ToString()
            estatusSeleccionado = dgv_terrenos.Rows(e.RowIndex).Cells(1).Value.ToString()
            cmdModificar_Click(Nothing, Nothing)
        Else
            pedidoSeleccionado = ""
            estatusSeleccionado = ""
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' This runs when a request is loaded and whenever the provider changes while the tab is
    ''' visible. The provider names are compared exactly, including case, against the combo's
    ''' displayed text.
    ''' </summary>
    Public Sub configComprobacion()
        ' With esMidaza set, the first tab is always used. Otherwise the supplier name picks the
        ' tab and records it in selGasolinera. Other supplier names change neither.
        If esMidaza Then
            tab_Conciliar.SelectedIndex = 0
        Else
            If cmb_provedor.Text = "GASNGO" Then
                selGasolinera = "GASNGO"
                tab_Conciliar.SelectedIndex = 0
            ElseIf cmb_provedor.Text = "SI VALE" Then
                selGasolinera = "SI VALE"
                tab_Conciliar.SelectedIndex = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every tab change is forced back to the tab chosen for the provider, so the user cannot
    ''' switch tabs. The text "System.Data.DataRowView", which is what a DataRowView item returns
    ''' from ToString, also leads to the first tab. When selGasolinera is empty, the selection is
    ''' left unchanged.
    ''' </summary>
    Private Sub tab_Conciliar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tab_Conciliar.SelectedIndexChanged
        If esMidaza Then
            tab_Conciliar.SelectedIndex = 0
        Else
            If selGasolinera = "GASNGO" Or selGasolinera = "System.Data.DataRowView" Then
                tab_Conciliar.SelectedIndex = 0
            ElseIf selGasolinera = "SI VALE" Then
                tab_Conciliar.SelectedIndex = 1
            End If
        End If
    End Sub


    ''' <summary>
    ''' While the conciliation tab is hidden, a provider change leaves the tab selection untouched.
    ''' </summary>
    Private Sub cmb_provedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_provedor.SelectedIndexChanged
        If Me.tab_Conciliar.Visible = True Then
            configComprobacion()
        End If
    End Sub

    ''' <summary>
    ''' This adds columns to dtDetallePedido without checking whether they already exist. Calling it
    ''' twice on the same table throws DuplicateNameException. Its last six columns differ from the
    ''' table built by TablaDetalleLLenado.
    ''' </summary>
    Public Sub CrearDtDetalleArticulos()
        dtDetallePedido.Columns.Add("renglon", GetType(Integer))
        dtDetallePedido.Columns.Add("articulo", GetType(String))
        dtDetallePedido.Columns.Add("Fecha", GetType(Date))
        dtDetallePedido.Columns.Add("concepto", GetType(String))
        dtDetallePedido.Columns.Add("cantidad", GetType(Double))
        dtDetallePedido.Columns.Add("Subtotal", GetType(Double))
        dtDetallePedido.Columns.Add("impuestos", GetType(Double))
        dtDetallePedido.Columns.Add("retenciones", GetType(Double))
        dtDetallePedido.Columns.Add("Total", GetType(Double))
        dtDetallePedido.Columns.Add("iva", GetType(Integer))
        dtDetallePedido.Columns.Add("ret", GetType(Integer))
        dtDetallePedido.Columns.Add("Xml", GetType(String))
        dtDetallePedido.Columns.Add("ColVerXML", GetType(String))
        dtDetallePedido.Columns.Add("Ticket", GetType(Byte()))
        dtDetallePedido.Columns.Add("ColVerTicket", GetType(String))
        dtDetallePedido.Columns.Add("FolioTicket", GetType(String))
        dtDetallePedido.Columns.Add("ColRutaOdometro", GetType(String))
    End Sub


    ''' <summary>
    ''' The target is passed to Process.Start, which opens it with its associated program. A
    ''' Win32Exception is shown only for the one error code tested here, and any other
    ''' Win32Exception is ignored without a message. All other exceptions are shown.
    ''' </summary>
    Public Sub AbrirEnNavegador(ByVal target As String)
        Try
            Process.Start(target)
        Catch win32Ex As Win32Exception
            If win32Ex.ErrorCode = -2147467259 Then
                MessageBox.Show(win32Ex.Message)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
