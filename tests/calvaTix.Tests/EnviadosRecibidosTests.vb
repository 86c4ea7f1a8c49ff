Imports System.Data.SqlClient
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Sent transfers (TRAENV) and received transfers (TRAREC) between MTY (store 01) and GDL (store
''' 02), through the two screens as the main window's Traspasos menu opens them. Every test
''' leaves the stock as it found it: what it posts it unposts again.
''' </summary>
<Collection("Pantallas")>
Public Class EnviadosRecibidosTests

    ''' <summary>
    ''' Each test logs in as ROOT again, shows the main window and clicks the menu that the selector
    ''' picks on that instance. Exactly one child of type T must be open afterwards.
    ''' </summary>
    Private Shared Function Abrir(Of T As Form)(ByVal Menu As Func(Of MdiPrincipal, ToolStripMenuItem)) As T
        Dim P As New Pantalla(Sub(f)
                                  Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = "ROOT"
                                  Pantalla.Control(Of TextBox)(f, "txtPassword").Text = "A"
                                  Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
                              End Sub)
        Dim Acceso As Boolean
        P.Correr(Sub() Acceso = Global.calvaTix.My.MyApplication.Acceder())
        Assert.True(Acceso)
        Dim Principal As MdiPrincipal = Global.calvaTix.My.MyProject.Forms.MdiPrincipal
        Principal.Show()
        Menu(Principal).PerformClick()
        Return Principal.MdiChildren.OfType(Of T)().Single()
    End Function

    Private Shared Function Boton(ByVal Forma As Form, ByVal Nombre As String) As Button
        Return Pantalla.Control(Of Button)(Forma, Nombre)
    End Function

    Private Shared Function Valor(ByVal Sql As String, ByVal Movimiento As String) As Object
        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@M", Movimiento)
        Return Cmd.ExecuteScalar()
    End Function

    Private Shared Function Existencia(ByVal Tienda As String, ByVal Articulo As String) As Decimal
        ' Coalesce makes a missing store/article row read as 0. Sum adds up any duplicate rows.
        Dim Cmd As New SqlCommand("Select Coalesce(Sum(Existencia), 0) From Existencias Where Id_Empresa = 'EAGLE' And Tienda = @T And Articulo = @A", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@T", Tienda)
        Cmd.Parameters.AddWithValue("@A", Articulo)
        Return CDec(Cmd.ExecuteScalar())
    End Function

    Private Shared Function Estatus(ByVal Movimiento As String) As String
        ' Statuses seen across these tests are CAPTURA, ENPROCESO, ACTUALIZAD and CANCELADO.
        Return CStr(Valor("Select Estatus From MovtosInvent Where Movimiento = @M", Movimiento))
    End Function

    ''' <summary>Makes the grid's row of the movement (in the column given) the current one.</summary>
    Private Shared Sub Fila(ByVal Grid As DataGridView, ByVal Columna As String, ByVal Movimiento As String)
        ' Single requires the movement to appear exactly once in that column; it throws if the
        ' number is absent or repeated. Setting CurrentCell selects the row the buttons act on.
        Dim R As DataGridViewRow = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(x) CStr(x.Cells(Columna).Value) = Movimiento)
        Grid.CurrentCell = R.Cells(Columna)
    End Sub

    ''' <summary>A new sent transfer MTY to GDL with its lines (article, quantity), still in CAPTURA.</summary>
    Private Shared Function Capturar(ByVal F As FrmTraspasosEnviados, ByVal P As Pantalla, ByVal Concepto As String, ByVal ParamArray Lineas() As Object) As String
        ' Every click runs through the same Pantalla P, so its Mensajes build up across steps for
        ' the caller to inspect. The saved header must start in CAPTURA.
        P.Correr(Sub() Boton(F, "cmdNuevo").PerformClick())
        F.cboOrigen.Text = "MTY"
        F.cboDestino.Text = "GDL"
        F.TxtConcepto.Text = Concepto
        P.Correr(Sub() Boton(F, "CmdAceptar").PerformClick())
        Dim Movimiento As String = F.txtMovimiento.Text
        Assert.Equal("CAPTURA", Estatus(Movimiento))
        ' Lineas holds pairs: the article at i and its quantity at i + 1, hence Step 2. The items
        ' must come in pairs.
        For i As Integer = 0 To Lineas.Length - 1 Step 2
            F.TxtCodigoArticulo.Text = CStr(Lineas(i))
            ' Runs the article lookup as tabbing out of the box would, before the quantity is set
            ' and the line added.
            P.Correr(Sub() GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.TxtCodigoArticulo, {EventArgs.Empty}))
            F.CmbCantidad.Text = CStr(Lineas(i + 1))
            P.Correr(Sub() Boton(F, "cmdAgregaaArt").PerformClick())
        Next
        Return Movimiento
    End Function

    ''' <summary>A sent transfer MTY to GDL of 100001 x 3 and 200001 x 2, posted through the wrappers.</summary>
    Private Shared Function Enviado(ByVal Concepto As String) As String
        ' Builds a TRAENV from MTY to GDL through the wrapper functions instead of the screen.
        ' Envio(0) is the new number, which the modify and post calls reuse.
        Dim Envio As String() = ALM_SP_Insertar_MovtosInvent({"EAGLE", "MTY", "GDL", Pub_FechayHora_Str(Now, 0), "0", "TRAENV", Concepto, "", "0", "", "", ""}, Nothing)
        Dim Lineas As New DataTable
        ' The column names are the ones the modify wrapper reads. The quantities 3 and 2 are what
        ' the receiving tests expect to see proposed and entered.
        Lineas.Columns.Add("Articulo")
        Lineas.Columns.Add("enviada", GetType(Decimal))
        Lineas.Columns.Add("costo", GetType(Decimal))
        Lineas.Columns.Add("iva", GetType(Decimal))
        Lineas.Rows.Add("100001", 3, 850, 16)
        Lineas.Rows.Add("200001", 2, 320, 16)
        ' The first element of the modify result must be "0"; then the movement is posted from
        ' MTY.
        Assert.Equal("0", ALM_SP_Modifica_MovtosInvent({Envio(0), Pub_FechayHora_Str(Now, 0), "", Concepto, "", "", "", "", "", "ROOT"}, Lineas)(0))
        Assert.True(ALM_SP_Actualizar_MovtosInvent("EAGLE", "MTY", Envio(0)))
        Return Envio(0)
    End Function

    ''' <summary>
    ''' The Recibidos tab of a transfers hub opened from the main window's menu, listed for GDL, with
    ''' the row of the TRAENV current.
    ''' </summary>
    Private Shared Function Recibidos(Of T As Form)(ByVal Menu As ToolStripMenuItem, ByVal Envio As String) As T
        ' Switches to the hub's Recibidos tab, filters it to GDL, refreshes, and makes the
        ' TRAENV's row current. Single also requires the menu to leave only one hub of type T open
        ' when this is called a second time.
        Menu.PerformClick()
        Dim Hub As T = Global.calvaTix.My.MyProject.Forms.MdiPrincipal.MdiChildren.OfType(Of T)().Single()
        Boton(Hub, "btnTabTraRec").PerformClick()
        Pantalla.Control(Of ComboBox)(Hub, "CboSucursalOriConsultaE").Text = "GDL"
        Boton(Hub, "cmdRefrescar").PerformClick()
        Fila(Pantalla.Control(Of DataGridView)(Hub, "GridRecibidos"), "ColRMovimiento", Envio)
        Return Hub
    End Function

    ''' <summary>A new receipt from MTY to GDL in Traspasos Recibidos, with "Traspaso..." opening the picker of TRAENV (P's step).</summary>
    Private Shared Sub Recepcionar(ByVal F As FrmTraspasosRecibidos, ByVal P As Pantalla)
        ' btnBuscaOC opens the picker of TRAENV. P's step chooses the movement there, and that
        ' fills in the receipt's fields.
        P.Correr(Sub() Boton(F, "btnRecepcionar").PerformClick())
        F.cboOrigen.Text = "MTY"
        F.cboDestino.Text = "GDL"
        P.Correr(Sub() Boton(F, "btnBuscaOC").PerformClick())
    End Sub

    Private Shared Function Enviados(ByVal F As FrmTraspasosEnviados, ByVal P As Pantalla) As DataGridView
        ' Filters the sent list to MTY and refreshes through P, so any message is caught.
        F.CboSucursalOriConsultaE.Text = "MTY"
        P.Correr(Sub() Boton(F, "cmdRefrescar").PerformClick())
        Return F.GridEnviados
    End Function

    <Fact>
    Public Sub DosArticulosSeEnvianSeActualizanYSeDesactualizan()
        Dim F = Abrir(Of FrmTraspasosEnviados)(Function(m) m.MnuTraspasosEnviados)
        Try
            ' Captures 2 of 100001 and 1 of 200001 at store 01. Antes holds their stock before.
            Dim Antes As Decimal() = {Existencia("01", "100001"), Existencia("01", "200001")}
            Dim P As New Pantalla
            Dim Movimiento As String = Capturar(F, P, "Envio de prueba", "100001", 2, "200001", 1)
            Assert.Equal(2, F.GridArti.Rows.Count)
            ' Saving the lines offers to post the transfer at once.
            P.Correr(Sub() Boton(F, "CmdAceptar").PerformClick())
            ' Saving the lines asks about posting, and the status then reads ACTUALIZAD, so the
            ' post went through.
            Assert.Contains(P.Mensajes, Function(m) m.StartsWith("Deseas Actualizar  el Movimiento : TRAENV-" & Movimiento))
            Assert.Equal("ACTUALIZAD", Estatus(Movimiento))
            ' Example: 10 and 5 at store 01 become 8 and 4.
            Assert.Equal({Antes(0) - 2, Antes(1) - 1}, {Existencia("01", "100001"), Existencia("01", "200001")})
            ' CantArt holds the total quantity, 2 + 1 = 3.
            Assert.Equal(3D, CDec(Valor("Select CantArt From MovtosInvent Where Movimiento = @M", Movimiento)))

            Fila(Enviados(F, P), "ColEMovimiento", Movimiento)
            ' Unposting returns the movement to CAPTURA and puts back exactly the units the post
            ' took.
            P.Correr(Sub() Boton(F, "btnDesactualizar").PerformClick())
            Assert.Equal("CAPTURA", Estatus(Movimiento))
            Assert.Equal(Antes, {Existencia("01", "100001"), Existencia("01", "200001")})

            ' Cancelled while in CAPTURA.
            Fila(F.GridEnviados, "ColEMovimiento", Movimiento)
            ' Deleting succeeds in CAPTURA; a later test shows it refused once posted.
            P.Correr(Sub() Boton(F, "cmdEliminar").PerformClick())
            Assert.Equal("CANCELADO", Estatus(Movimiento))
            Assert.Contains("El Movimiento se Elimino satisfactoriamente ", P.Mensajes)
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnEnvioSeImprimeYLaListaSeExportaAExcel()
        Dim F = Abrir(Of FrmTraspasosEnviados)(Function(m) m.MnuTraspasosEnviados)
        Try
            Dim P As New Pantalla
            Dim Movimiento As String = Capturar(F, P, "Envio para imprimir", "100001", 1)
            P.Correr(Sub() Boton(F, "CmdAceptar").PerformClick())
            Fila(Enviados(F, P), "ColEMovimiento", Movimiento)
            P.Correr(Sub() Boton(F, "CmdReporteResumido").PerformClick())
            ' The viewer is the last FrmReporte opened. Its label names the report with the
            ' rptTraspasos_ prefix.
            Dim Visor As FrmReporte = Application.OpenForms.OfType(Of FrmReporte)().Last()
            Assert.StartsWith("Reporte: rptTraspasos_", Pantalla.Control(Of Label)(Visor, "LblReporte").Text)
            Dim Datos = Pantalla.Control(Of DataGridView)(Visor, "GridDatos")
            Assert.Equal("100001", Datos.Rows.Cast(Of DataGridViewRow).Single().Cells("Articulo").Value)
            Visor.Close()

            P.Correr(Sub() Boton(F, "BtnExportarAExcel").PerformClick())
            ' The export message ends with the file path. Splitting on CR and LF and taking the
            ' last non-empty piece extracts it.
            Dim Ruta As String = P.Mensajes.Last().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last()
            ' Workbooks.Open takes the file name, UpdateLinks and ReadOnly, so the export is
            ' opened read-only. Column 2 holds the movement numbers under a header row.
            Dim Hoja As Excel.Worksheet = New Excel.Application().Workbooks.Open(Ruta, False, True).Worksheets(1)
            Assert.Equal("Movimiento", CStr(Hoja.Cells(1, 2).Value))
            ' Rows 2 through count + 1 hold the grid rows below the header; the movement must be
            ' among them.
            Assert.Contains(Movimiento, Enumerable.Range(2, F.GridEnviados.Rows.Count).Select(Function(r) CStr(Hoja.Cells(r, 2).Value)))

            ' Unpost and delete so that the stock and the movement list are as the test found
            ' them.
            Fila(F.GridEnviados, "ColEMovimiento", Movimiento)
            P.Correr(Sub() Boton(F, "btnDesactualizar").PerformClick())
            Fila(F.GridEnviados, "ColEMovimiento", Movimiento)
            P.Correr(Sub() Boton(F, "cmdEliminar").PerformClick())
            Assert.Equal("CANCELADO", Estatus(Movimiento))
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SinConceptoNoSeGuardaNiSePasaDeLoDisponibleYNoSeActualizaDosVeces()
        Dim F = Abrir(Of FrmTraspasosEnviados)(Function(m) m.MnuTraspasosEnviados)
        Try
            Dim P As New Pantalla
            ' Nothing is listed yet: posting asks for a row.
            P.Correr(Sub() Boton(F, "BtnActualizar").PerformClick())
            Assert.Equal({"Selecciona Una Celda Valida e Intenta de Nuevo La Funcion"}, P.Mensajes)
            P.Mensajes.Clear()
            P.Correr(Sub() Boton(F, "cmdNuevo").PerformClick())
            F.cboOrigen.Text = "MTY"
            F.cboDestino.Text = "GDL"
            P.Correr(Sub() Boton(F, "CmdAceptar").PerformClick())
            ' Without a concept the header is not saved, and the number box stays empty.
            Assert.Equal({"El Campo Concepto es obligatorio"}, P.Mensajes)
            Assert.Equal("", F.txtMovimiento.Text)

            Dim Antes As Decimal = Existencia("01", "100001")
            ' Asks one unit more than the stock. Example: 7 on hand, 8 refused. The header is
            ' already saved, so the line is then added again with 1.
            Dim Movimiento As String = Capturar(F, P, "Envio de mas", "100001", Antes + 1)
            Assert.Contains(P.Mensajes, Function(m) m.StartsWith("La cantidad solicitada supera la disponible"))
            Assert.Equal(0, F.GridArti.Rows.Count)
            F.TxtCodigoArticulo.Text = "100001"
            P.Correr(Sub() GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.TxtCodigoArticulo, {EventArgs.Empty}))
            F.CmbCantidad.Text = "1"
            P.Correr(Sub() Boton(F, "cmdAgregaaArt").PerformClick())
            P.Correr(Sub() Boton(F, "CmdAceptar").PerformClick())
            ' This Aceptar saves the line and posts it, as in the first test.
            Assert.Equal("ACTUALIZAD", Estatus(Movimiento))

            ' Posting it again is refused and the stock stays as the first post left it.
            P.Mensajes.Clear()
            Fila(Enviados(F, P), "ColEMovimiento", Movimiento)
            P.Correr(Sub() Boton(F, "BtnActualizar").PerformClick())
            ' A second post is refused because the status is no longer CAPTURA, and the stock
            ' stays at Antes − 1.
            Assert.Equal("El Movimiento no cuenta con un estatus CAPTURA", P.Mensajes.Last())
            Assert.Equal(Antes - 1, Existencia("01", "100001"))
            ' Nor is a posted one deleted.
            P.Correr(Sub() Boton(F, "cmdEliminar").PerformClick())
            Assert.Equal("El Movimiento no cuenta con un estatus CAPTURA", P.Mensajes.Last())

            ' Unposting restores the stock. The movement is back in CAPTURA, so the delete that
            ' follows is accepted.
            P.Correr(Sub() Boton(F, "btnDesactualizar").PerformClick())
            Assert.Equal(Antes, Existencia("01", "100001"))
            Fila(F.GridEnviados, "ColEMovimiento", Movimiento)
            P.Correr(Sub() Boton(F, "cmdEliminar").PerformClick())
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnEnvioSeRecibeEnElDestinoYSeActualiza()
        Dim F = Abrir(Of FrmTraspasosRecibidos)(Function(m) m.MnuTraspasosRecibidos)
        ' The TRAENV is posted before the receipt, so Mty is MTY's stock after the send. The
        ' receipt must leave it untouched.
        Dim Envio As String = Enviado("Envio a recibir")
        Dim Antes As Decimal() = {Existencia("02", "100001"), Existencia("02", "200001")}
        Dim Mty As Decimal = Existencia("01", "100001")
        ' The hub's Recibidos tab, listed while the TRAENV waits to be received.
        Dim Hub = Recibidos(Of FrmTraspasos)(Global.calvaTix.My.MyProject.Forms.MdiPrincipal.MnuTraspasosSucursal, Envio)
        Assert.Equal("TRAENV", Hub.GridRecibidos.CurrentRow.Cells("ColES").Value)
        ' True when GDL had no stock row for 200001; the cleanup then removes the row the receipt
        ' opened, and only if its quantity is 0.
        Dim Nuevo As Boolean = CInt(Valor("Select Count(*) From Existencias Where Tienda = '02' And Articulo = @M", "200001")) = 0

        Try
            ' The picker step selects the TRAENV's row in the dialog's grid and accepts it.
            Dim P As New Pantalla(Sub(d)
                                      Dim Lista = Pantalla.Control(Of DataGridView)(d, "Grid")
                                      Fila(Lista, "Movimiento", Envio)
                                      Pantalla.Control(Of Button)(d, "CmdAceptar").PerformClick()
                                  End Sub)
            Recepcionar(F, P)
            Assert.Equal(Envio, F.txtMovTraEnv.Text)
            Assert.Equal("Envio a recibir", F.TxtConcepto.Text)
            ' The whole sent quantity is proposed as received.
            Assert.Equal({3D, 2D}, F.GridArti.Rows.Cast(Of DataGridViewRow).Select(Function(r) CDec(r.Cells("Recibida").Value)).ToArray())
            ' Saving creates the receipt. It is found through Movimiento1, which points back to
            ' the TRAENV.
            P.Correr(Sub() Boton(F, "CmdAceptar").PerformClick())
            Dim Recibo As String = CStr(Valor("Select Movimiento From MovtosInvent Where Tipo = 'TRAREC' And Movimiento1 = @M", Envio))
            Assert.Equal("GDL", CStr(Valor("Select Id_Sucursal From MovtosInvent Where Movimiento = @M", Recibo)))
            ' Numbered in the series of GDL, where it lives.
            Assert.StartsWith("GDL-", Recibo)
            ' The receipt's folio equals the last folio of GDL's TRAREC series, so it took the
            ' next number of that series.
            Assert.Equal(CInt(Valor("Select Ultimo From FoliosMovtosInvent Where Id_Sucursal = 'GDL' And Tipo = @M", "TRAREC")), CInt(Valor("Select Folio From MovtosInvent Where Movimiento = @M", Recibo)))
            Assert.Equal("CAPTURA", Estatus(Recibo))

            ' The list comes with Usuario as the screen opened it (TODOS).
            P.Mensajes.Clear()
            ' Refreshing must raise no message. The receipt's row is then found by its own number,
            ' and ColRMovimiento holds the TRAENV it came from.
            P.Correr(Sub() Boton(F, "cmdRefrescar").PerformClick())
            Assert.Empty(P.Mensajes)
            Fila(F.GridRecibidos, "colRMovimiento1", Recibo)
            Assert.Equal(Envio, F.GridRecibidos.CurrentRow.Cells("ColRMovimiento").Value)
            P.Correr(Sub() Boton(F, "BtnActualizar").PerformClick())
            Assert.Equal("ACTUALIZAD", Estatus(Recibo))
            ' Example: 4 and 0 at GDL become 7 and 2.
            Assert.Equal({Antes(0) + 3, Antes(1) + 2}, {Existencia("02", "100001"), Existencia("02", "200001")})

            ' Received here, the hub receives it no more: its Recibir on the row listed before is refused,
            ' the stock of both branches stays, and listed again the row is received.
            P = New Pantalla(Sub(d) Pantalla.Control(Of Button)(d, "cmdRegresar").PerformClick())
            P.Correr(Sub() Boton(Hub, "btnRecibir").PerformClick())
            Assert.Contains("El traspaso " & Envio & " no esta por recibir (estatus ACTUALIZAD)", P.Mensajes)
            Assert.Equal({Mty, Antes(0) + 3, Antes(1) + 2}, {Existencia("01", "100001"), Existencia("02", "100001"), Existencia("02", "200001")})
            ' Listed again, the same row now shows TRAREC in ColES.
            Assert.Equal("TRAREC", Recibidos(Of FrmTraspasos)(Global.calvaTix.My.MyProject.Forms.MdiPrincipal.MnuTraspasosSucursal, Envio).GridRecibidos.CurrentRow.Cells("ColES").Value)

            ' Unposting the receipt takes the stock out of GDL again; then it is cancelled.
            Fila(F.GridRecibidos, "colRMovimiento1", Recibo)
            P.Correr(Sub() Boton(F, "btnDesactualizar").PerformClick())
            Assert.Equal(Antes, {Existencia("02", "100001"), Existencia("02", "200001")})
            Fila(F.GridRecibidos, "colRMovimiento1", Recibo)
            P.Correr(Sub() Boton(F, "cmdEliminar").PerformClick())
            Assert.Equal("CANCELADO", Estatus(Recibo))
        Finally
            F.Close()
            Hub.Close()
            ' Runs even when an assert fails: unposts and cancels the TRAENV at MTY, returning the
            ' units it took.
            SP_DesactualizarMovtoInvent("EAGLE", "MTY", Envio)
            SP_EliminarMovtoInvent("EAGLE", "MTY", Envio)
            ' The stock row that the receipt opened at GDL goes again, as the physical counts list them.
            If Nuevo Then Valor("Delete From Existencias Where Tienda = '02' And Articulo = @M And Existencia = 0", "200001")
        End Try
    End Sub

    <Fact>
    Public Sub UnEnvioSembradoSeRecibeSeListaYSeActualiza()
        Dim F = Abrir(Of FrmTraspasosRecibidos)(Function(m) m.MnuTraspasosRecibidos)
        Dim Antes As Decimal() = {Existencia("02", "100001"), Existencia("02", "200001")}
        Dim Nuevo As Boolean = CInt(Valor("Select Count(*) From Existencias Where Tienda = '02' And Articulo = @M", "200001")) = 0
        Dim Recibo As String = ""
        Dim P As New Pantalla(Sub(d)
                                  ' C08-E3 is a TRAENV already present in the data. Its lines give
                                  ' a subtotal of 3300 and enter 2 and 5 units at GDL.
                                  Fila(Pantalla.Control(Of DataGridView)(d, "Grid"), "Movimiento", "C08-E3")
                                  Pantalla.Control(Of Button)(d, "CmdAceptar").PerformClick()
                              End Sub)
        Try
            Recepcionar(F, P)
            P.Correr(Sub() Boton(F, "CmdAceptar").PerformClick())
            ' Estatus <> 'CANCELADO' skips receipts cancelled by earlier runs, so the live one is
            ' taken.
            Recibo = CStr(Valor("Select Movimiento From MovtosInvent Where Tipo = 'TRAREC' And Movimiento1 = @M And Estatus <> 'CANCELADO'", "C08-E3"))
            P.Mensajes.Clear()
            P.Correr(Sub() Boton(F, "cmdRefrescar").PerformClick())
            Assert.Empty(P.Mensajes)
            Fila(F.GridRecibidos, "colRMovimiento1", Recibo)
            Assert.Equal(3300D, CDec(F.GridRecibidos.CurrentRow.Cells("ColRSubtotal").Value))
            P.Correr(Sub() Boton(F, "BtnActualizar").PerformClick())
            Assert.Equal({Antes(0) + 2, Antes(1) + 5}, {Existencia("02", "100001"), Existencia("02", "200001")})
        Finally
            ' The cleanup calls run inside P.Correr, so any dialog they raise is handled. Recibo
            ' is still "" if the test failed before it was set.
            P.Correr(Sub()
                         SP_DesactualizarMovtoInvent("EAGLE", "GDL", Recibo)
                         SP_EliminarMovtoInvent("EAGLE", "GDL", Recibo)
                     End Sub)
            F.Close()
            If Nuevo Then Valor("Delete From Existencias Where Tienda = '02' And Articulo = @M And Existencia = 0", "200001")
        End Try
    End Sub

    <Fact>
    Public Sub UnEnvioRecibidoEnElHubNoSeRecibeOtraVezEnTraspasosRecibidos()
        Dim F = Abrir(Of FrmTraspasosRecibidos)(Function(m) m.MnuTraspasosRecibidos)
        Dim Envio As String = Enviado("Envio recibido en el hub")
        ' Antes is read after the TRAENV was posted. The hub's receipt must therefore leave MTY at
        ' Antes(0) and add 3 at GDL.
        Dim Nuevo As Boolean = CInt(Valor("Select Count(*) From Existencias Where Tienda = '02' And Articulo = @M", "200001")) = 0
        Dim Antes As Decimal() = {Existencia("01", "100001"), Existencia("02", "100001")}
        Dim Hub = Recibidos(Of FrmTraspasosTodoTipoSuc)(Global.calvaTix.My.MyProject.Forms.MdiPrincipal.MnuTraspasosTodoTipoSuc, Envio)
        Try
            ' Received in the all-types hub.
            Dim P As New Pantalla(Sub(d) Pantalla.Control(Of Button)(d, "cmdRegresar").PerformClick())
            P.Correr(Sub() Boton(Hub, "btnRecibir").PerformClick())

            ' Traspasos Recibidos offers it no more: the picker lists the other TRAENV bound for GDL, not it.
            Dim Lista As New List(Of String)
            ' The step records every number the picker lists, then cancels. The list must not be
            ' empty and must not contain this TRAENV, and no TRAENV is bound to the form.
            P = New Pantalla(Sub(d)
                                 Lista.AddRange(Pantalla.Control(Of DataGridView)(d, "Grid").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Movimiento").Value)))
                                 Pantalla.Control(Of Button)(d, "CmdCancelar").PerformClick()
                             End Sub)
            Recepcionar(F, P)
            Assert.NotEmpty(Lista)
            Assert.DoesNotContain(Envio, Lista)
            Assert.Equal("", F.txtMovTraEnv.Text)
            Assert.Equal({Antes(0), Antes(1) + 3}, {Existencia("01", "100001"), Existencia("02", "100001")})
        Finally
            F.Close()
            Hub.Close()
            ' The receipt the hub made at GDL is unposted through the number held in
            ' glb_sMovimientoTraRec. Then the TRAENV is unposted and cancelled at MTY.
            SP_DesactualizarMovtoInvent("EAGLE", "GDL", glb_sMovimientoTraRec)
            SP_DesactualizarMovtoInvent("EAGLE", "MTY", Envio)
            SP_EliminarMovtoInvent("EAGLE", "MTY", Envio)
            If Nuevo Then Valor("Delete From Existencias Where Tienda = '02' And Articulo = @M And Existencia = 0", "200001")
        End Try
    End Sub

End Class
