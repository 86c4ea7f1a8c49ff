' Event handlers for the catalogue of articles without inventory. They update and soft-delete rows
' of ArticulosSinInv through parameterized commands on the shared Glb_cnnServer connection. They
' also fill DtArticulos from the query built by EstableceSql and show it in a Crystal report. The
' lookup and machinery dialogs hand their choices back through module-level variables such as
' aDivision, aFamilia, iId_MaquinariaSel and sMarca, which the handlers read right after
' ShowDialog returns. Data methods use On Error handlers that show the message and return False,
' so callers only test the Boolean.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmArticulosSinInv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every editable field of the form onto the ArticulosSinInv row whose Articulo matches,
    ''' using T-SQL's aliased "Update A ... From" form. It returns True once the command runs, even
    ''' if no row matched, because the affected count is not checked; any runtime error goes to
    ''' Err_Renamed and yields False.
    ''' </summary>
    Private Function ModificaXMlArticulo(ByVal Articulo As String) As Boolean
        On Error GoTo Err_Renamed

        Dim Mens As String
        Dim Imagen As Byte()

        Imagen = ImageToByteArray(pictureBox1.Image)

        ' An empty picture box sends DBNull, so clearing the picture also clears the stored image.
        If Not IsNothing(pictureBox1.Image) Then
            Imagen = ImageToByteArray(pictureBox1.Image)
        Else
            Imagen = Nothing
        End If


        Mens = ""
        Mens += " Update A Set "
        Mens += " Nombre         = @Nombre ,"
        Mens += " Codigo         = @Codigo ,"
        Mens += " CodigoBarra    = @CodigoBarra ,"
        Mens += " division       = @division , "
        Mens += " depto          = @depto ,"
        Mens += " Familia        = @Familia , "
        Mens += " marca          = @marca ,"
        Mens += " Unidad_operacion      = @Unidad_operacion ,"
        Mens += " Capacidad_Operacion      =@Capacidad_Operacion ,"
        Mens += " Comentarios    =@Comentarios,"
        Mens += " Estatus        =@Estatus,"
        Mens += " Id_Maquinaria        =@Id_Maquinaria,"
        Mens += " Fum            =@Fum ,"
        Mens += " id_usuario     =@id_usuario, "
        Mens += " imagen         =@imagen "
        Mens += " From ArticulosSinInv A "
        Mens += " Where Articulo =@Articulo "
        Dim sqlCmd As New SqlCommand(Mens, Glb_cnnServer())
        sqlCmd.Parameters.AddWithValue("@Nombre", Trim(TxtNombreArticulo.Text))
        sqlCmd.Parameters.AddWithValue("@Codigo", Trim(TxtCodigo.Text))
        sqlCmd.Parameters.AddWithValue("@CodigoBarra", Trim(txtCodigoBarra.Text))


        ' Division, department, family and brand send the combo's SelectedValue key, while unit of
        ' use and status below send the displayed Text.
        sqlCmd.Parameters.AddWithValue("@Division", Trim(CmbDivision.SelectedValue))
        sqlCmd.Parameters.AddWithValue("@Depto", Trim(CmbDepartamento.SelectedValue))
        sqlCmd.Parameters.AddWithValue("@Familia", Trim(CmbFamilia.SelectedValue))
        sqlCmd.Parameters.AddWithValue("@Marca", Trim(CmbMarca.SelectedValue))

        sqlCmd.Parameters.AddWithValue("@Unidad_operacion", Trim(CmbUnidadUso.Text))
        ' A blank capacity is sent as 0; anything else is passed as the raw text, e.g. "" gives 0
        ' and " 7" gives " 7", leaving the conversion to the server.
        sqlCmd.Parameters.AddWithValue("@Capacidad_Operacion", IIf(txtCapacidad.Text.Trim.Length <= 0, 0, txtCapacidad.Text))
        sqlCmd.Parameters.AddWithValue("@Comentarios", Trim(txtComentarios.Text))
        sqlCmd.Parameters.AddWithValue("@Estatus", Trim(CmbEstatus.Text))
        sqlCmd.Parameters.AddWithValue("@Id_Maquinaria", TxtId_Maquinaria_R.Text)
        ' The modification stamp is sent as formatted text on a 24-hour clock, so the local clock
        ' of this machine decides the value.
        sqlCmd.Parameters.AddWithValue("@Fum", Format(Now, "yyyy/MM/dd HH:mm:ss"))
        sqlCmd.Parameters.AddWithValue("@Id_usuario", Glb_Usuario)
        If IsNothing(Imagen) Then
            ' Typing the parameter explicitly as Image keeps it binary for both the byte array and
            ' DBNull cases.
            sqlCmd.Parameters.Add("@Imagen", SqlDbType.Image).Value = DBNull.Value
        Else
            sqlCmd.Parameters.Add("@Imagen", SqlDbType.Image).Value = Imagen
        End If
        sqlCmd.Parameters.AddWithValue("@Articulo", Trim(Articulo))

        sqlCmd.ExecuteNonQuery()
        sqlCmd = Nothing

        Return True


        Exit Function
' Reached only through On Error; the success path leaves earlier via Return.
Err_Renamed:
        ModificaXMlArticulo = False
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error ( ModificarXmlArticulo )")
    End Function
    ''' <summary>
    ''' Soft delete: the status becomes 'Eliminado' instead of the row being removed, and only
    ''' within the current company Glb_Id_Empresa, so the same article code under another company is
    ''' untouched. True is returned even when nothing matched.
    ''' </summary>
    Private Function EliminaXmlArticulo(ByVal Articulo As String) As Boolean
        On Error GoTo Err_Renamed

        Dim Mens As String

        Mens = ""
        Mens += " Update ArticulosSinInv  set Estatus='Eliminado' "
        Mens += " Where Articulo   = @Articulo   "
        Mens += " And   id_empresa = @id_empresa "

        Dim sqlCmd As New SqlCommand(Mens, Glb_cnnServer())
        sqlCmd.Parameters.AddWithValue("@Articulo", Trim(Articulo))
        sqlCmd.Parameters.AddWithValue("@id_empresa", Trim(Glb_Id_Empresa))
        sqlCmd.ExecuteNonQuery()
        sqlCmd = Nothing

        Return True

        Exit Function
Err_Renamed:
        EliminaXmlArticulo = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( EliminaXmlArticulo )")
    End Function

    ''' <summary>
    ''' Asks for confirmation, then hands the whole grid to Exporta_a_Excel under a wait cursor.
    ''' </summary>
    Private Sub BtnExportarAExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnExportarAExcel.Click
        Dim x As Integer
        x = MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Exportar a Excel")
        If x = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor
            Call Exporta_a_Excel(Grid)
            Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' AccionArticulos holds the current mode. Value 3 is consultation and resets silently; the
    ''' other listed modes first show the cancellation notice; any unlisted value, such as 0, skips
    ''' straight to clearing the mode and restoring the title. In both branches the order is the
    ''' same: Reset, return to the Catalogo tab, then re-enable actions and disable options and
    ''' controls.
    ''' </summary>
    Private Sub CmdCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancela.Click
        Select Case AccionArticulos
            Case 1, 2, 4, 5, 6, 7
                MsgBox("Accion Cancelada", MsgBoxStyle.Exclamation, "Cancelar")
                Call Reset()
                SsTab.SelectedTab = Catalogo
                ActivaAcciones()
                DesActivaOpciones()
                DesActivaControles()
            Case 3 ' consulta
                Call Reset()
                SsTab.SelectedTab = Catalogo
                ActivaAcciones()
                DesActivaOpciones()
                DesActivaControles()
        End Select
        AccionArticulos = 0
        Me.Text = My.Application.Info.ProductName & " ( Catalogo de Articulos ) "
    End Sub
    ''' <summary>
    ''' Reset runs before Close so the shared form state is cleared when the form is reopened.
    ''' </summary>
    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        Call Reset()
        Me.Close()
    End Sub
    ''' <summary>
    ''' The report is built only when GeneraReporteArticulos returns True, which needs at least one
    ''' row. An empty result shows nothing and gives no message.
    ''' </summary>
    Private Sub CmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReporte.Click
        Dim x As Integer
        Dim opc As String
        x = MsgBox("Deseas Generar El Reporte del Catalogo de Articulos : ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Generar Reporte de Catalogo de Articulos")
        If x = MsgBoxResult.Yes Then
            If GeneraReporteArticulos() = True Then
                Dim Forma As New FrmReporte
                Dim Strfiltro As String
                ' The filter caption shown on the report is taken from the status chosen in the
                ' consultation combo.
                Strfiltro = "Reporte del Catalogo de Articulos ( Estatus : " & Trim(Me.CboEstatusConsulta.Text) & ") "
                opc = "rptArticulos.rpt"
                NombreReporteCrystal = opc
                ' The .rpt file is loaded from the configured reports folder; NombreReporteCrystal
                ' is set first, so other code reading it sees the current report name.
                Reporte.Load(GlbXmlRutaAccesoReportes & "\" & NombreReporteCrystal)
                ' Crystal formula text must be a literal, so each value is wrapped in single
                ' quotes to make it a string constant.
                Reporte.DataDefinition.FormulaFields("Empresa").Text = "'" & Trim(Glb_Id_Empresa) & "'"
                Reporte.DataDefinition.FormulaFields("DetallesEmpresa").Text = "'" & Trim(Glb_DomicilioEmpresa) & "'"
                Reporte.DataDefinition.FormulaFields("Filtro").Text = "'" & Trim(Strfiltro) & "'"
                Reporte.SetDataSource(DtArticulos)
                Forma.Text = "Reporte General del Catalogo de Articulos"
                Forma.Visor.ReportSource = Reporte
                Forma.WindowState = FormWindowState.Maximized
                Forma.Show()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs the EstableceSql query and rebuilds DtArticulos from it, mapping CodigoSDK to Articulo,
    ''' Consecutivo to Codigo and Unidad_Operacion to UnidadVta. Contador ends as the number of rows
    ''' added. The result is True only when the reader had rows.
    ''' </summary>
    Private Function GeneraReporteArticulos() As Boolean
        On Error GoTo Err_Renamed

        Dim sSql As String
        Dim Dr As SqlDataReader
        Dim SqlCmd As SqlCommand
        sSql = EstableceSql()
        GeneraReporteArticulos = False

        SqlCmd = New SqlCommand(sSql, Glb_cnnServer)
        Dr = SqlCmd.ExecuteReader()

        ' The wait cursor is set after ExecuteReader, so it covers reading the rows, not the query
        ' itself.
        Cursor = Cursors.WaitCursor
        Contador = 0
        ' The table is cleared before filling so that repeated reports don't pile up rows from
        ' earlier runs.
        DtArticulos.Rows.Clear()
        If Dr.HasRows = True Then
            While Dr.Read
                RowTemp = DtArticulos.NewRow()
                RowTemp.Item("Articulo") = Trim(Dr.Item("CodigoSDK"))
                RowTemp.Item("Nombre") = Trim(Dr.Item("Nombre"))
                RowTemp.Item("Codigo") = Trim(Dr.Item("Consecutivo"))
                RowTemp.Item("Division") = Trim(Dr.Item("Division"))
                RowTemp.Item("Depto") = Trim(Dr.Item("Depto"))
                RowTemp.Item("UnidadVta") = Trim(Dr.Item("Unidad_Operacion"))
                RowTemp.Item("Marca") = Trim(Dr.Item("Marca"))
                ' The catalogue query (EstableceSql) returns no cost, price, VAT or comments, so
                ' these report columns stay empty.
                RowTemp.Item("Costo_Compra") = ""
                RowTemp.Item("Precio_Venta") = ""
                RowTemp.Item("Iva") = ""
                RowTemp.Item("Comentarios") = ""
                RowTemp.Item("Estatus") = Trim(Dr.Item("Estatus"))
                DtArticulos.Rows.Add(RowTemp)

                Contador = Contador + 1
            End While
            GeneraReporteArticulos = True
        End If
        Cursor = Cursors.Default

        Dr.Close()
        Dr = Nothing

        Exit Function
' The cursor is restored here too, because the error can occur after the wait cursor was set.
Err_Renamed:
        Cursor = Cursors.Default
        Dr = Nothing
        GeneraReporteArticulos = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporteArticulos )")
    End Function
    ''' <summary>
    ''' Marks Enter as handled so the text box does not process that key.
    ''' </summary>
    Private Sub txtArticuloConsulta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then e.Handled = True
    End Sub


    ''' <summary>
    ''' After the modal dialog closes, the division list is reloaded and the entry named by
    ''' aDivision, which the dialog leaves behind, is selected by text.
    ''' </summary>
    Private Sub BtnNuevaDivision_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNuevaDivision.Click
        frmNuevaDivision.ShowDialog()
        Call CargaDivisiones(CmbDivision, False)
        CmbDivision.Text = Trim(aDivision)
    End Sub

    ''' <summary>
    ''' Same pattern for departments: reload, then select the name left in aDepartamento.
    ''' </summary>
    Private Sub BtnNuevoDepartamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNuevoDepartamento.Click
        frmNuevoDepartamento.ShowDialog()
        Call CargaDepartamentos(CmbDepartamento, "", False)
        CmbDepartamento.Text = Trim(aDepartamento)
    End Sub

    ''' <summary>
    ''' Opens frmNuevaFamila, reloads families for the division and department currently selected,
    ''' and selects the name left in aFamilia.
    ''' </summary>
    Private Sub BtnNuevaMarca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnNuevaMarca.Click
        frmNuevaFamila.ShowDialog()
        Call CargaFamilias(CmbFamilia, CmbDivision.SelectedValue, CmbDepartamento.SelectedValue, False)
        CmbFamilia.Text = Trim(aFamilia)
    End Sub

    ''' <summary>
    ''' The consultation family list depends on both division and department, so it is reloaded only
    ''' when both consultation combos have items.
    ''' </summary>
    Private Sub CboDivisionConsulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivisionConsulta.LostFocus
        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            Call CargaFamilias(CboFamiliaConsulta, CboDivisionConsulta.SelectedValue, CboDeptoConsulta.SelectedValue, True)
        End If
    End Sub

    ''' <summary>
    ''' Records the selected division key, reloads families for the edit combos and keeps aFamilia
    ''' on the family now selected. The gate checks the consultation combos' item counts; when
    ''' either is empty, both shared values are cleared.
    ''' </summary>
    Private Sub CmbDivision_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbDivision.LostFocus
        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            aDivision = Trim(CmbDivision.SelectedValue)
            Call CargaFamilias(CmbFamilia, CmbDivision.SelectedValue, CmbDepartamento.SelectedValue, False)
            aFamilia = CmbFamilia.SelectedValue
        Else
            aDivision = ""
            aFamilia = ""
        End If
    End Sub

    ''' <summary>
    ''' aFamilia is refreshed from the family combo even when the gate skips the reload.
    ''' </summary>
    Private Sub CmbDepartamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbDepartamento.LostFocus
        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            aDepartamento = CmbDepartamento.SelectedValue
            Call CargaFamilias(CmbFamilia, CmbDivision.SelectedValue, CmbDepartamento.SelectedValue, False)
        End If
        aFamilia = CmbFamilia.SelectedValue
    End Sub

    Private Sub CboDeptoConsulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDeptoConsulta.LostFocus

        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            Call CargaFamilias(CboFamiliaConsulta, CboDivisionConsulta.SelectedValue, CboDeptoConsulta.SelectedValue, True)
        End If
    End Sub

    ''' <summary>
    ''' Accepts only .jpg files and stretches the picture to fill the box; the image is saved only
    ''' when ModificaXMlArticulo runs.
    ''' </summary>
    Private Sub btnbuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnbuscar.Click

        Dim imagen As New OpenFileDialog()
        imagen.Filter = "Archivo JPG|*.jpg"
        If (imagen.ShowDialog() = DialogResult.OK) Then

            pictureBox1.Image = Image.FromFile(imagen.FileName)
            pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub

    ''' <summary>
    ''' Tags the brand dialog with the same "ARTICULOS" type string that is then used to reload
    ''' CmbMarca.
    ''' </summary>
    Private Sub btnNvaMarca_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNvaMarca.Click
        frmNuevaMarca.txtTipo.Text = "ARTICULOS"
        frmNuevaMarca.ShowDialog()
        CargaMarcas(CmbMarca, "ARTICULOS", False)
    End Sub

    ''' <summary>
    ''' When checked, the article code is typed by hand: the field is enabled, emptied and focused.
    ''' When unchecked, it is locked and copied from TxtCodigo.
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

    ''' <summary>
    ''' Only clicks on the ColAplicaciones column open frmAplicacionArtMaq, passing the row's
    ''' article and name through its labels. Header clicks have RowIndex -1 and are ignored, and the
    ''' column name is compared trimmed and upper-cased.
    ''' </summary>
    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick
        Dim Fila As Integer
        Fila = e.RowIndex
        If Fila >= 0 Then
            Dim Articulo As String
            Dim Nombre As String
            Articulo = Grid.Rows(Fila).Cells("ColArticulo").Value
            Nombre = Grid.Rows(Fila).Cells("ColNombre").Value

            If Grid.Columns(e.ColumnIndex).Name.Trim.ToUpper = "COLAPLICACIONES" And Grid.CurrentCell.RowIndex <= Grid.Rows.Count - 1 And Grid.Rows.Count >= 1 Then
                frmAplicacionArtMaq.lblArticulo.Text = Articulo
                frmAplicacionArtMaq.lblDescripcion.Text = Nombre
                Call frmAplicacionArtMaq.ShowDialog()
            End If
        End If
    End Sub

    Private Sub CmbUnidadUso_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbUnidadUso.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The machinery selector returns its choice in shared variables, where an id of 0 means
    ''' nothing was picked, so the field is blanked. Marca, model, series and type are copied either
    ''' way. On Error Resume Next means a failing step is skipped and the rest still runs.
    ''' </summary>
    Private Sub BtnBuscaMaquinaria_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBuscaMaquinaria.Click
        On Error Resume Next

        frmSelMaquinaria.TxtEstatusTaller.Text = "TODOS"
        frmSelMaquinaria.ShowDialog()
        If iId_MaquinariaSel = 0 Then
            TxtId_Maquinaria_R.Text = ""
        Else
            TxtId_Maquinaria_R.Text = iId_MaquinariaSel
        End If
        TxtMarca_R.Text = sMarca
        TxtModelo_R.Text = sModelo
        TxtSerie_R.Text = sSerieMaquinaria
        TxtTipoMaquinaria_R.Text = sTipoMaquinaria
        TxtId_Maquinaria_R.Focus()
    End Sub

    ''' <summary>
    ''' Same selection flow as the edit tab, but it fills the consultation filter fields.
    ''' </summary>
    Private Sub btnBuscaMaqConsulta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscaMaqConsulta.Click
        On Error Resume Next

        frmSelMaquinaria.TxtEstatusTaller.Text = "TODOS"
        frmSelMaquinaria.ShowDialog()
        If iId_MaquinariaSel = 0 Then
            txtIdMaqConsulta.Text = ""
        Else
            txtIdMaqConsulta.Text = iId_MaquinariaSel
        End If
        txtMarcaMaqConsulta.Text = sMarca
        txtModeloMaqConsulta.Text = sModelo
        txtSerieMaqConsulta.Text = sSerieMaquinaria
        txtTipoMaqConsulta.Text = sTipoMaquinaria
        txtIdMaqConsulta.Focus()
    End Sub
End Class
