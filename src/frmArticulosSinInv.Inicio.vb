' Maintains articles kept without inventory. On load it formats the grid, optionally applies
' profile-based permissions, and fills paired combo boxes for querying and for editing. Helper
' methods switch the action buttons, the accept/cancel pair and the edit fields on or off as
' groups, and clear the edit fields fully or partially. EstableceSql builds the listing query from
' the filter controls, and the refresh button hands the work to RellenaGrid. Family combos must be
' loaded after division and department combos, because their loading reads those combos' selected
' values.
Partial Public Class frmArticulosSinInv
    Inherits System.Windows.Forms.Form

    Private WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents btnbuscar As System.Windows.Forms.Button

    ''' <summary>
    ''' Columns are looked up by name, so renaming a grid column means updating these strings too.
    ''' </summary>
    Private Sub FormateaGrid()
        Grid.Columns("ColArticulo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Grid.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
    End Sub

    Private Sub frmArticulosSinInv_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Permission evaluation runs only when the profile, trimmed and uppercased, is INCLUYENTE.
        ' Otherwise the four buttons keep their designed state.
        If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" Then
            VOficina.EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If

        FormateaGrid()

        ' Selects the second entry of the status filter list as the default.
        CboEstatusConsulta.SelectedIndex = 1

        CboOrden.Text = "Codigo"

        ' Each catalog is loaded twice: once into the query combo with True and once into the edit
        ' combo with False.
        CargaDivisiones(CboDivisionConsulta, True)
        CargaDivisiones(CmbDivision, False)

        CargaDepartamentos(CboDeptoConsulta, "", True)
        CargaDepartamentos(CmbDepartamento, "", False)

        CargaMarcas(CboMarcasConsulta, "ARTICULOS", True)
        CargaMarcas(CmbMarca, "ARTICULOS", False)

        ' Runs after the division and department loads because it passes their current
        ' SelectedValue as arguments.
        CargaFamilias(CboFamiliaConsulta, CboDivisionConsulta.SelectedValue, CboDeptoConsulta.SelectedValue, True)
        CargaFamilias(CmbFamilia, CmbDivision.SelectedValue, CmbDepartamento.SelectedValue, False)

        CargaUnidadMedida(CmbUnidadUso, False)

    End Sub

    Private Sub frmArticulosSinInv_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' Errors are swallowed, so a failure on the first assignment still lets the grid resize be
        ' attempted.
        On Error Resume Next
        ' Example: form 600 high with a 80-high option frame gives a tab of 480; a 100-high query
        ' frame then leaves the grid 340.
        SsTab.Height = Me.Height - FrameOpciones.Height - 40

        Grid.Height = SsTab.Height - FrameConsultas.Height - 40
    End Sub

    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        CmdRefrescar.Enabled = True
        CmdReporte.Enabled = True
        BtnExportarAExcel.Enabled = True
    End Sub


    Private Sub ActivaOpciones()
        CmdAceptar.Enabled = True
        CmdCancela.Enabled = True
    End Sub

    Private Sub DesActivaAcciones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdConsultar.Enabled = False
        cmdEliminar.Enabled = False
        CmdReporte.Enabled = False
        CmdRefrescar.Enabled = False
        BtnExportarAExcel.Enabled = False
    End Sub

    Private Sub DesActivaOpciones()
        CmdAceptar.Enabled = False
        CmdCancela.Enabled = False
    End Sub

    Private Sub ActivaControles()
        TxtArticulo.Enabled = True
        txtCodigoBarra.Enabled = True
        TxtNombreArticulo.Enabled = True
        CmbDivision.Enabled = True
        CmbMarca.Enabled = True
        BtnNuevaDivision.Enabled = True
        CmbDepartamento.Enabled = True
        BtnNuevoDepartamento.Enabled = True
        CmbFamilia.Enabled = True
        BtnNuevaMarca.Enabled = True
        CmbEstatus.Enabled = True
        BtnBuscaMaquinaria.Enabled = True
        txtComentarios.Enabled = True

        CmbUnidadUso.Enabled = True
        txtCapacidad.Enabled = True
        btnbuscar.Enabled = True
        ' Only AccionArticulos = 1 enables the automatic-code box and checks it. Any other value
        ' disables it and leaves its checked state unchanged.
        If AccionArticulos = 1 Then
            chkCodigoAut.Enabled = True
            chkCodigoAut.Checked = True
        Else
            chkCodigoAut.Enabled = False
        End If
    End Sub

    Private Sub DesActivaControles()
        TxtArticulo.Enabled = False
        txtCodigoBarra.Enabled = False
        TxtNombreArticulo.Enabled = False
        CmbMarca.Enabled = False
        CmbDivision.Enabled = False
        BtnNuevaDivision.Enabled = False
        CmbDepartamento.Enabled = False
        BtnNuevoDepartamento.Enabled = False
        CmbFamilia.Enabled = False
        BtnNuevaMarca.Enabled = False
        CmbEstatus.Enabled = False
        txtComentarios.Enabled = False

        CmbUnidadUso.Enabled = False
        txtCapacidad.Enabled = False
        btnbuscar.Enabled = False
        chkCodigoAut.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears every edit field, returns status to ACTIVO and capacity to "1". SelectedIndex -1
    ''' leaves the combos with no selection.
    ''' </summary>
    Private Sub Reset()

        TxtArticulo.Text = ""
        TxtNombreArticulo.Text = ""
        CmbDivision.SelectedIndex = -1
        CmbDepartamento.SelectedIndex = -1
        CmbFamilia.SelectedIndex = -1
        CmbEstatus.Text = "ACTIVO"
        TxtId_Maquinaria_R.Text = ""
        TxtMarca_R.Text = ""
        TxtModelo_R.Text = ""
        TxtTipoMaquinaria_R.Text = ""
        TxtSerie_R.Text = ""
        txtComentarios.Text = ""
        TxtCodigo.Text = ""
        pictureBox1.Refresh()

        CmbUnidadUso.SelectedIndex = -1
        txtCapacidad.Text = "1"

    End Sub

    ''' <summary>
    ''' A lighter clear that keeps division, department, family, unit and machinery fields as they
    ''' are.
    ''' </summary>
    Private Sub Reset2()
        TxtArticulo.Text = ""
        TxtNombreArticulo.Text = ""
        CmbEstatus.Text = "ACTIVO"
        txtComentarios.Text = ""
        TxtCodigo.Text = ""
    End Sub

    Private Function EstableceSql() As String
        Dim Cadena As String = ""

        Cadena = Cadena & "  Select Articulo as CodigoSDK,   Codigo as Consecutivo,    a.Nombre, coalesce(D.nombre,'')  as Division,  A.codigobarra,"
        Cadena = Cadena & " coalesce(De.nombre,'') as Depto, coalesce(F.nombre,'') as familia ,  coalesce(M.Marca,'') as Marca , "
        Cadena = Cadena & " coalesce(A.unidad_operacion,'') as Unidad_Operacion,A.Estatus,A.fum,A.id_usuario "
        Cadena = Cadena & " From ArticulosSinInv  A "
        Cadena = Cadena & " left join  Familias  F on F.Familia=A.familia "
        ' A division name appears only when both the family's and the article's division match;
        ' otherwise coalesce yields an empty string. The department join follows the same rule.
        Cadena = Cadena & " left join  Divisiones D on D.division =F.division and D.division=a.division "
        Cadena = Cadena & " left join  Deptos  De on De.depto  =F.depto and De.depto=a.depto "
        Cadena = Cadena & " left join  Marcas  M on M.Id_Marca  =A.Marca"
        Cadena = Cadena & " Where "

        ' An empty status box falls back to ACTIVO and TODOS adds an always-true condition, so the
        ' Where clause is never left empty.
        If Trim(CboEstatusConsulta.Text) = "TODOS" Then
            Cadena = Cadena & " 1=1 "
        ElseIf Trim(CboEstatusConsulta.Text).Length > 0 Then
            Cadena = Cadena & " A.Estatus ='" & Replace(Trim(CboEstatusConsulta.Text), "'", "''") & "'"
        Else
            Cadena = Cadena & " A.Estatus ='ACTIVO' "
        End If

        ' Each text filter is appended with And and has single quotes doubled before being placed
        ' inside the literal.
        If Len(Trim(txtFiltro.Text)) >= 1 Then Cadena = Cadena & " And A.Nombre Like ('%" & Replace(Trim(txtFiltro.Text), "'", "''") & "%') "
        If Len(Trim(txtCodigoSDK.Text)) >= 1 Then Cadena = Cadena & " And A.articulo like '%" & Replace(Trim(txtCodigoSDK.Text), "'", "''") & "%'"
        ' A SelectedValue of "0" in a query combo means no filter on that field.
        If CboFamiliaConsulta.SelectedValue <> "0" Then Cadena = Cadena & " And A.Familia ='" & Replace(Trim(CboFamiliaConsulta.SelectedValue), "'", "''") & "'"
        If CboDeptoConsulta.SelectedValue <> "0" Then Cadena = Cadena & " And a.Depto ='" & Replace(Trim(CboDeptoConsulta.SelectedValue), "'", "''") & "'"
        If CboDivisionConsulta.SelectedValue <> "0" Then Cadena = Cadena & " And A.Division ='" & Replace(Trim(CboDivisionConsulta.SelectedValue), "'", "''") & "'"
        If CboMarcasConsulta.SelectedValue <> "0" Then Cadena = Cadena & " And A.Marca ='" & Replace(Trim(CboMarcasConsulta.SelectedValue), "'", "''") & "'"


        ' The order text is trimmed and uppercased before matching. The default "Codigo" set on
        ' load matches no case, so it falls to Order By Codigo.
        Select Case Trim(UCase(CboOrden.Text))

            Case "ARTICULO"
                Cadena = Cadena & " Order By Articulo, Nombre, Division "
            Case "NOMBRE"
                Cadena = Cadena & " Order By Nombre, Articulo, Division "
            Case "DIVISION"
                Cadena = Cadena & " Order By Division, Articulo "
            Case "DEPTO"
                Cadena = Cadena & " Order By Depto, Articulo "
            Case "FAMILIA"
                Cadena = Cadena & " Order By Familia, Articulo "
            Case "MARCA"
                Cadena = Cadena & " Order By Marca, Articulo "
            Case Else
                Cadena = Cadena & " Order By Codigo "
        End Select

        EstableceSql = Cadena
    End Function

    Private Sub CmdRefrescar_Click(sender As System.Object, e As System.EventArgs) Handles CmdRefrescar.Click
        RellenaGrid()
    End Sub
End Class
