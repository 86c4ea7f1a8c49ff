''' <summary>
''' Lists gift-article rows from a stored procedure, filtered by customer, invoice, branch and an
''' optional date range, and opens a row for editing on double-click. On load it sets the start date
''' to the first of the current month, fills the branch list, and then runs the first query. Every
''' database call goes through the shared query helper, passing a dictionary that holds the
''' procedure name under "nameProcedure" and the procedure's parameters. A customer can be typed in
''' or picked from a dialog; either way, its name is looked up with option 3. The grid is queried
''' again after the edit dialog closes.
''' </summary>
Public Class FrmEntregaArtRegalo
    Dim _consultasArticulosRegalo As New ClaseRegaloArticulosGeneral

    Private Sub txtCiiId_LostFocus(sender As Object, e As EventArgs) Handles txtCiiId.LostFocus
        ' A blank id has nothing to look up, so the name box is just emptied.
        If Not String.IsNullOrWhiteSpace(txtCiiId.Text.Trim()) Then
            Try
                Dim _param As New Dictionary(Of String, Object) From {
                    {"nameProcedure", "alm.Articulos_regalo_abc"},
                    {"@opc", 3},
                    {"@Factura", "0"},
                    {"@xFecha", IIf(chkFechas.Checked, 1, 0)},
                    {"@FechaInicio", dtpInicio.Value},
                    {"@FechaFin", dtpFin.Value},
                    {"@IdCliente", CInt(txtCiiId.Text)},
                    {"@Sucursal", CmbSucursal.Text},
                    {"@iError", 0},
                    {"@msg", ""}
                }
                Dim dataTableConsulta As DataTable = _consultasArticulosRegalo.GetConsultaSP(_param)
                If dataTableConsulta IsNot Nothing AndAlso dataTableConsulta.Rows.Count > 0 Then
                    ' The customer name is read from the second column of the first returned row;
                    ' no rows means no such customer, so the name is cleared.
                    txtCiNombre.Text = dataTableConsulta.Rows(0).Item(1).ToString()
                Else
                    txtCiNombre.Clear()
                End If
            Catch ex As Exception
                txtCiNombre.Clear()
                ' Any failure ends here and leaves the name empty, including CInt throwing on text
                ' that isn't a whole number.
                MsgBox("Error: " & ex.Message)
            End Try
        Else
            txtCiNombre.Clear()
        End If
    End Sub

    Private Sub BtnBuscaClienteConsulta_Click(sender As Object, e As EventArgs) Handles BtnBuscaClienteConsulta.Click
        Dim _frm As New frmSelCliente()
        _frm.ShowDialog()
        If NetVariables.Glb_IdCliente = "" Then Exit Sub ' Cancelar leaves the customer as it was.
        ' Passing through CInt normalises the id text, so an id of "0042" shows as 42.
        txtCiiId.Text = CInt(NetVariables.Glb_IdCliente)
        ' The handler is called directly because the text box never lost focus. Its arguments are
        ' unused, so Nothing is passed.
        txtCiiId_LostFocus(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Only the customer fields are cleared; the grid keeps its rows until the next query.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        txtCiiId.Clear()
        txtCiNombre.Clear()
    End Sub

    Private Sub resetCliente()
        txtCiNombre.Clear()
    End Sub
    Private Sub txtCiiId_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCiiId.KeyPress
        ' Control characters are let through so Backspace still edits the box.
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub chkFechas_CheckedChanged(sender As Object, e As EventArgs) Handles chkFechas.CheckedChanged
        If chkFechas.Checked = True Then
            ' This only shows or hides the date group. The queries send @xFecha from the checkbox
            ' itself.
            GbxFechas.Visible = True
        Else
            GbxFechas.Visible = False
        End If
    End Sub

    Private Sub FrmEntregaArtRegalo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim fechaActual As Date = Date.Now
        ' Today's date maps to day 1 of the same month and year. dtpFin keeps its own value.
        Dim primerDiaMes As New Date(fechaActual.Year, fechaActual.Month, 1)
        dtpInicio.Value = primerDiaMes

        LlenarSucursales()
        If CmbSucursal.Items.Count > 0 Then
            CmbSucursal.SelectedIndex = 0
        End If

        ' The query runs after the branch list is filled, so @Sucursal carries the selected branch
        ' text.
        Consulta()
    End Sub
    Private Sub CmdConsultar_Click(sender As Object, e As EventArgs) Handles CmdConsultar.Click
        Consulta()
    End Sub

    Private Sub Consulta()
        Try
            ' These defaults are sent when the customer or invoice box is blank.
            Dim _Cliente As Integer = 0
            Dim _Factura As String = "0"
            If Not String.IsNullOrWhiteSpace(txtCiiId.Text.Trim()) Then
                _Cliente = CInt(txtCiiId.Text)

            End If

            If Not String.IsNullOrWhiteSpace(txtFactura.Text.Trim()) Then
                _Factura = txtFactura.Text
            End If

            Dim _param As New Dictionary(Of String, Object) From {
                {"nameProcedure", "alm.Articulos_regalo_abc"},
                {"@opc", IIf(chkEntregados.Checked, 1, 2)},
                {"@Factura", _Factura},
                {"@IdCliente", _Cliente},
                {"@xFecha", IIf(chkFechas.Checked, 1, 0)},
                {"@FechaInicio", dtpInicio.Value},
                {"@FechaFin", dtpFin.Value},
                {"@Sucursal", CmbSucursal.Text},
                {"@iError", 0},
                {"@msg", ""}
            }

            Dim _dataTableConsulta As DataTable = _consultasArticulosRegalo.GetConsultaSP(_param)
            ' The data source is dropped first because clearing the rows of a bound grid throws.
            dgv_Detalle.DataSource = Nothing
            dgv_Detalle.Rows.Clear()
            dgv_Detalle.DataSource = _dataTableConsulta
        Catch ex As Exception
            dgv_Detalle.DataSource = Nothing
            dgv_Detalle.Rows.Clear()
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub LlenarSucursales()
        Try
            ' A different procedure with option 3 supplies the branch list. The other parameters
            ' are filled with blank or zero values, plus the current user and time.
            Dim _param As New Dictionary(Of String, Object) From {
                {"nameProcedure", "alm.Articulos_regalo_abc_cambio"},
                {"@opc", 3},
                {"@Factura", ""},
                {"@Articulo", ""},
                {"@CanPendiente", 0},
                {"@CanEntregada", 0},
                {"@idUsuario", NetVariables.Glb_Usuario},
                {"@FechaFum", Date.Now},
                {"@iError", 0},
                {"@msg", ""}
            }

            Dim _dataTableConsulta As DataTable = _consultasArticulosRegalo.GetConsultaSP(_param)

            ' Limpiar ComboBox antes de llenarlo
            CmbSucursal.Items.Clear()

            ' Llenar ComboBox con los datos obtenidos
            For Each row As DataRow In _dataTableConsulta.Rows
                ' Only the first column of each row becomes a combo item.
                CmbSucursal.Items.Add(row(0).ToString())
            Next
            If CmbSucursal.Items.Count > 0 Then
                CmbSucursal.SelectedIndex = 0
            End If
        Catch ex As Exception
            ' If loading fails the list stays empty, and later queries send an empty branch.
            CmbSucursal.Items.Clear()
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub dgv_Detalle_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalle.CellDoubleClick
        ' Double-clicking the column header gives a RowIndex of -1.
        If e.RowIndex >= 0 Then ' Asegúrate de que la selección sea dentro de los límites de las filas

            ' Obtén la fila seleccionada
            Dim selectedRow As DataGridViewRow = dgv_Detalle.Rows(e.RowIndex)

            ' Extrae los datos de las celdas necesarios
            Dim factura As String = selectedRow.Cells(1).Value.ToString()
            ' Cells 1, 4 and 5 are read by position, so they depend on the procedure's column
            ' order.
            Dim claveArticulo As String = selectedRow.Cells(4).Value.ToString()
            Dim nombreArticulo As String = selectedRow.Cells(5).Value.ToString()

            ' Crea una instancia del formulario de modificación y establece sus propiedades
            Dim frmModificarRegalo As New Frm_ModArtRegalo()
            frmModificarRegalo.Factura = factura
            frmModificarRegalo.Articulo = claveArticulo
            frmModificarRegalo.NomArticulo = nombreArticulo

            ' Muestra el formulario
            frmModificarRegalo.ShowDialog()
            ' The grid is refreshed however the dialog was closed.
            Consulta()
        End If
    End Sub
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        ' Closing the form drops its query helper along with it.
        Me.Close()
    End Sub

End Class
