Imports System.Data.SqlClient
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The article, non-inventory article and brand catalogues, opened from MdiPrincipal's menu
''' Catálogos after logging in as ROOT.
''' </summary>
<Collection("Pantallas")>
Public Class ArticulosTests
    Implements IDisposable

    ''' <summary>
    ''' The main MDI window shown once the login has passed; every test opens its catalogue through
    ''' this window's menu, and Dispose closes it last.
    ''' </summary>
    Private ReadOnly Principal As MdiPrincipal

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this login runs before every test. The lambda
    ''' passed to Pantalla fills the user and password fields and clicks verify while Acceder runs
    ''' inside Correr. Unlike CfdiTrasladoTests, the result of Acceder is not asserted here.
    ''' </summary>
    Public Sub New()
        Dim P As New Pantalla(Sub(f)
                                  Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = "ROOT"
                                  Pantalla.Control(Of TextBox)(f, "txtPassword").Text = "A"
                                  Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
                              End Sub)
        P.Correr(Sub() Global.calvaTix.My.MyApplication.Acceder())
        ' A new MdiPrincipal is created rather than the My.Forms default instance, so each test
        ' works against its own main window.
        Principal = New MdiPrincipal
        Principal.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Report windows are looked up in Application.OpenForms rather than among Principal's MDI
        ' children. ToList takes a snapshot because closing a form removes it from OpenForms while
        ' the loop is still running.
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is FrmReporte).ToList()
            f.Close()
        Next
        ' The dialogs' default instances are only hidden when they close; disposed here, while their
        ' owner still exists, rather than by the finalizer.
        With Global.calvaTix.My.MyProject.Forms
            ' Once a default-instance property is Nothing, the next access to it in a later test
            ' creates a fresh form.
            .frmSupervisor = Nothing
            .frmNuevaMarca = Nothing
            .frmNuevaFamila = Nothing
            .frmSelMaquinaria = Nothing
            .frmAplicacionArtMaq = Nothing
        End With
        ' Closing the MDI parent also closes its MDI children, so the catalogue opened by Abrir
        ' does not carry over to the next test.
        Principal.Close()
    End Sub

    ''' <summary>
    ''' The menu click must leave exactly one MDI child of type T. Single throws if the form did not
    ''' open or if two are open, which fails the test at once.
    ''' </summary>
    Private Function Abrir(Of T As Form)(ByVal Menu As ToolStripMenuItem) As T
        Menu.PerformClick()
        Return Principal.MdiChildren.OfType(Of T).Single()
    End Function

    Private Shared Sub Clic(ByVal f As Control, ByVal Nombre As String)
        Pantalla.Control(Of Button)(f, Nombre).PerformClick()
    End Sub

    Private Shared Function Comando(ByVal Sql As String, ByVal Parametros() As Object) As SqlCommand
        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer)
        For i As Integer = 0 To Parametros.Length - 1
            Cmd.Parameters.AddWithValue("@p" & i, Parametros(i))
        Next
        Return Cmd
    End Function

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row. The tests also send their inserts
    ''' and deletes through here and ignore the result.
    ''' </summary>
    Private Shared Function Valor(ByVal Sql As String, ByVal ParamArray Parametros() As Object) As Object
        Return Comando(Sql, Parametros).ExecuteScalar()
    End Function

    ''' <summary>The values of the first row.</summary>
    Private Shared Function Fila(ByVal Sql As String, ByVal ParamArray Parametros() As Object) As Object()
        ' Read's result is not checked, so a query that matches no row makes GetValues throw and
        ' fails the test. The array is sized from FieldCount, so it holds exactly the selected
        ' columns in select order.
        Using Dr As SqlDataReader = Comando(Sql, Parametros).ExecuteReader()
            Dr.Read()
            Dim Valores(Dr.FieldCount - 1) As Object
            Dr.GetValues(Valores)
            Return Valores
        End Using
    End Function

    Private Shared Function Columna(ByVal Grid As DataGridView, ByVal Nombre As String) As List(Of String)
        ' The grid's last, empty row also yields an entry, which is why the expected lists in the
        ' tests end with "".
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(Nombre).Value)).ToList()
    End Function

    ''' <summary>Lists the catalogue filtered by name and makes the row of the article the current one.</summary>
    Private Shared Sub Buscar(ByVal F As Form, ByVal Grid As DataGridView, ByVal Filtro As String, Optional ByVal Articulo As String = Nothing)
        Pantalla.Control(Of TextBox)(F, "txtFiltro").Text = Filtro
        Dim P As New Pantalla()
        ' The refresh runs inside its own Pantalla so that any message it raises is recorded.
        ' Asserting that none appeared keeps a failed listing from passing unnoticed.
        P.Correr(Sub() Clic(F, "CmdRefrescar"))
        Assert.Empty(P.Mensajes)
        ' The row is located by code in ColArticulo and made current, and the later button clicks
        ' in the tests act on that row. A code that is not listed gives IndexOf -1, and Rows(-1)
        ' throws.
        If Articulo IsNot Nothing Then Grid.CurrentCell = Grid.Rows(Columna(Grid, "ColArticulo").IndexOf(Articulo)).Cells(0)
    End Sub

    ''' <summary>Captures a new article of the family FAI (FILTROS, AUTOMOTRIZ) and accepts it; its code.</summary>
    Private Shared Function NuevoArticulo(ByVal F As frmArticulos, ByVal P As Pantalla, ByVal Nombre As String, Optional ByVal Marca As String = "1") As String
        Clic(F, "cmdNuevo")
        F.TxtNombreArticulo.Text = Nombre
        F.CmbDivision.SelectedValue = "FIL"
        F.CmbDepartamento.SelectedValue = "AUT"
        F.CmbFamilia.SelectedValue = "FAI"
        ' Passing Nothing clears the brand combo; the first test saves such an article
        ' successfully, which shows a brand is optional. The default "1" selects the brand whose
        ' value is 1.
        If Marca Is Nothing Then F.CmbMarca.SelectedIndex = -1 Else F.CmbMarca.SelectedValue = Marca
        F.CmbUnidadVta.SelectedValue = "H87"
        F.CmbUnidadCompra.SelectedValue = "XBX"
        ' The first test expects the stored Unidad_Empaque to be CAJA for this purchase unit and
        ' capacity.
        F.txtCapacidadCompra.Text = "12"
        F.CmbUnidadBase.SelectedValue = "H87"
        ' The proposed code is read before accepting, while the field still shows it.
        Dim Codigo As String = F.TxtArticulo.Text
        ' Every message the accept shows lands in the caller's Pantalla, so callers that reuse one
        ' P collect the messages of several articles in capture order.
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Return Codigo
    End Function

    <Fact>
    Public Sub DosArticulosNuevosSeRegistranYSeEncuentranEnElCatalogo()
        Dim F = Abrir(Of frmArticulos)(Principal.MnuArticulos)
        Dim P As New Pantalla()
        ' Both articles share one Pantalla, so P.Mensajes holds the two confirmations in the order
        ' they were captured.
        Dim A = NuevoArticulo(F, P, "FILTRO PRUEBA ALTA UNO")
        Dim B = NuevoArticulo(F, P, "FILTRO PRUEBA ALTA DOS", Nothing)
        Assert.Equal({"El Articulo : FILTRO PRUEBA ALTA UNO" & vbCr & "Se Registro Correctamente en el Sistema",
                      "El Articulo : FILTRO PRUEBA ALTA DOS" & vbCr & "Se Registro Correctamente en el Sistema"}, P.Mensajes)
        ' Codes are numeric and consecutive: if A is 100050, then B must be 100051.
        Assert.Equal(CInt(A) + 1, CInt(B))
        Buscar(F, F.Grid, "PRUEBA ALTA")
        ' The filter PRUEBA ALTA matches only these two articles, listed in code order, followed
        ' by the empty last row.
        Assert.Equal({A, B, ""}, Columna(F.Grid, "ColArticulo"))
        ' These columns are filled by the screen without the test setting them: package unit, unit
        ' key, status ACTIVO, the logged-in user ROOT, and the two VAT rates.
        Dim R = Fila("Select Unidad_Empaque, c_ClaveUnidad, Estatus, Id_Usuario, Iva, IvaFron From alm.Articulos Where Articulo = @p0", B)
        Assert.Equal({"CAJA", "H87", "ACTIVO", "ROOT"}, R.Take(4).Select(Function(v) CStr(v)))
        ' The rates come back as numbers, so they are compared as Decimal after CDec, with
        ' defaults of 16 and 8.
        Assert.Equal({16D, 8D}, {CDec(R(4)), CDec(R(5))})
    End Sub

    <Fact>
    Public Sub ModificarUnArticuloGuardaSusCambios()
        Dim F = Abrir(Of frmArticulos)(Principal.MnuArticulos)
        Dim P As New Pantalla()
        Dim A = NuevoArticulo(F, P, "FILTRO PRUEBA CAMBIO")
        ' The second family is inserted straight into the table so the edit has another family to
        ' move the article to. It is deleted right after the accept.
        Valor("Insert Into alm.Familias (Familia, Division, Depto, Nombre, c_ClaveProdServ) Values ('FPC', 'FIL', 'AUT', 'FILTRO DE COMBUSTIBLE', '40161505')")
        Buscar(F, F.Grid, "PRUEBA CAMBIO", A)
        Clic(F, "cmdModificar")
        ' Entering edit mode must load the stored name and family into the fields.
        Assert.Equal("FILTRO PRUEBA CAMBIO", F.TxtNombreArticulo.Text)
        Assert.Equal("FAI", F.CmbFamilia.SelectedValue)
        F.TxtNombreArticulo.Text = "FILTRO PRUEBA CAMBIADO"
        ' VAT set to 8 is later read back as c_TasaoCuota 0.08, the percentage divided by 100.
        ' Border VAT set to 0 gives 0.
        F.CmbIva.Value = 8
        F.cmbIvaFron.Value = 0
        F.CmbFamilia.SelectedValue = "FPC"
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Valor("Delete From alm.Familias Where Familia = 'FPC'")
        Assert.Contains("Se Modifico Correctamente", P.Mensajes.Last())
        Dim R = Fila("Select Nombre, Iva, IvaFron, c_TasaoCuota, c_ClaveProdServ From alm.Articulos Where Articulo = @p0", A)
        Assert.Equal("FILTRO PRUEBA CAMBIADO", R(0))
        Assert.Equal({8D, 0D, 0.08D}, {CDec(R(1)), CDec(R(2)), CDec(R(3))})
        ' The product/service key now follows the new family's c_ClaveProdServ as inserted above.
        Assert.Equal("40161505", R(4))
    End Sub

    <Fact>
    Public Sub EliminarUnArticuloLoInactivaYUnoConMovimientosSeRechaza()
        Dim F = Abrir(Of frmArticulos)(Principal.MnuArticulos)
        Dim P As New Pantalla()
        Dim A = NuevoArticulo(F, P, "FILTRO PRUEBA BAJA")
        Dim B = NuevoArticulo(F, P, "FILTRO PRUEBA CON MOVIMIENTOS")
        ' A detail row for B in MovtosInventDet gives it movements. The Finally block removes that
        ' row by its movement id whatever the outcome.
        Valor("Insert Into MovtosInventDet (Id_Empresa, Movimiento, Renglon, Articulo, Cantidad) Values ('EAGLE', 'PRUEBA-ART', 1, @p0, 1)", B)
        Try
            Buscar(F, F.Grid, "FILTRO PRUEBA", A)
            ' Delete followed by accept does not remove A; it sets Estatus to INACTIVO, and the
            ' default listing then drops it.
            P.Correr(Sub() Clic(F, "cmdEliminar"))
            P.Correr(Sub() Clic(F, "CmdAceptar"))
            Assert.Equal("INACTIVO", Valor("Select Estatus From alm.Articulos Where Articulo = @p0", A))
            Assert.DoesNotContain(A, Columna(F.Grid, "ColArticulo"))
            F.CboEstatusConsulta.Text = "TODOS"
            Buscar(F, F.Grid, "FILTRO PRUEBA", A)


            F.Grid.CurrentCell = F.Grid.Rows(Columna(F.Grid, "ColArticulo").IndexOf(B)).Cells(0)
            ' B is refused at the cmdEliminar click itself, before any accept, and its status
            ' stays ACTIVO.
            P.Correr(Sub() Clic(F, "cmdEliminar"))
            Assert.Equal("El Articulo seleccionado no puede ser eliminado ya que presenta Movimientos de Ventas", P.Mensajes.Last())
            Assert.Equal("ACTIVO", Valor("Select Estatus From alm.Articulos Where Articulo = @p0", B))
        Finally
            Valor("Delete From MovtosInventDet Where Movimiento = 'PRUEBA-ART'")
        End Try
    End Sub

    <Fact>
    Public Sub UnArticuloIncompletoORepetidoSeRechaza()
        Dim F = Abrir(Of frmArticulos)(Principal.MnuArticulos)
        Dim P As New Pantalla()
        ' One capture goes through four failed accepts. Each step fixes the previous problem and
        ' introduces a new one, so the four messages arrive in a known order.
        Clic(F, "cmdNuevo")
        Dim Codigo As String = F.TxtArticulo.Text
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        F.TxtNombreArticulo.Text = "FILTRO PRUEBA INCOMPLETO"
        ' 100001 already exists (the report test finds it), so the repeated-code check fires once
        ' the name is filled.
        F.TxtArticulo.Text = "100001"
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        F.TxtArticulo.Text = Codigo
        F.CmbDivision.SelectedValue = "FIL"
        ' The code is restored and a division is set, but the department is left empty, so the
        ' department check fails next.
        F.CmbDepartamento.SelectedIndex = -1
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        F.CmbDepartamento.SelectedValue = "AUT"
        F.CmbFamilia.SelectedValue = "FAI"
        ' With department and family restored and only the brand cleared, the next complaint is
        ' the unset purchase unit, not the brand.
        F.CmbMarca.SelectedIndex = -1
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Assert.Equal(4, P.Mensajes.Count)
        Assert.StartsWith("El Nombre del Articulo Es Obligatorio", P.Mensajes(0))
        Assert.StartsWith("El articulo con el codigo : 100001, ya existe", P.Mensajes(1))
        Assert.StartsWith("El Departamento Especificado para el Articulo no Existe", P.Mensajes(2))
        Assert.StartsWith("Debes especificar la unidad de Compra", P.Mensajes(3))
        ' None of the four attempts may have written a row.
        Assert.Equal(0, Valor("Select Count(*) From alm.Articulos Where Nombre = 'FILTRO PRUEBA INCOMPLETO'"))
    End Sub

    <Fact>
    Public Sub UnaFamiliaNuevaQuedaSeleccionadaYLasMarcasNoCambian()
        Dim F = Abrir(Of frmArticulos)(Principal.MnuArticulos)
        Clic(F, "cmdNuevo")
        F.CmbDivision.SelectedValue = "FIL"
        F.CmbDepartamento.SelectedValue = "AUT"
        ' The dialog opened by BtnNuevaMarca has clave, nombre, division and department fields.
        ' The handler first accepts it empty to get the required-fields message, then fills it in
        ' and accepts again.
        Dim P As New Pantalla(Sub(d)
                                  Clic(d, "CmdAceptar")
                                  Pantalla.Control(Of TextBox)(d, "txtClave").Text = "FPR"
                                  Pantalla.Control(Of TextBox)(d, "txtNombre").Text = "FILTRO DE PRUEBA"
                                  Pantalla.Control(Of ComboBox)(d, "cboDivision").SelectedValue = "FIL"
                                  Pantalla.Control(Of ComboBox)(d, "cboDepto").SelectedValue = "AUT"
                                  Clic(d, "CmdAceptar")
                              End Sub)
        Try
            P.Correr(Sub() Clic(F, "BtnNuevaMarca"))
            Assert.Equal({"La Clave y el Nombre son Obligatorios, Verifica "}, P.Mensajes)
            ' After the dialog closes, the new family FPR is selected in the family combo, and the
            ' brand combo still starts with the same first item.
            Assert.Equal("FPR", F.CmbFamilia.SelectedValue)
            Assert.Equal("EAGLE", F.CmbMarca.GetItemText(F.CmbMarca.Items(0)))
        Finally
            Valor("Delete From alm.Familias Where Familia = 'FPR'")
        End Try
    End Sub

    <Fact>
    Public Sub LasAplicacionesYLasDimensionesSeCapturanDesdeElCatalogo()
        Dim F = Abrir(Of frmArticulos)(Principal.MnuArticulos)
        Dim P As New Pantalla()
        Dim A = NuevoArticulo(F, P, "FILTRO PRUEBA APLICACION")
        Buscar(F, F.Grid, "PRUEBA APLICACION", A)
        Dim Dimensiones As Form = Nothing
        ' The handlers are taken in the order the clicks below open dialogs. The applications
        ' dialog adds and closes, the next form is accepted, and the dimensions form is filled in
        ' and saved. The dimensions form is kept so it can be disposed afterwards.
        P = New Pantalla(Sub(d)
                             Clic(d, "CmdAgregar")
                             Clic(d, "CmdCerrar")
                         End Sub,
                         Sub(s) Clic(s, "CmdAceptar"),
                         Sub(d)
                             Dimensiones = d
                             Pantalla.Control(Of TextBox)(d, "txtLargo").Text = "30"
                             Pantalla.Control(Of TextBox)(d, "txtAncho").Text = "20"
                             Pantalla.Control(Of TextBox)(d, "txtAlto").Text = "15.5"
                             Pantalla.Control(Of TextBox)(d, "txtPeso").Text = "2"
                             Clic(d, "CmdGuardar")
                         End Sub)
        ' DataGridView has no public way to raise CellContentClick, so the protected
        ' OnCellContentClick is invoked through reflection on the applications cell of the current
        ' row.
        Dim Evento = GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        P.Correr(Sub() Evento.Invoke(F.Grid, {New DataGridViewCellEventArgs(F.Grid.Columns("ColAplicaciones").Index, F.Grid.CurrentCell.RowIndex)}))
        ' The article must end up with exactly one active row (Estatus 1) in Aplicaciones_Art_Maq
        ' for Id_Maquinaria 1801.
        Assert.Equal(1, Valor("Select Count(*) From Aplicaciones_Art_Maq Where Articulo = @p0 And Id_Maquinaria = 1801 And Estatus = 1", A))
        P.Correr(Sub() Clic(F, "btnDimensiones"))
        Dimensiones.Dispose()
        ' The dimensions typed as text are stored as numbers, so the entry 15.5 reads back as
        ' 15.5.
        Assert.Equal({30D, 20D, 15.5D, 2D}, Fila("Select Largo, Ancho, Alto, Peso From alm.ArticulosDimensiones Where Id_Empresa = 'EAGLE' And Articulo = @p0", A).Select(Function(v) CDec(v)))
        Buscar(F, F.Grid, "PRUEBA APLICACION")
        ' After refreshing, the applications cell shows the article's count of applications
        ' followed by " ...", here 1.
        Assert.Equal("1 ...", F.Grid.Rows(0).Cells("ColAplicaciones").Value)
        ' With no row selected, the dimensions button only shows a message, which is the last one
        ' in P.Mensajes.
        F.Grid.ClearSelection()
        P.Correr(Sub() Clic(F, "btnDimensiones"))
        Assert.Equal("Seleccione un renglón.", P.Mensajes.Last())
    End Sub

    <Fact>
    Public Sub ElReporteDelCatalogoMuestraLosArticulosFiltrados()
        Dim F = Abrir(Of frmArticulos)(Principal.MnuArticulos)
        ' The grid is never refreshed with this filter, yet the report lists only 100001, so the
        ' report is built from the text in txtFiltro.
        Pantalla.Control(Of TextBox)(F, "txtFiltro").Text = "ACEITE MOTOR"
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "CmdReporte"))
        Assert.Equal({"Deseas Generar El Reporte del Catalogo de Articulos : "}, P.Mensajes)
        ' The report window is a top-level form, found through Application.OpenForms; Dispose
        ' closes it.
        Dim R = Application.OpenForms.OfType(Of FrmReporte).Single()
        Assert.Equal("Reporte: rptArticulos.rpt", Pantalla.Control(Of Label)(R, "LblReporte").Text)
        Dim Datos = Pantalla.Control(Of DataGridView)(R, "GridDatos")
        Assert.Equal({"100001"}, Columna(Datos, "Articulo"))
        Assert.Equal("ACEITE MOTOR 15W40 CUBETA 19 L", Datos.Rows(0).Cells("Nombre").Value)
        Assert.Equal("LUBRICANTES", Datos.Rows(0).Cells("Division").Value)
    End Sub

    <Fact>
    Public Sub ExportarElCatalogoAExcelEscribeLasFilasDelGrid()
        Dim F = Abrir(Of frmArticulos)(Principal.MnuArticulos)
        Buscar(F, F.Grid, "ACEITE")
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "BtnExportarAExcel"))
        ' The export's confirmation message ends with the file path on its last line, so the
        ' message is split on CRLF and the last piece is taken.
        Dim Archivo As String = P.Mensajes.Last().Split({vbCrLf}, StringSplitOptions.None).Last()
        Dim Libro = New Excel.Application().Workbooks.Open(Archivo)
        Try
            Dim Hoja As Excel.Worksheet = Libro.Worksheets(1)
            ' Row 1 holds the column headers and data starts on row 2; Articulo is column 1 and
            ' Nombre is column 7.
            Assert.Equal("Articulo", Hoja.Cells(1, 1).Value)
            Assert.Equal("Nombre", Hoja.Cells(1, 7).Value)
            Assert.Equal("100001", Hoja.Cells(2, 1).Value)
            Assert.Equal("100002", Hoja.Cells(3, 1).Value)
        Finally
            ' Closing and deleting in Finally keeps a failed assertion from leaving the exported
            ' file behind.
            Libro.Close()
            IO.File.Delete(Archivo)
        End Try
    End Sub

    <Fact>
    Public Sub ArticulosSinInventarioSeRegistranModificanYEliminan()
        Dim F = Abrir(Of frmArticulosSinInv)(Principal.MnuArticulosSinInv)
        Dim Codigos As New List(Of String)
        Dim P As New Pantalla()
        ' The blank-name pass is refused and cancelled, and the other two are saved. Codigos
        ' records the proposed code of every pass, so index 0 belongs to the refused capture.
        For Each Nombre As String In {"", "HERRAMIENTA PRUEBA UNO", "HERRAMIENTA PRUEBA DOS"}
            Clic(F, "cmdNuevo")
            F.TxtNombreArticulo.Text = Nombre
            F.CmbDivision.SelectedValue = "FIL"
            F.CmbDepartamento.SelectedValue = "AUT"
            F.CmbFamilia.SelectedValue = "FAI"
            F.CmbMarca.SelectedValue = "2"
            F.CmbUnidadUso.SelectedValue = "H87"
            ' Each pass gets a new Pantalla, so Mensajes holds only that pass's messages. The
            ' handler picks the second row of the machinery search list, whose series must be
            ' SER-MC25-07.
            P = New Pantalla(Sub(s)
                                 Dim Lista = Pantalla.Control(Of DataGridView)(s, "Grid")
                                 Lista.CurrentCell = Lista.Rows(1).Cells(0)
                                 Clic(s, "CmdAceptar")
                             End Sub)
            P.Correr(Sub() Clic(F, "BtnBuscaMaquinaria"))
            Assert.Equal("SER-MC25-07", F.TxtSerie_R.Text)
            Codigos.Add(F.TxtArticulo.Text)
            P.Correr(Sub() Clic(F, "CmdAceptar"))
            If Nombre = "" Then Assert.StartsWith("El Nombre del Articulo Es Obligatorio", P.Mensajes.Single()) : P.Correr(Sub() Clic(F, "CmdCancela"))
        Next
        Buscar(F, F.Grid, "HERRAMIENTA PRUEBA", Codigos(1))
        ' Only Codigos(1) and Codigos(2) are listed, because the refused capture saved nothing.
        Assert.Equal({Codigos(1), Codigos(2), ""}, Columna(F.Grid, "ColArticulo"))
        Assert.StartsWith("TAC", Codigos(2))
        ' The machinery chosen in the search is stored with the article, and its id is compared as
        ' the string 1802.
        Assert.Equal("1802", Valor("Select Id_Maquinaria From ArticulosSinInv Where Articulo = @p0", Codigos(2)))

        Clic(F, "cmdModificar")
        F.TxtNombreArticulo.Text = "HERRAMIENTA PRUEBA CAMBIADA"
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        ' Saving the edit keeps the logged-in user ROOT in Id_Usuario.
        Assert.Equal({"HERRAMIENTA PRUEBA CAMBIADA", "ROOT"}, Fila("Select Nombre, Id_Usuario From ArticulosSinInv Where Articulo = @p0", Codigos(1)).Select(Function(v) CStr(v)))

        F.Grid.CurrentCell = F.Grid.Rows(Columna(F.Grid, "ColArticulo").IndexOf(Codigos(2))).Cells(0)
        Clic(F, "cmdEliminar")
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        ' Deleting on this screen marks the row Eliminado (the inventory screen uses INACTIVO),
        ' and the refreshed grid drops it.
        Assert.Equal("Eliminado", Valor("Select Estatus From ArticulosSinInv Where Articulo = @p0", Codigos(2)))
        Assert.Equal({Codigos(1), ""}, Columna(F.Grid, "ColArticulo"))
    End Sub

    <Fact>
    Public Sub ElCatalogoSinInventarioSeListaConElFiltroInicial()
        Dim F = Abrir(Of frmArticulosSinInv)(Principal.MnuArticulosSinInv)
        Buscar(F, F.Grid, "", "C0001")
        ' Subset requires the three seeded codes to be listed; the grid may hold other rows as
        ' well.
        Assert.Subset(New HashSet(Of String)(Columna(F.Grid, "ColArticulo")), New HashSet(Of String)({"C0001", "C0002", "C0003"}))
        ' A seeded article is consulted as one that the screen wrote.
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "cmdConsultar"))
        Assert.Empty(P.Mensajes)
        Assert.Equal("CASCO DE SEGURIDAD", F.TxtNombreArticulo.Text)
        Assert.Equal("EAGLE", F.CmbMarca.Text)
    End Sub

    <Fact>
    Public Sub ElCatalogoSinInventarioSeImprimeYSeExporta()
        Dim F = Abrir(Of frmArticulosSinInv)(Principal.MnuArticulosSinInv)
        ' The row is inserted directly, with a code in the TAC-prefixed form that the screen
        ' itself produces.
        Valor("Insert Into ArticulosSinInv (Id_Empresa, Articulo, Nombre, Codigo, CodigoBarra, Division, Depto, Familia, Marca, Unidad_Operacion, Estatus, Fum, Id_Usuario)" &
              " Values ('EAGLE', 'TAC900001', 'COMPRESOR PRUEBA REPORTE', '900001', '', 'FIL', 'AUT', 'FAI', '2', 'PIEZA', 'ACTIVO', LOCALTIMESTAMP, 'ROOT')")
        Buscar(F, F.Grid, "PRUEBA REPORTE")
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "CmdReporte"))
        Dim Datos = Pantalla.Control(Of DataGridView)(Application.OpenForms.OfType(Of FrmReporte).Single(), "GridDatos")
        Assert.Equal({"TAC900001"}, Columna(Datos, "Articulo"))
        ' The report's UnidadVta column shows the article's Unidad_Operacion.
        Assert.Equal("PIEZA", Datos.Rows(0).Cells("UnidadVta").Value)
        P.Correr(Sub() Clic(F, "BtnExportarAExcel"))
        Dim Archivo As String = P.Mensajes.Last().Split({vbCrLf}, StringSplitOptions.None).Last()
        Dim Libro = New Excel.Application().Workbooks.Open(Archivo)
        ' In the non-inventory export the name is in column 5, and row 2 is the first data row.
        Assert.Equal("COMPRESOR PRUEBA REPORTE", Libro.Worksheets(1).Cells(2, 5).Value)
        Libro.Close()
        IO.File.Delete(Archivo)
    End Sub

    <Fact>
    Public Sub UnaMarcaNuevaSeRegistraYSeModifica()
        Dim F = Abrir(Of FrmMarcas)(Principal.MnuMarcas)
        Dim P As New Pantalla()
        Clic(F, "cmdNuevo")
        ' The id is typed but the name is left blank, so the first accept complains about Marca
        ' and the second one inserts.
        F.Txt_Id.Text = "9050"
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        F.TxtTipoMaquinaria.Text = "MARCA DE PRUEBA"
        F.chkArticulos.Checked = True
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Assert.Equal({"El Campo Marca es Obligatorio, Verifica la informacion ", "La Marca se Inserto Correctamente"}, P.Mensajes)
        ' Single fails if id 9050 is missing or duplicated, so the id must not exist before the
        ' test runs.
        Dim Renglon = F.Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("ColIdMarca").Value) = 9050)
        Assert.Equal("MARCA DE PRUEBA", Renglon.Cells("ColMarca").Value)
        Assert.Equal("ROOT", Renglon.Cells("Col_Usuario").Value)
        ' The checkbox cells hold Booleans: articles is true and machinery is false until the edit
        ' below.
        Assert.Equal({True, False}, {Renglon.Cells("col_Articulos").Value, Renglon.Cells("ColMaquinaria").Value})
        F.Grid.CurrentCell = Renglon.Cells(0)
        Clic(F, "CmdModificar")
        F.TxtTipoMaquinaria.Text = "MARCA DE PRUEBA DOS"
        F.chkMaquinaria.Checked = True
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        ' Assert.Equal compares the Object() element by element, so the bit columns must come back
        ' as Boolean True.
        Assert.Equal({"MARCA DE PRUEBA DOS", True, True}, Fila("Select Marca, Ver_Articulos, Ver_Maquinaria From Marcas Where Id_Marca = 9050"))
    End Sub

    <Fact>
    Public Sub UnaMarcaDesdeElArticuloRechazaNombreVacioORepetido()
        Dim F = Abrir(Of frmArticulos)(Principal.MnuArticulos)
        Dim Nueva = Sub(d As Form, Nombre As String)
                        Pantalla.Control(Of TextBox)(d, "TxtNombre").Text = Nombre
                        Clic(d, "CmdAceptar")
                    End Sub
        ' The brand dialog is tried with an empty name, then an existing one, then a new one, and
        ' cancelled at the end. Only the first two messages are checked by text.
        Dim P As New Pantalla(Sub(d)
                                  Nueva(d, "")
                                  Nueva(d, "EAGLE")
                                  Nueva(d, "MARCA NUEVA DE ARTICULOS")
                                  Clic(d, "CmdCancela")
                              End Sub)
        Clic(F, "cmdNuevo")
        P.Correr(Sub() Clic(F, "btnNvaMarca"))
        Assert.Equal(3, P.Mensajes.Count)
        Assert.StartsWith("El Nombre de la Marca es Obligatorio", P.Mensajes(0))
        Assert.StartsWith("La MArca : EAGLE ya existe", P.Mensajes(1))
        ' A brand created from the article screen appears in its brand combo and is stored visible
        ' for articles only.
        Assert.Contains("MARCA NUEVA DE ARTICULOS", Enumerable.Range(0, F.CmbMarca.Items.Count).Select(Function(i) F.CmbMarca.GetItemText(F.CmbMarca.Items(i))))
        Assert.Equal(1, Valor("Select Count(*) From Marcas Where Marca = 'MARCA NUEVA DE ARTICULOS' And Ver_Articulos = 1 And Ver_Maquinaria = 0"))
    End Sub

    <Fact>
    Public Sub BorrarUnaMarcaPideUnSupervisor()
        ' Brand 9070 is inserted directly so the delete has a row that no test screen created.
        Valor("Insert Into Marcas (Id_Marca, Id_Empresa, Marca, Fum, Id_Usuario) Values (9070, 'EAGLE', 'MARCA A BORRAR', LOCALTIMESTAMP, '1')")
        Dim F = Abrir(Of FrmMarcas)(Principal.MnuMarcas)
        ' Builds a handler for the supervisor dialog. When refused credentials leave the dialog
        ' visible after accept, it is cancelled so the click being run can finish.
        Dim Supervisor = Function(Usuario As String, Password As String) As Action(Of Form)
                             Return Sub(d)
                                        Pantalla.Control(Of TextBox)(d, "txtUsuario").Text = Usuario
                                        Pantalla.Control(Of TextBox)(d, "txtPassword").Text = Password
                                        Clic(d, "CmdAceptar")
                                        If d.Visible Then Clic(d, "CmdCancelar")
                                    End Sub
                         End Function
        Clic(F, "CmdRefrescar")
        F.Grid.CurrentCell = F.Grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("ColIdMarca").Value) = 9070).Cells(0)
        Clic(F, "CmdEliminar")
        Dim Sin As New Pantalla(Supervisor("SUPERVISOR", "X"))
        Sin.Correr(Sub() Clic(F, "CmdAceptar"))
        ' With a wrong password the three messages come in this order and the row stays.
        Assert.Equal({"Deseas Eliminar la Marca ?", "Usuario o Contraseña de Supervisor no validos", "No Tienes Permiso de Eliminar El Registro"}, Sin.Mensajes)
        Assert.Equal(1, Valor("Select Count(*) From Marcas Where Id_Marca = 9070"))
        Dim Con As New Pantalla(Supervisor("SUPERVISOR", "S"))
        Con.Correr(Sub() Clic(F, "CmdAceptar"))
        ' Valid supervisor credentials let the same accept delete the brand.
        Assert.Equal({"Deseas Eliminar la Marca ?", "El Registro Se Elimino Correctamente"}, Con.Mensajes)
        Assert.Equal(0, Valor("Select Count(*) From Marcas Where Id_Marca = 9070"))
    End Sub

End Class
