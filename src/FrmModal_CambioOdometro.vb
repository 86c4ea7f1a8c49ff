Public Class FrmModal_CambioOdometro
    Public pedido As String
    Private T_ABC_Activos As New ABC_Activos

    Private Sub CmdCancela_Click(sender As Object, e As EventArgs) Handles CmdCancela.Click
        Me.Close()
    End Sub

    Private Sub FrmModal_CambioOdometro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblPedido.Text = "Pedido: " & pedido
        TrearerEncabezado()
        TrearerAfectados()
    End Sub

    ''' <summary>
    ''' Option 1 returns the header; only the first row is used, and columns are read by position
    ''' 0–4, so the procedure's column order must match vehicles, employee, litres, previous and new
    ''' odometer.
    ''' </summary>
    Private Sub TrearerEncabezado()
        Dim dt_DatosHd As New DataTable

        ' The procedure takes @pedidosModifcar on every option, so an empty table with the same
        ' five columns as the update table is sent here.
        dt_DatosHd.Columns.Add("Campo1")
        dt_DatosHd.Columns.Add("Campo2")
        dt_DatosHd.Columns.Add("Campo3")
        dt_DatosHd.Columns.Add("Campo4")
        dt_DatosHd.Columns.Add("Campo5")

        Dim Condicion As New Dictionary(Of String, Object)
        Condicion.Add("nameProcedure", "acf.ABC_Odometros")
        Condicion.Add("@Pedido", pedido)
        Condicion.Add("@Opcion", 1)
        Condicion.Add("@pedidosModifcar", dt_DatosHd)
        Condicion.Add("@iError", 0)
        Condicion.Add("@msg", "N/A")

        'Envia paramtros y manda a llamar el PA segun el OPCION del segundo parametro y la sentecia SQL.
        Dim dt_Resultado As DataTable = T_ABC_Activos.GetConsultaSP(Condicion)

        ' A nonzero @iError after the call means the procedure reported a failure, and @msg
        ' carries its text.
        If CInt(Condicion("@iError")) = 0 Then
            Dim num_rows_dts = dt_Resultado.Rows.Count
            If num_rows_dts >= 1 Then

                txt_Vehiculos.Text = dt_Resultado.Rows(0)(0).ToString
                txtEmpleado.Text = dt_Resultado.Rows(0)(1).ToString
                txtLitros.Text = dt_Resultado.Rows(0)(2).ToString
                txtOdoAnterior.Text = dt_Resultado.Rows(0)(3).ToString
                txtOdoNuevo.Text = dt_Resultado.Rows(0)(4).ToString

            Else
                MsgBox("No se encontro el pedido.")
            End If
        Else

            Dim sMsj As String = Condicion("@msg").ToString
            MsgBox("Error en el procedimiento almacenado: " & sMsj, vbCritical, "Error")
        End If
    End Sub

    ''' <summary>
    ''' Option 2 lists the records affected by the order in the grid; column 0 is locked so the
    ''' identifier sent back in the update cannot be edited.
    ''' </summary>
    Private Sub TrearerAfectados()
        Dim dt_DatosHd As New DataTable

        dt_DatosHd.Columns.Add("Campo1")
        dt_DatosHd.Columns.Add("Campo2")
        dt_DatosHd.Columns.Add("Campo3")
        dt_DatosHd.Columns.Add("Campo4")
        dt_DatosHd.Columns.Add("Campo5")

        Dim Condicion As New Dictionary(Of String, Object)
        Condicion.Add("nameProcedure", "acf.ABC_Odometros")
        Condicion.Add("@Pedido", pedido)
        Condicion.Add("@Opcion", 2)
        Condicion.Add("@pedidosModifcar", dt_DatosHd)
        Condicion.Add("@iError", 0)
        Condicion.Add("@msg", "N/A")

        'Envia paramtros y manda a llamar el PA segun el OPCION del segundo parametro y la sentecia SQL.
        Dim dt_Resultado As DataTable = T_ABC_Activos.GetConsultaSP(Condicion)

        If CInt(Condicion("@iError")) = 0 Then
            Dim num_rows_dts = dt_Resultado.Rows.Count
            If num_rows_dts >= 1 Then
                ' The DataSource is cleared before Rows.Clear because a DataGridView raises an
                ' exception when rows are cleared while it is data-bound.
                dgvAfectados.DataSource = Nothing
                dgvAfectados.Rows.Clear()
                dgvAfectados.DataSource = dt_Resultado
                dgvAfectados.Columns(0).ReadOnly = True
            Else
                dgvAfectados.DataSource = Nothing
                dgvAfectados.Rows.Clear()
            End If
        Else

            Dim sMsj As String = Condicion("@msg").ToString
            MsgBox("Error en el procedimiento almacenado: " & sMsj, vbCritical, "Error")
        End If
    End Sub

    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click
        actualizarOdometro()
    End Sub

    ''' <summary>
    ''' The first row describes the order itself: pedido "123" with readings 1500 and 1520 and the
    ''' box checked gives ("123", "1500", "1520", "SI", ""). Each grid row then adds (cell 0, cell
    ''' 3, cell 4, "", "").
    ''' </summary>
    Private Sub actualizarOdometro()
        Dim dt_Datos As New DataTable

        dt_Datos.Columns.Add("Campo1")
        dt_Datos.Columns.Add("Campo2")
        dt_Datos.Columns.Add("Campo3")
        dt_Datos.Columns.Add("Campo4")
        dt_Datos.Columns.Add("Campo5")

        dt_Datos.Rows.Add(pedido, txtOdoAnterior.Text, txtOdoNuevo.Text, IIf(chkFijar.Checked, "SI", "NO"), "")

        ' Validar si el DataGridView tiene filas
        If dgvAfectados.Rows.Count >= 1 Then
            For Each row As DataGridViewRow In dgvAfectados.Rows

                dt_Datos.Rows.Add(row.Cells(0).Value.ToString(), row.Cells(3).Value.ToString(),
                                  row.Cells(4).Value.ToString(), "", "")
            Next
        End If

        ' Campo2 and Campo3 of every row must be numeric; the first bad value, such as "15a0",
        ' shows a message and returns before option 3 is called, so nothing is updated.
        For Each row As DataRow In dt_Datos.Rows
            Dim valor1 = row("Campo2").ToString
            If Not IsNumeric(valor1) Then
                MessageBox.Show(valor1.ToString & " - No se admite ", "Error",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim valor2 = row("Campo3").ToString
            If Not IsNumeric(valor2) Then
                MessageBox.Show(valor2.ToString & " - No se admite ", "Error",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        Next

        Dim Condicion As New Dictionary(Of String, Object)
        Condicion.Add("nameProcedure", "acf.ABC_Odometros")
        Condicion.Add("@Pedido", pedido)
        Condicion.Add("@Opcion", 3)
        Condicion.Add("@pedidosModifcar", dt_Datos)
        Condicion.Add("@iError", 0)
        Condicion.Add("@msg", "N/A")

        'Envia paramtros y manda a llamar el PA segun el OPCION del segundo parametro y la sentecia SQL.
        T_ABC_Activos.GetConsultaSP(Condicion)


        ' Only on success does the form close; on error it stays open with the user's edits
        ' intact.
        If CInt(Condicion("@iError")) = 0 Then 'Valida si el PA marca error

            MsgBox("Kilometrajes actualizados")
            Me.Close()

        Else

            Dim sMsj As String = Condicion("@msg").ToString
            MsgBox("Error en el procedimiento almacenado: " & sMsj, vbCritical, "Error")
        End If
    End Sub

End Class
