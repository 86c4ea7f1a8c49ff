' Sets up an article catalog form: on load it styles the grid, fills the lookup combos and sets
' default values. Two pairs of routines switch between browse mode (action buttons on) and edit
' mode (entry fields plus Aceptar/Cancela on). Two reset routines clear the entry fields, one
' fully and one keeping the classification. EstableceSql builds the article query from the
' consultation filters and the chosen ordering. The combos must be loaded before a query is built,
' because every filter reads their SelectedValue or Text.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports ThoughtWorks.QRCode.Codec
Imports CrystalDecisions.CrystalReports.Engine
Imports calvaTix.Conexiones
Imports GenCode128

Partial Public Class frmArticulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns are looked up by name, so renaming any of these grid columns makes this routine
    ''' throw. It centres the code, status, VAT and date columns, shades the two clave columns in
    ''' Bisque, and sets one font for every cell.
    ''' </summary>
    Private Sub FormateaGrid()
        Me.Grid.Columns("ColArticulo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.Grid.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.Grid.Columns("ColIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.Grid.Columns("ColcClaveProdServ").DefaultCellStyle.BackColor = Color.Bisque
        Me.Grid.Columns("Colc_ClaveUnidad").DefaultCellStyle.BackColor = Color.Bisque
        Me.Grid.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
    End Sub

    Private Sub frmArticulos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only a profile that equals INCLUYENTE after trimming and upper-casing passes the four
        ' action buttons to EvaluarAcciones. Other profiles keep the buttons as they are.
        If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" Then
            EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If

        btnMostrar(CmdRefrescar)
        FormateaGrid()

        Me.CboEstatusConsulta.SelectedIndex = 1
        Me.CboOrden.Text = "Codigo"

        ' The consultation combos are loaded with True and the entry combos with False. Divisions
        ' and departments are loaded before families because CargaFamilias receives their current
        ' SelectedValue.
        CargaDivisiones(Me.CboDivisionConsulta, True)
        CargaDivisiones(Me.CmbDivision, False)
        CargaDepartamentos(Me.CboDeptoConsulta, "", True)
        CargaDepartamentos(Me.CmbDepartamento, "", False)
        CargaMarcas(Me.CboMarcasConsulta, "ARTICULOS", True)
        CargaMarcas(Me.CmbMarca, "ARTICULOS", False)
        CargaFamilias(Me.CboFamiliaConsulta, Me.CboDivisionConsulta.SelectedValue, Me.CboDeptoConsulta.SelectedValue, True)
        CargaFamilias(Me.CmbFamilia, Me.CmbDivision.SelectedValue, Me.CmbDepartamento.SelectedValue, False)

        CargaUnidadMedida(Me.cboFiltroUnidadVenta, True)
        CargaUnidadMedida(Me.cboFiltroUnidadCompra, True)
        CargaUnidadMedida(Me.CmbUnidadVta, False)
        CargaUnidadMedida(Me.CmbUnidadCompra, False)
        CargaUnidadMedida(Me.CmbUnidadBase, False)
        ' Starting values for the two tax spinners: 16 and 8.
        Me.CmbIva.Value = 16
        Me.cmbIvaFron.Value = 8

    End Sub


    Private Sub frmArticulos_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Any error from these assignments is skipped, so a failure on the first line still lets
        ' the grid line run. Example: form 600 high, FrameOpciones 80, gives SsTab 480; with
        ' FrameConsultas 100 the Grid becomes 340.
        On Error Resume Next
        SsTab.Height = Me.Height - Me.FrameOpciones.Height - 40
        Grid.Height = SsTab.Height - Me.FrameConsultas.Height - 40
    End Sub

    ''' <summary>
    ''' This is the mirror of DesActivaAcciones. Browse mode turns these on while DesActivaOpciones
    ''' turns Aceptar/Cancela off, and edit mode does the reverse.
    ''' </summary>
    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        CmdRefrescar.Enabled = True
        Me.CmdReporte.Enabled = True
        Me.BtnExportarAExcel.Enabled = True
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
        Me.BtnExportarAExcel.Enabled = False
    End Sub

    Private Sub DesActivaOpciones()
        CmdAceptar.Enabled = False
        CmdCancela.Enabled = False
    End Sub

    ''' <summary>
    ''' Enables the entry fields for editing. cmbIvaFron is not touched here or in
    ''' DesActivaControles.
    ''' </summary>
    Private Sub ActivaControles()
        TxtArticulo.Enabled = True
        txtCodigoBarra.Enabled = True
        TxtNombreArticulo.Enabled = True
        CmbDivision.Enabled = True
        BtnNuevaMarca.Enabled = True
        CmbMarca.Enabled = True

        BtnNuevaDivision.Enabled = True
        CmbDepartamento.Enabled = True

        BtnNuevoDepartamento.Enabled = True
        CmbFamilia.Enabled = True

        CmbEstatus.Enabled = True
        txtComentarios.Enabled = True
        CmbIva.Enabled = True
        chkEsInventariable.Enabled = True

        chkEsKIT.Enabled = True
        CmbUnidadVta.Enabled = True
        CmbUnidadCompra.Enabled = True
        CmbUnidadBase.Enabled = True
        txtGenerico1.Enabled = True
        txtGenerico2.Enabled = True
        txtCodigoProveedor.Enabled = True
        txtCapacidadVta.Enabled = True
        txtPesoUVta.Enabled = True
        txtCapacidadBase.Enabled = True
        btnbuscar.Enabled = True
        ' Only action 1 enables the automatic-code box and ticks it. Any other action disables it
        ' but leaves its tick as it was.
        If AccionArticulos = 1 Then
            chkCodigoAut.Enabled = True
            chkCodigoAut.Checked = True
        Else
            chkCodigoAut.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Disables the same fields ActivaControles enables. chkCodigoAut is disabled here whatever the
    ''' action.
    ''' </summary>
    Private Sub DesActivaControles()
        TxtArticulo.Enabled = False
        txtCodigoBarra.Enabled = False
        TxtNombreArticulo.Enabled = False
        CmbMarca.Enabled = False
        BtnNuevaMarca.Enabled = False
        CmbDivision.Enabled = False
        BtnNuevaDivision.Enabled = False

        CmbDepartamento.Enabled = False
        BtnNuevoDepartamento.Enabled = False

        CmbFamilia.Enabled = False
        CmbEstatus.Enabled = False
        txtComentarios.Enabled = False

        CmbIva.Enabled = False
        chkEsInventariable.Enabled = False
        chkEsKIT.Enabled = False
        CmbUnidadVta.Enabled = False
        CmbUnidadBase.Enabled = False
        CmbUnidadCompra.Enabled = False
        txtGenerico1.Enabled = False
        txtGenerico2.Enabled = False
        txtCodigoProveedor.Enabled = False
        txtCapacidadVta.Enabled = False
        txtCapacidadBase.Enabled = False
        txtPesoUVta.Enabled = False
        btnbuscar.Enabled = False
        chkCodigoAut.Enabled = False
    End Sub

    ''' <summary>
    ''' Full clear: the selection combos go to index -1 and the flags and capacities go back to
    ''' their defaults. CmbIva receives the string "16" through implicit conversion, and txtPesoUVta
    ''' gets CDec("0") shown as text "0". The picture box is only repainted.
    ''' </summary>
    Private Sub Reset()
        Me.TxtArticulo.Text = ""
        Me.TxtNombreArticulo.Text = ""
        Me.CmbDivision.SelectedIndex = -1
        Me.CmbDepartamento.SelectedIndex = -1
        Me.CmbFamilia.SelectedIndex = -1
        Me.CmbEstatus.Text = "ACTIVO"

        Me.chkEsInventariable.Checked = True
        Me.txtComentarios.Text = ""
        Me.TxtCodigo.Text = ""
        Me.CmbIva.Value = "16"
        Me.pictureBox1.Refresh()
        Me.txtGenerico1.Text = ""
        Me.txtGenerico2.Text = ""
        Me.CmbUnidadVta.SelectedIndex = -1
        Me.CmbUnidadCompra.SelectedIndex = -1
        Me.CmbUnidadBase.SelectedIndex = -1
        Me.txtCapacidadVta.Text = "1"
        Me.txtCapacidadBase.Text = "1"
        Me.txtPesoUVta.Text = CDec("0")
    End Sub
    ''' <summary>
    ''' Lighter clear: division, department, family, units, capacities and the inventariable flag
    ''' are kept, so consecutive entries can share one classification.
    ''' </summary>
    Private Sub Reset2()
        Me.TxtArticulo.Text = ""
        Me.TxtNombreArticulo.Text = ""
        Me.CmbEstatus.Text = "ACTIVO"
        Me.txtComentarios.Text = ""
        Me.TxtCodigo.Text = ""
        Me.CmbIva.Value = "16"
        Me.txtGenerico1.Text = ""
        Me.txtGenerico2.Text = ""
    End Sub

    ''' <summary>
    ''' Each user value is trimmed and has its single quotes doubled before it is concatenated into
    ''' the SQL text.
    ''' </summary>
    Private Function EstableceSql() As String
        Dim Cad As String

        Cad = ""

        ' Articulo comes back as CodigoSDK and Codigo as Consecutivo. coalesce turns missing text
        ' into '' and missing numbers into 0.
        Cad = Cad & "  Select Articulo as CodigoSDK,   Codigo as Consecutivo, a.Nombre, coalesce(D.nombre,'')  as Division, " & _
                        " A.codigobarra,A.CodigoProveedor,Coalesce(A.c_ClaveProdServ,'') as c_ClaveProdServ,"

        Cad = Cad & " coalesce(De.nombre,'') as Depto, coalesce(F.nombre,'') as familia , " & _
                            " coalesce(M.Marca,'') as Marca , coalesce(A.Arancel,'') as Arancel, " & _
                            "  coalesce(A.UnidadVta,'') as UnidadVta,coalesce(A.UnidadVta,'') as PesodVta,coalesce(A.c_ClaveUnidad,'') as c_ClaveUnidad,   " & _
                            "     A.Iva,   " & _
                            "        A.Estatus, " & _
                            "      A.fum,  " & _
                            "         A.id_usuario  ,A.Inventariable ,  "
        'Agregado 15 ABR 2021 (NumAplicaciones) mostrar número de aplicaciones del artículo 
        Cad = Cad & " (Select  COUNT(Id_Aplicacion) from Aplicaciones_Art_Maq "
        ' The correlated subquery counts, for each article, the rows with estatus 1 in
        ' Aplicaciones_Art_Maq for the current company.
        Cad = Cad & " where id_empresa = '" & Replace(Trim(Glb_Id_Empresa), "'", "''") & "' and estatus=1 and Articulo = A.Articulo ) as NumAplicaciones, "

        Cad = Cad & " coalesce(A.unidadvta,'') as unidad_venta,coalesce(A.capacidad_vta,0) as capacidad_vta,coalesce(A.peso_uvta,0) as peso_uvta,"
        Cad = Cad & " coalesce(A.unidad_operacion,'') as unidad_operacion,coalesce(A.capacidad_operacion,0) as capacidad_operacion "

        Cad = Cad & " From alm.Articulos  A "
        ' Left joins keep articles that have no matching family, division, department or brand.
        ' The family must match on family, division and department together.
        Cad = Cad & " left join  alm.Familias  F on F.Familia=A.familia and F.Division= A.Division and F.depto=A.depto"
        Cad = Cad & " left join  alm.Divisiones D on D.division=a.division "
        Cad = Cad & " left join  alm.Departamentos  De on De.depto=a.depto "
        Cad = Cad & " left join  Marcas  M on M.Id_Empresa='" & Replace(Trim(Glb_Id_Empresa), "'", "''") & "' and M.Id_Marca  =A.Marca"

        ' This always-true base condition lets every optional filter below start with And.
        Cad = Cad & " Where A.Articulo<>''"

        If Trim(Me.CboEstatusConsulta.Text) <> "TODOS" And Trim(Me.CboEstatusConsulta.Text).Length > 0 Then
            Cad = Cad & " and  A.Estatus ='" & Replace(Trim(CboEstatusConsulta.Text), "'", "''") & "'"
        ElseIf Trim(Me.CboEstatusConsulta.Text).Length = 0 Then
            Cad = Cad & " and A.Estatus ='ACTIVO' "
        End If

        ' The name filter is a contains match; example: "tor" matches "Tornillo" and "Motor".
        If Len(Trim(Me.txtFiltro.Text)) >= 1 Then
            Cad = Cad & " And A.Nombre Like ('%" & Replace(Trim(Me.txtFiltro.Text), "'", "''") & "%') "
        End If

        If Len(Trim(Me.TxtCodigoBarConsulta.Text)) >= 1 Then
            ' The barcode filter matches values that start with the typed text.
            Cad = Cad & " And A.codigobarra Like ('" & Replace(Trim(Me.TxtCodigoBarConsulta.Text), "'", "''") & "%')"
        End If

        If Len(Trim(Me.TxtCodigoInternoConsulta.Text)) >= 1 Then
            ' The internal code uses Like without wildcards, so it is an exact match unless the
            ' user types % or _.
            Cad = Cad & " And A.Codigo Like '" & Replace(Trim(Me.TxtCodigoInternoConsulta.Text), "'", "''") & "'"
        End If

        If Len(Trim(Me.txtCodigoSDK.Text)) >= 1 Then
            Cad = Cad & " And A.articulo like '%" & Replace(Trim(Me.txtCodigoSDK.Text), "'", "''") & "%'"
        End If

        If Len(Trim(Me.txtCodigoProveedorConsulta.Text)) >= 1 Then
            Cad = Cad & " And A.CodigoProveedor like '%" & Replace(Trim(Me.txtCodigoProveedorConsulta.Text), "'", "''") & "%'"
        End If

        ' A SelectedValue of "0" on a consultation combo adds no condition, and any other value is
        ' matched exactly.
        If Me.CboFamiliaConsulta.SelectedValue <> "0" Then
            Cad = Cad & " And A.Familia ='" & Replace(Trim(Me.CboFamiliaConsulta.SelectedValue), "'", "''") & "'"
        End If

        If Me.CboDeptoConsulta.SelectedValue <> "0" Then
            Cad = Cad & " And a.Depto ='" & Replace(Trim(Me.CboDeptoConsulta.SelectedValue), "'", "''") & "'"
        End If

        If Me.CboDivisionConsulta.SelectedValue <> "0" Then
            Cad = Cad & " And A.Division ='" & Replace(Trim(Me.CboDivisionConsulta.SelectedValue), "'", "''") & "'"
        End If

        If Me.CboMarcasConsulta.SelectedValue <> "0" Then
            Cad = Cad & " And A.Marca ='" & Replace(Trim(Me.CboMarcasConsulta.SelectedValue), "'", "''") & "'"
        End If

        'Agregado 19 Ene 2022 (Condición de inventariable)
        'Condicionales

        If Me.ChkInventariable.Checked = False And Me.ChkSinInv.Checked = True Then
            ' With only ChkSinInv ticked, only non-inventoried articles are returned. The next
            ' block does the reverse, and ticking both or neither adds no condition.
            Cad = Cad & " And A.INVENTARIABLE =0"
        End If

        If Me.ChkInventariable.Checked = True And Me.ChkSinInv.Checked = False Then
            Cad = Cad & " And A.INVENTARIABLE =1"
        End If

        ' Unit filters compare the combo's Text, not its value. The purchase-unit filter is
        ' applied to the unidad_empaque column.
        If cboFiltroUnidadCompra.SelectedValue <> "0" Then
            Cad = Cad & " And A.unidad_empaque ='" & Replace(Trim(Me.cboFiltroUnidadCompra.Text), "'", "''") & "'"
        End If
        If cboFiltroUnidadVenta.SelectedValue <> "0" Then
            Cad = Cad & " And A.unidadvta ='" & Replace(Trim(Me.cboFiltroUnidadVenta.Text), "'", "''") & "'"
        End If

        ' The order text is trimmed and upper-cased. Load sets "Codigo", which falls to Case Else
        ' and sorts by Codigo. "Nombre" becomes NOMBRE and sorts by Nombre, Articulo, Division.
        Select Case Trim(UCase(Me.CboOrden.Text))
            Case "ARTICULO"
                Cad = Cad & " Order By Articulo, Nombre, Division "
            Case "NOMBRE"
                Cad = Cad & " Order By Nombre, Articulo, Division "
            Case "DIVISION"
                Cad = Cad & " Order By Division, Articulo "
            Case "DEPTO"
                Cad = Cad & " Order By Depto, Articulo "
            Case "FAMILIA"
                Cad = Cad & " Order By Familia, Articulo "
            Case "MARCA"
                Cad = Cad & " Order By Marca, Articulo "
            Case Else
                Cad = Cad & " Order By Codigo "
        End Select
        EstableceSql = Cad
    End Function

    ''' <summary>
    ''' Refresh hands the work to RellenaGrid.
    ''' </summary>
    Private Sub CmdRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRefrescar.Click
        RellenaGrid()
    End Sub

End Class
