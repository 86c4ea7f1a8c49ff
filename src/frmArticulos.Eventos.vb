' Event handlers for the article catalogue form: they build the catalogue report, refresh the
' cascading division, department and family lists, keep checkbox pairs consistent, load an article
' image, default blank IVA values and open child dialogs for the selected grid row. A report
' starts in CmdReporte_Click, which calls GeneraReporteArticulos to run the query from
' EstableceSql on the shared connection Glb_cnnServer and fill DtArticulos, then binds that table
' to the loaded Crystal report. The "new item" buttons show a modal dialog, reload the matching
' combo and then select the text held in the form-level variables aDivision, aDepartamento or
' aFamilia, which the LostFocus handlers also write. Leyenda mirrors the unit and capacity inputs
' into summary text boxes whenever any of them changes.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles

Partial Public Class frmArticulos
    Inherits System.Windows.Forms.Form

#Region "REPORTES"

    ''' <summary>
    ''' The report window opens only when the user answers Yes and GeneraReporteArticulos returns
    ''' True, which needs at least one row; an empty result shows nothing and gives no message.
    ''' </summary>
    Private Sub CmdReporte_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdReporte.Click
        If MsgBox("Deseas Generar El Reporte del Catalogo de Articulos : ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Generar Reporte de Catalogo de Articulos") = MsgBoxResult.Yes Then
            If GeneraReporteArticulos() = True Then
                Dim FrmReporte As New FrmReporte
                ' The title carries the status filter chosen in CboEstatusConsulta and is passed
                ' to the report's Filtro formula below.
                Dim Titulo As String = "Reporte del Catalogo de Articulos ( Estatus : " & Trim(CboEstatusConsulta.Text) & ") "
                NombreReporteCrystal = "rptArticulos.rpt"
                Reporte.Load(GlbXmlRutaAccesoReportes & "\" & NombreReporteCrystal)
                ' Each formula text is wrapped in single quotes so the report treats it as a
                ' string literal rather than as a formula expression.
                Reporte.DataDefinition.FormulaFields("Empresa").Text = "'" & Trim(Glb_Id_Empresa) & "'"
                Reporte.DataDefinition.FormulaFields("DetallesEmpresa").Text = "'" & Trim(Glb_DomicilioEmpresa) & "'"
                Reporte.DataDefinition.FormulaFields("Filtro").Text = "'" & Trim(Titulo) & "'"
                ' The data source is set after the formulas, using the table that
                ' GeneraReporteArticulos has just refilled.
                Reporte.SetDataSource(DtArticulos)
                FrmReporte.Text = "Reporte General del Catalogo de Articulos"
                FrmReporte.Visor.ReportSource = Reporte
                FrmReporte.WindowState = FormWindowState.Maximized
                FrmReporte.Show()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills DtArticulos from the catalogue query and returns True only if the reader returned
    ''' rows. Any runtime error jumps to L0, which restores the cursor, closes the reader, shows the
    ''' error text and returns False.
    ''' </summary>
    Private Function GeneraReporteArticulos() As Boolean
        On Error GoTo L0

        Dim _Sql As String

        Dim cmd As SqlCommand
        Dim dtrArticulosDetalle As SqlDataReader

        _Sql = EstableceSql()
        GeneraReporteArticulos = False

        'Obtener la consulta de los articulos

        cmd = New SqlCommand(_Sql, Glb_cnnServer)
        ' The reader holds the shared connection until it is closed, so both the normal path and
        ' the error path close it before returning.
        dtrArticulosDetalle = cmd.ExecuteReader
        Cursor = Cursors.WaitCursor
        Contador = 0
        ' The table is cleared first, so running the report again replaces the earlier rows
        ' instead of adding to them.
        DtArticulos.Rows.Clear()

        If dtrArticulosDetalle.HasRows Then
            While dtrArticulosDetalle.Read
                RowTemp = DtArticulos.NewRow
                RowTemp("Articulo") = Trim(dtrArticulosDetalle("CodigoSDK"))
                RowTemp("Nombre") = Trim(dtrArticulosDetalle("Nombre"))
                RowTemp("Codigo") = Trim(dtrArticulosDetalle("Consecutivo"))
                RowTemp("Division") = Trim(dtrArticulosDetalle("Division"))
                RowTemp("Depto") = Trim(dtrArticulosDetalle("Depto"))
                RowTemp("UnidadVta") = Trim(dtrArticulosDetalle("UnidadVta"))
                RowTemp("Marca") = Trim(dtrArticulosDetalle("Marca"))
                ' The catalogue query (EstableceSql) returns no cost, price or comments, so these
                ' report columns stay empty.
                RowTemp("Costo_Compra") = ""
                RowTemp("Precio_Venta") = ""
                RowTemp("Iva") = Trim(dtrArticulosDetalle("Iva"))
                RowTemp("Comentarios") = ""
                RowTemp("Estatus") = Trim(dtrArticulosDetalle("Estatus"))
                DtArticulos.Rows.Add(RowTemp)
                ' Contador counts the rows copied; for example, three rows read leaves it at 3.
                Contador = Contador + 1
            End While

            GeneraReporteArticulos = True
        End If

        Cursor = Cursors.Default
        dtrArticulosDetalle.Close()
        dtrArticulosDetalle = Nothing

        Exit Function
L0:
        Cursor = Cursors.Default
        ' The check is needed because the error may occur before ExecuteReader has assigned the
        ' reader, for example while building the SQL.
        If dtrArticulosDetalle IsNot Nothing Then dtrArticulosDetalle.Close()
        dtrArticulosDetalle = Nothing
        GeneraReporteArticulos = False
        MsgBox(Err.Description, vbOKOnly, "Error ( GeneraReporteArticulos )")
    End Function
#End Region
    ''' <summary>
    ''' Marks the Enter key as handled so the text box does not process it any further.
    ''' </summary>
    Private Sub txtArticuloConsulta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' After the modal dialog closes, the division list is reloaded so the new entry appears, and
    ''' it is then selected by the text held in aDivision.
    ''' </summary>
    Private Sub BtnNuevaDivision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNuevaDivision.Click
        frmNuevaDivision.ShowDialog()
        CargaDivisiones(CmbDivision, False)
        CmbDivision.Text = Trim(aDivision)
    End Sub
    Private Sub BtnNuevoDepartamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNuevoDepartamento.Click
        frmNuevoDepartamento.ShowDialog()
        CargaDepartamentos(CmbDepartamento, "", False)
        CmbDepartamento.Text = Trim(aDepartamento)
    End Sub

    ''' <summary>
    ''' Families depend on both the current division and the current department, so both selected
    ''' values are passed when the list is reloaded.
    ''' </summary>
    Private Sub BtnNuevaMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNuevaMarca.Click
        frmNuevaFamila.ShowDialog()
        CargaFamilias(CmbFamilia, CmbDivision.SelectedValue, CmbDepartamento.SelectedValue, False)
        CmbFamilia.Text = Trim(aFamilia)

    End Sub
    ''' <summary>
    ''' The consultation family list is refreshed only when both consultation combos have items, so
    ''' it always reflects the current division and department.
    ''' </summary>
    Private Sub CboDivisionConsulta_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDivisionConsulta.LostFocus
        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            CargaFamilias(CboFamiliaConsulta, CboDivisionConsulta.SelectedValue, CboDeptoConsulta.SelectedValue, True)
        End If
    End Sub

    ''' <summary>
    ''' The guard checks the consultation combos. When either is empty, the shared aDivision and
    ''' aFamilia selections are cleared instead of being read from the edit combos.
    ''' </summary>
    Private Sub CmbDivision_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDivision.LostFocus
        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            aDivision = Trim(CmbDivision.SelectedValue)
            CargaFamilias(CmbFamilia, CmbDivision.SelectedValue, CmbDepartamento.SelectedValue, False)
            aFamilia = CmbFamilia.SelectedValue
        Else
            aDivision = ""
            aFamilia = ""
        End If
    End Sub

    Private Sub CmbDepartamento_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDepartamento.LostFocus
        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            aDepartamento = CmbDepartamento.SelectedValue
            CargaFamilias(CmbFamilia, CmbDivision.SelectedValue, CmbDepartamento.SelectedValue, False)
        End If
        ' aFamilia is taken from the family combo whether or not the list was reloaded.
        aFamilia = CmbFamilia.SelectedValue
    End Sub

    Private Sub CboDeptoConsulta_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDeptoConsulta.LostFocus
        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            CargaFamilias(CboFamiliaConsulta, CboDivisionConsulta.SelectedValue, CboDeptoConsulta.SelectedValue, True)
        End If
    End Sub
    ''' <summary>
    ''' Together with ChkSinInv_CheckedChanged, this keeps at least one of the two boxes checked:
    ''' unchecking the last checked box checks the other. That change fires the other handler, which
    ''' finds one box checked and stops, so the handlers do not loop.
    ''' </summary>
    Private Sub ChkInventariable_CheckedChanged(sender As Object, e As EventArgs) Handles ChkInventariable.CheckedChanged
        If ChkInventariable.Checked = False And ChkSinInv.Checked = False Then
            ChkSinInv.Checked = True
        End If
    End Sub
    Private Sub ChkSinInv_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSinInv.CheckedChanged
        If ChkInventariable.Checked = False And ChkSinInv.Checked = False Then
            ChkInventariable.Checked = True
        End If
    End Sub

    Private Sub btnbuscar_Click(sender As Object, e As EventArgs) Handles btnbuscar.Click

        ' create a new instance of the OpenFileDialog class

        Dim objFrm As New System.Windows.Forms.OpenFileDialog

        With objFrm
            ' define the filters, seperate each with a | like below
            .Filter = "Archivo JPG|*.jpg;*.jpeg|PNG|*.png"

            .FileName = ""

            ' define the title of the dialog box
            .Title = "Carga Imagen de los Articulos"

            ' define the initial directory
            .InitialDirectory = ""


        End With

        ' display the dialog box and if the user selects a file name...
        If objFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Image.FromFile keeps the file open while the image is in use, so the chosen file
            ' stays locked while the picture box shows it.
            pictureBox1.Image = System.Drawing.Image.FromFile(objFrm.FileName)
            pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage ' StretchImage


        End If



    End Sub

    Private Sub btnNvaMarca_Click(sender As Object, e As EventArgs) Handles btnNvaMarca.Click
        frmNuevaMarca.txtTipo.Text = "ARTICULOS"
        frmNuevaMarca.ShowDialog()
        ' The list is reloaded for the same "ARTICULOS" type that was passed to the dialog through
        ' txtTipo.
        CargaMarcas(CmbMarca, "ARTICULOS", False)
        CmbDivision.Text = Trim(aDivision)
    End Sub

    ''' <summary>
    ''' When checked, the user types the article code by hand. When unchecked, the field is locked
    ''' and takes the value of TxtCodigo.
    ''' </summary>
    Private Sub chkCodigoAut_Click(sender As Object, e As EventArgs) Handles chkCodigoAut.Click
        If chkCodigoAut.Checked = True Then
            TxtArticulo.Enabled = True
            TxtArticulo.Text = ""
            TxtArticulo.Focus()
        Else
            TxtArticulo.Enabled = False
            TxtArticulo.Text = TxtCodigo.Text
        End If
    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick
        Dim Ind = e.RowIndex
        ' Header clicks report a RowIndex of -1, so they are ignored.
        If (Ind >= 0) Then
            Dim cdgArticulo As String = Grid.Rows(Ind).Cells("ColArticulo").Value
            Dim cds_Articulo As String = Grid.Rows(Ind).Cells("ColNombre").Value
            ' Only clicks in the column named COLAPLICACIONES open the applications dialog; the
            ' name is compared trimmed and in upper case.
            If Grid.Columns(e.ColumnIndex).Name.Trim.ToUpper = "COLAPLICACIONES" And Grid.CurrentCell.RowIndex <= Grid.Rows.Count() - 1 And Grid.Rows.Count() >= 1 Then
                frmAplicacionArtMaq.lblArticulo.Text = cdgArticulo
                frmAplicacionArtMaq.lblDescripcion.Text = cds_Articulo
                frmAplicacionArtMaq.ShowDialog()
            End If
        End If

    End Sub

    Private Sub CmbIva_LostFocus(sender As Object, e As EventArgs) Handles CmbIva.LostFocus
        ' A blank value is replaced with 16 when the control loses focus.
        If Len(Trim(CmbIva.Value)) <= 0 Then
            CmbIva.Value = 16
        End If
    End Sub

    Private Sub cmbIvaFron_LostFocus(sender As Object, e As EventArgs) Handles cmbIvaFron.LostFocus
        ' A blank value here defaults to 8 instead.
        If Len(Trim(cmbIvaFron.Value)) <= 0 Then
            cmbIvaFron.Value = 8
        End If
    End Sub

    Private Sub txtPesoUVta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPesoUVta.KeyPress
        ' Keystroke filtering for this numeric field is delegated to VOficina.Key_NumerosyDecimal,
        ' as it is for the two capacity fields below.
        VOficina.Key_NumerosyDecimal(txtPesoUVta, e)
    End Sub

    Private Sub txtCapacidadBase_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCapacidadBase.KeyPress
        VOficina.Key_NumerosyDecimal(txtCapacidadBase, e)
    End Sub

    Private Sub txtCapacidadVta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCapacidadVta.KeyPress
        VOficina.Key_NumerosyDecimal(txtCapacidadVta, e)
    End Sub

    ''' <summary>
    ''' Copies the current unit and capacity inputs into the summary boxes; the sale unit appears in
    ''' two of them.
    ''' </summary>
    Sub Leyenda()
        txtUnidadCompra1.Text = CmbUnidadCompra.Text
        txtUnidadVenta1.Text = CmbUnidadVta.Text
        txtCapacidadVenta1.Text = txtCapacidadVta.Text
        txtUnidadVenta2.Text = CmbUnidadVta.Text
        txtCapacidadOperacion1.Text = txtCapacidadBase.Text
        txtUnidadOperacion1.Text = CmbUnidadBase.Text
    End Sub
    ''' <summary>
    ''' Every unit combo change and every capacity field losing focus re-runs Leyenda, so the
    ''' summary always matches the inputs.
    ''' </summary>
    Private Sub CmbUnidadBase_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbUnidadBase.SelectedValueChanged
        Leyenda()
    End Sub

    Private Sub CmbUnidadCompra_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbUnidadCompra.SelectedValueChanged
        Leyenda()
    End Sub

    Private Sub CmbUnidadVta_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbUnidadVta.SelectedValueChanged
        Leyenda()
    End Sub

    Private Sub txtCapacidadBase_LostFocus(sender As Object, e As EventArgs) Handles txtCapacidadBase.LostFocus
        Leyenda()
    End Sub

    Private Sub txtCapacidadVta_LostFocus(sender As Object, e As EventArgs) Handles txtCapacidadVta.LostFocus
        Leyenda()
    End Sub

    Private Sub FrameConsultas_Enter(sender As Object, e As EventArgs) Handles FrameConsultas.Enter

    End Sub

    Private Sub btnDimensiones_Click(sender As Object, e As EventArgs) Handles btnDimensiones.Click
        Dim cdgArticulo As String, cds_Articulo As String
        Dim ut As New calvaTix.RegistroReparto.Utils
        ' A selected grid row is required; without one, a warning built from the RENGLON_NO_SEL
        ' message key is shown and nothing opens.
        If Grid.SelectedRows.Count() = 0 Then
            ut.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error")
            Exit Sub
        End If

        cdgArticulo = Grid.SelectedRows(0).Cells("ColArticulo").Value
        cds_Articulo = Grid.SelectedRows(0).Cells("ColNombre").Value
        ' The dimensions dialog receives the article code, the article name and the current
        ' company id.
        Dim Modal As New frmArticulosDimensiones(cdgArticulo, cds_Articulo, Glb_Id_Empresa)
        Modal.ShowDialog()
    End Sub
End Class
