Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' Product conversion (CONVER), packaging (ENVASE) and custody exits, opened from MdiPrincipal's
''' menu after logging in as ROOT.
''' </summary>
<Collection("Pantallas")>
Public Class ConversionTests
    Implements IDisposable

    ''' <summary>
    ''' Principal is the main MDI window shown after login. Abrir clicks its menu items and takes
    ''' the child form from its MdiChildren, so each test's screens live inside this one window.
    ''' </summary>
    Private ReadOnly Principal As MdiPrincipal
    ' The stock as the seed left it: the jobs here post, and the other screens' tests count it.
    Private ReadOnly Existencias As New DataTable

    ''' <summary>
    ''' xUnit builds a new instance per test, so this login and stock snapshot run before every
    ''' test. The Pantalla step fills and submits the login dialog that Acceder opens.
    ''' </summary>
    Public Sub New()
        Dim P As New Pantalla(Sub(f)
                                  Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = "ROOT"
                                  Pantalla.Control(Of TextBox)(f, "txtPassword").Text = "A"
                                  Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
                              End Sub)
        Dim Acceso As Boolean
        ' Acceder reports whether the login succeeded. Asserting it stops a test from driving
        ' menus without a session.
        P.Correr(Sub() Acceso = Global.calvaTix.My.MyApplication.Acceder())
        Assert.True(Acceso)
        ' The My default instance of MdiPrincipal is taken, so the menu items clicked later belong
        ' to the window shown here.
        Principal = Global.calvaTix.My.MyProject.Forms.MdiPrincipal
        Principal.Show()
        ' Snapshot of every stock row of the company, with quantity and average cost, taken before
        ' the test posts anything. Dispose rebuilds the table from it.
        Using Da As New SqlDataAdapter("Select Tienda, Articulo, Existencia, CostoProm From Existencias Where Id_Empresa = 'EAGLE'", Glb_cnnServer)
            Da.Fill(Existencias)
        End Using
    End Sub

    ''' <summary>
    ''' Restores the stock in two passes. The first deletes rows that appeared during the test. The
    ''' second writes back the quantity and average cost of each snapshot row. Example: a row at 10
    ''' that a conversion left at 9 is set to 10 again, and a row the test opened is removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Principal.Close()
        Dim Ahora As New DataTable
        Using Da As New SqlDataAdapter("Select Tienda, Articulo From Existencias Where Id_Empresa = 'EAGLE'", Glb_cnnServer)
            Da.Fill(Ahora)
        End Using
        For Each R As DataRow In Ahora.Rows
            ' Zero matches in the in-memory snapshot means the store/article pair did not exist
            ' before the test, so its row goes.
            If Existencias.Select("Tienda = '" & CStr(R(0)) & "' And Articulo = '" & CStr(R(1)) & "'").Length = 0 Then
                Valor("Delete From Existencias Where Id_Empresa = 'EAGLE' And Tienda = @p0 And Articulo = @p1", R(0), R(1))
            End If
        Next
        For Each R As DataRow In Existencias.Rows
            ' Valor binds parameters by position. R(0) and R(1) fill @p0 and @p1, the key. R(2)
            ' and R(3) fill @p2 and @p3, the saved quantity and cost.
            Valor("Update Existencias Set Existencia = @p2, CostoProm = @p3 Where Id_Empresa = 'EAGLE' And Tienda = @p0 And Articulo = @p1", R(0), R(1), R(2), R(3))
        Next
    End Sub

    ''' <summary>
    ''' Single throws if the menu opened no form of type T or left two of them open, so each test
    ''' must close what it opens.
    ''' </summary>
    Private Function Abrir(Of T As Form)(ByVal Menu As ToolStripMenuItem) As T
        Menu.PerformClick()
        Return Principal.MdiChildren.OfType(Of T).Single()
    End Function

    ''' <summary>Clicks a button of the form while Pantalla answers what it asks; the messages it showed.</summary>
    Private Shared Function Clic(ByVal Forma As Form, ByVal Boton As String, ByVal ParamArray Pasos() As Action(Of Form)) As List(Of String)
        ' The steps answer the dialogs the click raises. Mensajes collects every message box shown
        ' during the run, and callers assert an empty list to mean the click raised nothing.
        Dim P As New Pantalla(Pasos)
        P.Correr(Sub() Pantalla.Control(Of Button)(Forma, Boton).PerformClick())
        Return P.Mensajes
    End Function

    ''' <summary>Types into a box and leaves it, as its LostFocus handler expects.</summary>
    Private Shared Function Teclea(ByVal Forma As Form, ByVal Caja As String, ByVal Texto As String) As List(Of String)
        ' Sets the text and then runs the LostFocus handling directly, so the article lookup fires
        ' as if the user had tabbed out, without needing real focus in a test.
        Dim C As Control = Pantalla.Control(Of Control)(Forma, Caja)
        C.Text = Texto
        Dim P As New Pantalla()
        ' OnLostFocus is protected on Control, hence NonPublic Or Instance. Invoke passes
        ' EventArgs.Empty as its only argument.
        P.Correr(Sub() GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {EventArgs.Empty}))
        Return P.Mensajes
    End Function

    Private Shared Function Valor(ByVal Sql As String, ByVal ParamArray Parametros() As Object) As Object
        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer)
        For i As Integer = 0 To Parametros.Length - 1
            Cmd.Parameters.AddWithValue("@p" & i, Parametros(i))
        Next
        Return Cmd.ExecuteScalar()
    End Function

    Private Shared Function Existencia(ByVal Tienda As String, ByVal Articulo As String) As Decimal
        ' Coalesce makes a missing store/article row read as 0 instead of DBNull, which CDec could
        ' not convert. Sum also adds up more than one matching row.
        Return CDec(Valor("Select Coalesce(Sum(Existencia), 0) From Existencias Where Id_Empresa = 'EAGLE' And Tienda = @p0 And Articulo = @p1", Tienda, Articulo))
    End Function

    ''' <summary>Lists the movement alone in the form's grid, selected.</summary>
    Private Shared Sub Lista(ByVal Forma As Form, ByVal Movimiento As String)
        ' Filters the list to the one movement number. The refresh must show no message, and then
        ' the first grid row is made current, so the buttons that follow act on this movement.
        Pantalla.Control(Of TextBox)(Forma, "txtMovimientoConsulta").Text = Movimiento
        Assert.Empty(Clic(Forma, "cmdRefrescar"))
        Dim Grid As DataGridView = Pantalla.Control(Of DataGridView)(Forma, "Grid")
        Grid.CurrentCell = Grid.Rows(0).Cells("ColMovimiento")
    End Sub

    ''' <summary>Lists the movement and prints it (Imprimir, then Sí); the report's rows.</summary>
    Private Shared Function Imprime(ByVal Forma As Form, ByVal Movimiento As String) As DataGridView
        Lista(Forma, Movimiento)
        ' The report click asks a question that Pantalla answers. Exactly one message is expected,
        ' starting with that text. The viewer opened is taken as the last FrmReporte in OpenForms.
        Assert.StartsWith("Deseas Imprimir El Reporte del ", Clic(Forma, "CmdReporteResumido").Single())
        Return Pantalla.Control(Of DataGridView)(Application.OpenForms.OfType(Of FrmReporte)().Last(), "GridDatos")
    End Function

    Private Shared Function Columna(ByVal Grid As DataGridView, ByVal Nombre As String) As String()
        ' Reads the named cell of every row as a string, in grid order, so the asserts compare
        ' ordered arrays.
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(Nombre).Value)).ToArray()
    End Function

    ' ---- conversion ----

    ''' <summary>A new conversion of MTY with its header saved; the lines still to add.</summary>
    Private Function NuevaConversion() As FrmConversionProductos
        ' Saving the header (origin MTY plus a concept) yields a single message that announces the
        ' CONVER- number. txtMovimiento then holds the number that the tests list and query.
        Dim F As FrmConversionProductos = Abrir(Of FrmConversionProductos)(Principal.MnuConversionProductos)
        Clic(F, "cmdNuevo")
        F.cboOrigen.Text = "MTY"
        F.TxtConcepto.Text = "CONVERSION DE PRUEBA"
        Dim M As List(Of String) = Clic(F, "CmdAceptar")
        Assert.StartsWith("El Movimiento CONVER-", M.Single())
        Return F
    End Function

    <Fact>
    Public Sub UnTamborSeConvierteEnDosCubetasYSeActualiza()
        ' Stock at store 01 before the conversion: 100002 is the article going out (1 unit) and
        ' 100001 the one coming in (2 units). Costo is kept as the raw Object, so the later Equal
        ' compares values of the same type.
        Dim Tambor As Decimal = Existencia("01", "100002"), Cubeta As Decimal = Existencia("01", "100001")
        Dim Costo As Object = Valor("Select CostoProm From Existencias Where Id_Empresa = 'EAGLE' And Tienda = '01' And Articulo = '100001'")
        Dim F As FrmConversionProductos = NuevaConversion()
        Dim Movimiento As String = F.txtMovimiento.Text
        ' Each lookup must raise no message, meaning the article was found.
        Assert.Empty(Teclea(F, "TxtArticuloS", "100002"))
        Assert.Empty(Teclea(F, "TxtArticuloE", "100001"))
        F.CmbCantidadS.Text = "1"
        F.CmbCantidadE.Text = "2"
        ' One grid row carries both sides of the pair, the outgoing and the incoming article.
        Assert.Empty(Clic(F, "cmdAgregaaArt"))
        Assert.Equal(1, F.GridArti.Rows.Count)
        ' A second Aceptar, on a header already saved, posts the lines. The join puts every
        ' message into the failure text.
        Dim M As List(Of String) = Clic(F, "CmdAceptar")
        Assert.True(M.Contains("El Movimiento se Actualizo satisfactoriamente "), String.Join(" | ", M))
        Assert.Equal("ACTUALIZAD", DameValorMovtoAlmacen("EAGLE", "MTY", Movimiento, "Estatus"))
        ' Example: with 5 of 100002 and 4 of 100001 at store 01 before, posting leaves 4 and 6.
        Assert.Equal(Tambor - 1, Existencia("01", "100002"))
        Assert.Equal(Cubeta + 2, Existencia("01", "100001"))
        ' The buckets come in at the average cost of the branch's last posted movement: it stays.
        Assert.Equal(Costo, Valor("Select CostoProm From Existencias Where Id_Empresa = 'EAGLE' And Tienda = '01' And Articulo = '100001'"))
        ' The posted line keeps that average, which the next movement's lines read.
        Assert.Equal(Costo, Valor("Select CostoProm From MovtosInventDet Where Movimiento = @p0 And Articulo = '100001'", Movimiento))
        ' Closing the form is enough here; Dispose restores the stock the posting changed.
        F.Close()
    End Sub

    <Fact>
    Public Sub UnaConversionSeImprimeConSusRenglones()
        ' Builds the same one-line conversion without asserting each step; the report must show
        ' both articles on its single row.
        Dim F As FrmConversionProductos = NuevaConversion()
        Dim Movimiento As String = F.txtMovimiento.Text
        Teclea(F, "TxtArticuloS", "100002")
        Teclea(F, "TxtArticuloE", "100001")
        F.CmbCantidadS.Text = "1"
        F.CmbCantidadE.Text = "2"
        Clic(F, "cmdAgregaaArt")
        Clic(F, "CmdAceptar")
        Dim Datos As DataGridView = Imprime(F, Movimiento)
        Assert.Equal({"100002"}, Columna(Datos, "ArticuloS"))
        Assert.Equal({"100001"}, Columna(Datos, "ArticuloE"))
        ' The report window is closed so that the next Imprime's Last() cannot pick up a stale
        ' viewer.
        Datos.FindForm().Close()
        F.Close()
    End Sub

    ' ---- packaging ----

    ''' <summary>A new packaging (its number in Movimiento) from MTY to GDL saved with 3 of 100001 and 2 of 200001.</summary>
    Private Function NuevoEnvasado(ByRef Movimiento As String) As frmArticulosConv
        ' Saves the header from MTY to GDL, hands the number back through ByRef, then adds two
        ' lines. Each article is looked up through LostFocus before its quantity is set.
        Dim F As frmArticulosConv = Abrir(Of frmArticulosConv)(Principal.MnuArticulosConv)
        Clic(F, "cmdNuevo")
        F.cboOrigen.Text = "MTY"
        F.cboDestino.Text = "GDL"
        F.TxtConcepto.Text = "ENVASADO DE PRUEBA"
        ' The header's message carries the prefix with a trailing space, "ENVASE- ".
        Assert.StartsWith("El Movimiento ENVASE- ", Clic(F, "CmdAceptar").Single())
        Movimiento = F.txtMovimiento.Text
        For Each Linea In {Tuple.Create("100001", "3"), Tuple.Create("200001", "2")}
            Assert.Empty(Teclea(F, "TxtCodigoArticulo", Linea.Item1))
            F.CmbCantidad.Text = Linea.Item2
            Assert.Empty(Clic(F, "cmdAgregaaArt"))
        Next
        Assert.Equal(2, F.GridArti.Rows.Count)
        Dim M As List(Of String) = Clic(F, "CmdAceptar")
        ' Any is used because other messages may precede the one reporting that the lines were
        ' saved.
        Assert.True(M.Any(Function(t) t.EndsWith("se ha modificado satisfactoriamente")), String.Join(" | ", M))
        Return F
    End Function

    <Fact>
    Public Sub UnEnvasadoDeMtyAGdlPasaAProduccionYSeActualiza()
        ' Stock of 100001 at stores 01 and 02 before the packaging; only this article's 3 units
        ' are checked afterwards.
        Dim Origen As Decimal = Existencia("01", "100001"), Destino As Decimal = Existencia("02", "100001")
        Dim Movimiento As String = ""
        Dim F As frmArticulosConv = NuevoEnvasado(Movimiento)
        ' A line costs what the article averages at the origin.
        Assert.Equal(Valor("Select CostoProm From Existencias Where Id_Empresa = 'EAGLE' And Tienda = '01' And Articulo = '100001'"),
                     Valor("Select CostoNeto From MovtosInventDet Where Movimiento = @p0 And Articulo = '100001'", Movimiento))
        ' Lists only this movement, so the grid must hold exactly one row.
        F.txtMovimientoConsulta.Text = Movimiento
        Clic(F, "cmdRefrescar")
        Assert.Equal(1, F.Grid.Rows.Count)
        ' CmdProdducion moves the movement to ENPROCESO. BtnActualizar then posts it.
        Clic(F, "CmdProdducion")
        Assert.Equal("ENPROCESO", DameValorMovtoAlmacen("EAGLE", "MTY", Movimiento, "Estatus"))
        Dim M As List(Of String) = Clic(F, "BtnActualizar")
        Assert.Equal("El Movimiento se Actualizo satisfactoriamente ", M.Last())
        ' Posting moves the 3 units between branches. Example: 10 at 01 and 4 at 02 become 7 and
        ' 7.
        Assert.Equal(Origen - 3, Existencia("01", "100001"))
        Assert.Equal(Destino + 3, Existencia("02", "100001"))
        ' The kardex: 3 out of MTY in the packaging, 3 into GDL in its Movimiento1.
        Assert.Equal(3D, CDec(Valor("Select Salida From MovtosInventDet Where Movimiento = @p0 And Articulo = '100001'", Movimiento)))
        ' The join follows the packaging's Movimiento1 to the movement that enters the units at
        ' GDL.
        Assert.Equal(3D, CDec(Valor("Select D.Entrada From MovtosInvent M Inner Join MovtosInventDet D On D.Movimiento = M.Movimiento1" &
                                    " Where M.Movimiento = @p0 And D.Id_Sucursal = 'GDL' And D.Articulo = '100001'", Movimiento)))
        F.Close()
    End Sub

    <Fact>
    Public Sub UnEnvasadoGuardadoSeConsultaConSusRenglones()
        Dim Movimiento As String = ""
        Dim F As frmArticulosConv = NuevoEnvasado(Movimiento)
        ' Consultar reloads the saved lines into GridArti, in the order the two lines were added.
        Lista(F, Movimiento)
        Assert.Empty(Clic(F, "cmdConsultar"))
        Assert.Equal({"100001", "200001"}, Columna(F.GridArti, "Articulo"))
        ' Columna yields strings, so the Enviada values are turned back into Decimal to compare
        ' with 3 and 2.
        Assert.Equal({3D, 2D}, Columna(F.GridArti, "Enviada").Select(Function(c) CDec(c)))
        F.Close()
    End Sub

    <Fact>
    Public Sub UnEnvasadoSeImprimeConSusRenglones()
        Dim Movimiento As String = ""
        Dim F As frmArticulosConv = NuevoEnvasado(Movimiento)
        Dim Datos As DataGridView = Imprime(F, Movimiento)
        Assert.Equal({"100001", "200001"}, Columna(Datos, "Articulo"))
        Datos.FindForm().Close()
        F.Close()
    End Sub

    ' ---- custody exit ----

    ''' <summary>A new custody exit of MTY from employee Entrega to the one the dialog finds by Recibe ("" = none).</summary>
    Private Function NuevaSalida(ByVal Recibe As String, Optional ByVal Entrega As String = "9101") As Tuple(Of FrmSalidaCustodia, List(Of String))
        ' Entrega defaults to 9101. When Recibe is not empty, the search dialog is driven: type
        ' the text, search, accept. The form and the messages of Aceptar come back together, so
        ' callers can assert either success or rejection.
        Dim F As FrmSalidaCustodia = Abrir(Of FrmSalidaCustodia)(Principal.MnuSalidaCustodia)
        Clic(F, "cmdNuevo")
        F.cboOrigen.Text = "MTY"
        F.TxtConcepto.Text = "RESGUARDO DE PRUEBA"
        F.TxtId_Entrega.Text = Entrega
        If Recibe <> "" Then
            Clic(F, "btnBuscaRecibe", Sub(d)
                                          Pantalla.Control(Of TextBox)(d, "txtBuscar").Text = Recibe
                                          Pantalla.Control(Of Button)(d, "CmdBuscar").PerformClick()
                                          Pantalla.Control(Of Button)(d, "CmdAceptar").PerformClick()
                                      End Sub)
        End If
        Return Tuple.Create(F, Clic(F, "CmdAceptar"))
    End Function

    Private Shared Function Disponible(ByVal Articulo As String) As Decimal
        ' Availability of a custody article at MTY, as ValidaDisponibilidad_ArticuloSinInv reports
        ' it. The tests read it before and after, rather than reading Existencias.
        Return CDec(ValidaDisponibilidad_ArticuloSinInv("EAGLE", "MTY", Articulo))
    End Function

    <Fact>
    Public Sub UnaSalidaDeCustodiaDeDosArticulosSeRegistraYSeActualiza()
        ' 2 of C0001 and 1 of C0003 go out, so these two readings must drop by exactly that much.
        Dim Casco As Decimal = Disponible("C0001"), Radio As Decimal = Disponible("C0003")
        Dim R = NuevaSalida("ANA RUIZ")
        Dim F As FrmSalidaCustodia = R.Item1
        Assert.StartsWith("El Movimiento SALIDA de Custodia ", R.Item2.Single())
        ' The search dialog fills the receiver's full name from the partial text typed into it.
        Assert.Equal("ANA RUIZ SOTO", F.txtNomRecibe.Text)
        Dim Movimiento As String = F.txtMovimiento.Text
        For Each Linea In {Tuple.Create("C0001", "2"), Tuple.Create("C0003", "1")}
            Assert.Empty(Teclea(F, "TxtCodigoArticulo", Linea.Item1))
            F.CmbCantidad.Text = Linea.Item2
            Assert.Empty(Clic(F, "cmdAgregaaArt"))
        Next
        Assert.Equal(2, F.GridArti.Rows.Count)
        ' The total is the sum of the quantities, 2 + 1 = 3, not the number of lines, which is 2.
        Assert.Equal("3", F.TxtTotArticulos.Text)
        Dim M As List(Of String) = Clic(F, "CmdAceptar")
        Assert.EndsWith("se ha modificado satisfactoriamente", M.Last())
        F.txtMovimientoConsulta.Text = Movimiento
        Clic(F, "cmdRefrescar")
        ' Listed by number, the saved exit shows one row carrying the receiver's full name.
        Assert.Equal(1, F.Grid.Rows.Count)
        Assert.Equal("ANA RUIZ SOTO", F.Grid.Rows(0).Cells("ColRecibe").Value)
        M = Clic(F, "BtnActualizar")
        Assert.Equal("El Movimiento se Actualizo satisfactoriamente ", M.Last())
        ' Posting lowers availability by each line's quantity. Example: 5 of C0001 becomes 3.
        Assert.Equal(Casco - 2, Disponible("C0001"))
        Assert.Equal(Radio - 1, Disponible("C0003"))
        F.Close()
    End Sub

    <Fact>
    Public Sub UnaSalidaDeCustodiaSeImprimeConSusRenglones()
        Dim F As FrmSalidaCustodia = NuevaSalida("ANA RUIZ").Item1
        Dim Movimiento As String = F.txtMovimiento.Text
        Teclea(F, "TxtCodigoArticulo", "C0002")
        F.CmbCantidad.Text = "1"
        Clic(F, "cmdAgregaaArt")
        Clic(F, "CmdAceptar")
        Dim Datos As DataGridView = Imprime(F, Movimiento)
        Assert.Equal({"C0002"}, Columna(Datos, "Articulo"))
        Datos.FindForm().Close()
        F.Close()
    End Sub

    <Fact>
    Public Sub UnaSalidaDeCustodiaEnCapturaSeElimina()
        Dim F As FrmSalidaCustodia = NuevaSalida("ANA RUIZ").Item1
        Dim Movimiento As String = F.txtMovimiento.Text
        For Each Articulo In {"C0001", "C0003"}
            Teclea(F, "TxtCodigoArticulo", Articulo)
            F.CmbCantidad.Text = "1"
            Clic(F, "cmdAgregaaArt")
        Next
        ' Sorted by article, the line removed is the one in the current grid row.
        F.GridArti.Sort(F.GridArti.Columns("Articulo"), System.ComponentModel.ListSortDirection.Descending)
        ' Sorted descending, row 0 holds C0003 and row 1 holds C0001, so C0001 is removed and
        ' C0003 remains.
        F.GridArti.CurrentCell = F.GridArti.Rows(1).Cells("Articulo")
        Clic(F, "cmdQuitarArt")
        Assert.Equal({"C0003"}, Columna(F.GridArti, "Articulo"))
        ' CmdCancela leaves capture, so the listing and Eliminar act on the saved movement.
        Clic(F, "CmdCancela")
        Lista(F, Movimiento)
        Assert.Equal("El Movimiento se Elimino satisfactoriamente ", Clic(F, "cmdEliminar").Last())
        ' The status is read with the SinInv lookup; custody exits are counted in movtosSinInv, as
        ' the last test shows.
        Assert.Equal("CANCELADO", DameValorMovtoSinInvAlmacen("EAGLE", "MTY", Movimiento, "Estatus"))
        F.Close()
    End Sub

    <Fact>
    Public Sub UnaSalidaDeCustodiaSinQuienEntregaSeLista()
        ' Entrega is passed empty. The exit still saves, and its list row shows an empty
        ' ColEntrega cell.
        Dim F As FrmSalidaCustodia = NuevaSalida("ANA RUIZ", "").Item1
        Dim Movimiento As String = F.txtMovimiento.Text
        Clic(F, "CmdCancela")
        Lista(F, Movimiento)
        Assert.Equal("", F.Grid.Rows(0).Cells("ColEntrega").Value)
        F.Close()
    End Sub

    ' ---- rules ----

    <Fact>
    Public Sub UnaSalidaMayorALaExistenciaNoSeAgrega()
        Dim F As FrmConversionProductos = NuevaConversion()
        Teclea(F, "TxtArticuloS", "100002")
        Teclea(F, "TxtArticuloE", "100001")
        ' The quantity asked is the stock plus one. Example: with 5 on hand, 6 is refused with the
        ' single message, and the grid stays empty.
        F.CmbCantidadS.Text = CStr(Existencia("01", "100002") + 1)
        F.CmbCantidadE.Text = "1"
        Assert.Equal({"La cantidad solicitada es Mayor a la disponible 100002 "}, Clic(F, "cmdAgregaaArt"))
        Assert.Equal(0, F.GridArti.Rows.Count)
        F.Close()

        Dim C As FrmSalidaCustodia = NuevaSalida("ANA RUIZ").Item1
        Teclea(C, "TxtCodigoArticulo", "C0002")
        ' The same rule on a custody exit, measured against Disponible instead of Existencias.
        C.CmbCantidad.Text = CStr(Disponible("C0002") + 1)
        Assert.Equal({"La cantidad solicitada es Mayor a la disponible C0002 "}, Clic(C, "cmdAgregaaArt"))
        Assert.Equal(0, C.GridArti.Rows.Count)
        C.Close()
    End Sub

    <Fact>
    Public Sub UnaSalidaDeCustodiaSinQuienRecibeSeRechaza()
        ' Counts movtosSinInv before and after. Without a receiver, Aceptar gives one failure
        ' message, the number stays empty, and the count does not change, so no row was inserted.
        Dim Antes As Integer = CInt(Valor("Select Count(*) From movtosSinInv"))
        Dim R = NuevaSalida("")
        Assert.Equal({"El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente "}, R.Item2)
        Assert.Equal("", R.Item1.txtMovimiento.Text)
        Assert.Equal(Antes, CInt(Valor("Select Count(*) From movtosSinInv")))
        R.Item1.Close()
    End Sub

End Class
