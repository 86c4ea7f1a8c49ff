Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Compression
Imports calvaTix.Conexiones

''' <summary>
''' The transfer hub of every branch type (FrmTraspasosTodoTipoSuc) and its detail
''' (FrmTraspasosDet), opened from MdiPrincipal's menu: requests from one branch to another,
''' accepted, sent and received, with the stock of both branches.
''' </summary>
<Collection("Pantallas")>
Public Class TraspasosTests

    ''' <summary>Logs in as ROOT, shows the main window and opens the hub from its menu.</summary>
    Private Shared Function Hub() As FrmTraspasosTodoTipoSuc
        ' Logs in only when the global user is not already ROOT, so later tests in the collection
        ' reuse the same session. The step given to Pantalla fills user and password and presses
        ' Verificar, while Correr runs Acceder.
        If Glb_Usuario <> "ROOT" Then
            Dim P As New Pantalla(Sub(f)
                                      Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = "ROOT"
                                      Pantalla.Control(Of TextBox)(f, "txtPassword").Text = "A"
                                      Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
                                  End Sub)
            P.Correr(Sub() Global.calvaTix.My.MyApplication.Acceder())
        End If
        ' Works on the My.Forms default instances. Calling Hub again returns the same hub form, so
        ' tests share one FrmTraspasosTodoTipoSuc and its tabs.
        Dim Principal As MdiPrincipal = Global.calvaTix.My.MyProject.Forms.MdiPrincipal
        If Not Principal.Visible Then Principal.Show()
        Principal.MnuTraspasosTodoTipoSuc.PerformClick()
        Return Global.calvaTix.My.MyProject.Forms.FrmTraspasosTodoTipoSuc
    End Function

    ''' <summary>
    ''' Finds a button by name on the given form and presses it. PerformClick runs the button's
    ''' Click handler before returning.
    ''' </summary>
    Private Shared Sub Clic(ByVal Forma As Control, ByVal Boton As String)
        Pantalla.Control(Of Button)(Forma, Boton).PerformClick()
    End Sub

    ''' <summary>Shows a tab of the hub, refreshes it and makes the row of a movement current.</summary>
    Private Shared Function Fila(ByVal F As Form, ByVal Tab As String, ByVal Grid As DataGridView, ByVal Columna As String, ByVal Movimiento As String) As DataGridViewRow
        ' Shows the tab and refreshes it first, so the grid holds rows the wrappers just wrote to
        ' the database. It then compares the text of the named column with the movement. Setting
        ' the current cell selects that row, so the hub's buttons act on it. It throws when the
        ' movement is missing, so a test stops here instead of acting on another row.
        Clic(F, Tab)
        Clic(F, "cmdRefrescar")
        For Each R As DataGridViewRow In Grid.Rows
            If R.Cells(Columna).Value.ToString = Movimiento Then
                Grid.CurrentCell = R.Cells(1)
                Return R
            End If
        Next
        Throw New Exception("No aparece " & Movimiento)
    End Function

    Private Shared Function Valor(ByVal Sql As String, ByVal Movimiento As String) As Object
        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@M", Movimiento)
        Return Cmd.ExecuteScalar()
    End Function

    ''' <summary>
    ''' Reads the status on the movement's header. Going by the asserts below, it is CAPTURA after
    ''' capture, PENDIENTE after requesting, ACEPTADO after accepting and RECHAZADO after rejecting.
    ''' </summary>
    Private Shared Function Estatus(ByVal Movimiento As String) As String
        Return Valor("Select Estatus From MovtosInvent Where Movimiento = @M", Movimiento).ToString
    End Function

    Private Shared Function Existencia(ByVal Tienda As String, ByVal Articulo As String) As Decimal
        Return CDec(Valor("Select Coalesce(Sum(Existencia), 0) From Existencias Where Id_Empresa = 'EAGLE' And Tienda = '" & Tienda & "' And Articulo = @M", Articulo))
    End Function

    ''' <summary>A request of MTY's articles for GDL, through the wrappers; Paso 1 requests it, 2 accepts it all, 3 sends it.</summary>
    Private Shared Function Solicitud(ByVal Paso As Integer, ByVal ParamArray Lineas() As Object) As String
        ' Each pair in Lineas becomes one detail row: solicitada and enviada both get the
        ' quantity, costo gets 100 and iva gets 16. For example, Solicitud(1, "100001", 5,
        ' "200001", 3) gives rows (100001, 5, 5) and (200001, 3, 3). Lineas must hold pairs.
        Hub()
        Dim Dt As New DataTable
        For Each c As String In {"Articulo", "solicitada", "enviada", "costo", "iva"}
            Dt.Columns.Add(c)
        Next
        For i As Integer = 0 To Lineas.Length - 1 Step 2
            Dt.Rows.Add(Lineas(i), Lineas(i + 1), Lineas(i + 1), 100, 16)
        Next
        ' One timestamp string fills both date slots in the insert array and in the acceptance
        ' array. The first element of the insert's result is the new movement id. With no lines,
        ' Nothing is passed instead of the empty table, which gives a request with no articles.
        Dim Fecha As String = Pub_FechayHora_Str(Now, 0)
        Dim Mov As String = ALM_SP_Insertar_MovtosInvent({"EAGLE", "MTY", "GDL", Fecha, "0", "SOLTRA", "Prueba", "", "0", Fecha, "", ""}, If(Lineas.Length > 0, Dt, Nothing))(0)
        ' The steps add up: Paso 2 also requests, and Paso 3 also requests and accepts. Paso 0 or
        ' -1 stops after capture, leaving CAPTURA. Acceptance passes the same table, where enviada
        ' equals solicitada, so everything requested is accepted. The test expects "0" as the
        ' first element of its result.
        If Paso >= 1 Then Assert.True(ALM_SP_Solicitar_Traspaso("EAGLE", "MTY", Mov))
        If Paso >= 2 Then Assert.Equal("0", ALM_SP_Acepta_SOLTRA({Mov, Fecha, "", "Prueba", "", "", Fecha, "", "", "ROOT"}, Dt)(0))
        If Paso >= 3 Then Assert.True(ALM_SP_Actualizar_MovtosInvent("EAGLE", "MTY", Mov))
        Return Mov
    End Function

    ''' <summary>Puts back the stock that a sent (and received) request moved, for the tests that count it.</summary>
    Private Shared Sub Deshacer(ByVal Solicitud As String)
        ' Follows the link chain. The request's Movimiento1 is its TRAENV, and the TRAENV's
        ' Movimiento1, when present, is the TRAREC. Coalesce yields "" for a shipment that was
        ' never received, so only the send is undone. The receipt at GDL is undone before the
        ' shipment at MTY, the reverse of the order they were posted. It needs a request that has
        ' been sent.
        Dim Envio As String = Valor("Select Movimiento1 From MovtosInvent Where Movimiento = @M", Solicitud).ToString
        Dim Recibo As String = Valor("Select Coalesce(Movimiento1, '') From MovtosInvent Where Movimiento = @M", Envio).ToString
        If Recibo <> "" Then Assert.True(SP_DesactualizarMovtoInvent("EAGLE", "GDL", Recibo))
        Assert.True(SP_DesactualizarMovtoInvent("EAGLE", "MTY", Envio))
    End Sub

    ''' <summary>A step on a modal window, once Mono has enabled it (it shows it first).</summary>
    Private Shared Function Listo(ByVal Paso As Action(Of Form)) As Action(Of Form)
        ' Pumps messages with DoEvents for up to 5 seconds while the form stays disabled. The step
        ' then runs either way, even on a form that is still disabled after the timeout.
        Return Sub(f)
                   Dim Desde As Date = Now
                   While Not f.Enabled AndAlso (Now - Desde).TotalSeconds < 5
                       Application.DoEvents()
                   End While
                   Paso(f)
               End Sub
    End Function

    ''' <summary>In frmSelArticulo: finds an article and takes it.</summary>
    Private Shared Function Elegir(ByVal Articulo As String) As Action(Of Form)
        ' Makes the first search result current and accepts it. The search must list the wanted
        ' article at row 0; an empty result throws at Rows(0).
        Return Listo(Sub(f)
                   Pantalla.Control(Of TextBox)(f, "txtBuscar").Text = Articulo
                   Clic(f, "CmdBuscar")
                   Dim G As DataGridView = Pantalla.Control(Of DataGridView)(f, "Grid")
                   G.CurrentCell = G.Rows(0).Cells(0)
                   Clic(f, "CmdAceptar")
               End Sub)
    End Function

    <Fact>
    Public Sub UnaSolicitudDeDosArticulosSeCapturaYSeSolicita()
        ' The Pantalla steps are passed in the order the windows open: the capture dialog first,
        ' then the picker for 100001, then the picker for 200001.
        Dim F As FrmTraspasosTodoTipoSuc = Hub()
        Dim Movimiento As String = ""
        Dim P As New Pantalla(Listo(Sub(d)
                                  Pantalla.Control(Of ComboBox)(d, "cboOrigen").Text = "MTY"
                                  Pantalla.Control(Of ComboBox)(d, "cboDestino").Text = "GDL"
                                  Pantalla.Control(Of TextBox)(d, "TxtConcepto").Text = "Surtido semanal"
                                  Clic(d, "CmdAceptar")
                                  ' Accepting the header creates the movement. Its id is read back
                                  ' here for the database checks after the dialog closes.
                                  Movimiento = Pantalla.Control(Of TextBox)(d, "txtMovimiento").Text
                                  For Each Art As String In {"100001", "200001"}
                                      ' The picker is shown again for the second article: a new one, so Pantalla sees it.
                                      Global.calvaTix.My.MyProject.Forms.frmSelArticulo.Dispose()
                                      Clic(d, "BtnBuscarArticulo")
                                      ' Quantities 5 and 3 add up to the Pedida sum of 8 checked
                                      ' below.
                                      Pantalla.Control(Of ComboBox)(d, "CmbCantidad").Text = If(Art = "100001", "5", "3")
                                      Clic(d, "cmdAgregaaArt")
                                  Next
                                  ' An unknown code leaves Agregar off, so the last article's data are not added under it.
                                  Dim Codigo As TextBox = Pantalla.Control(Of TextBox)(d, "TxtCodigoArticulo")
                                  ' Typing 999999 with focus in the code box and then moving focus
                                  ' away lets the form check the code. That check gives the
                                  ' not-found message asserted below.
                                  Codigo.Focus()
                                  Codigo.Text = "999999"
                                  Pantalla.Control(Of ComboBox)(d, "CmbCantidad").Focus()
                                  Clic(d, "cmdAgregaaArt")
                                  Clic(d, "CmdAceptar")
                              End Sub), Elegir("100001"), Elegir("200001"))
        Clic(F, "btnTabSolTra")
        ' Mensajes gathers the message boxes shown while the click runs. No "No hay cantidad
        ' disponible" message means neither quantity was refused.
        P.Correr(Sub() Clic(F, "cmdNuevo"))
        Assert.Contains("El Articulo no ha sido localizado", P.Mensajes)
        Assert.DoesNotContain(P.Mensajes, Function(m) m.StartsWith("No hay cantidad disponible"))
        Assert.Equal("CAPTURA", Estatus(Movimiento))
        ' 5 + 3 = 8, so the 999999 attempt added no detail row.
        Assert.Equal(8D, CDec(Valor("Select Sum(Pedida) From MovtosInventDet Where Movimiento = @M", Movimiento)))

        ' Reselects the captured row before requesting. Reading the row again afterwards shows
        ' PENDIENTE in the grid as well as in the table. The final rejection leaves the request
        ' RECHAZADO instead of pending.
        Fila(F, "btnTabSolTra", F.Grid, "ColMovimiento", Movimiento)
        P = New Pantalla()
        P.Correr(Sub() Clic(F, "BtnSolicitar"))
        Assert.Contains("El Traspaso se ha Solicitado satisfactoriamente ", P.Mensajes)
        Assert.Equal("PENDIENTE", Fila(F, "btnTabSolTra", F.Grid, "ColMovimiento", Movimiento).Cells("ColEstatus").Value)
        Assert.True(ALM_SP_Rechazar_SOLTRA("EAGLE", "MTY", Movimiento))
    End Sub

    <Fact>
    Public Sub LaSucursalQueEnviaAceptaLaSolicitudYLaEnvia()
        ' The stock is read after the request, before acceptance. The dialog lowers the first
        ' row's enviada from 5 to 4, so sending takes 4 of article 100001 and the full 3 of
        ' article 200001.
        Dim Movimiento As String = Solicitud(1, "100001", 5, "200001", 3)
        Dim Antes As Decimal = Existencia("01", "100001"), Antes2 As Decimal = Existencia("01", "200001")
        Dim F As FrmTraspasosTodoTipoSuc = Hub()
        Fila(F, "btnTabTraEnv", F.GridEnviados, "ColEMovimiento", Movimiento)
        Dim P As New Pantalla(Listo(Sub(d)
                                  Dim Dt As DataTable = CType(Pantalla.Control(Of DataGridView)(d, "GridArti").DataSource, DataTable)
                                  Dt.Rows(0)("enviada") = 4
                                  Clic(d, "CmdAceptar")
                              End Sub))
        P.Correr(Sub() Clic(F, "btnAceptarSol"))
        Assert.Equal("ACEPTADO", Estatus(Movimiento))
        P.Correr(Sub() Clic(F, "btnEnviar"))
        ' After sending, the row links to a TRAENV. That movement's own status ACTUALIZAD shows it
        ' was posted. Nothing was received, so Deshacer only undoes the send.
        Dim R As DataGridViewRow = Fila(F, "btnTabTraEnv", F.GridEnviados, "ColEMovimiento", Movimiento)
        ' The sent tab shows the posted TRAENV's status (its colours are those of CAPTURA, ACTUALIZAD, CANCELADO).
        Assert.Equal("ACTUALIZAD", R.Cells("ColEEstatus").Value)
        Assert.Equal("TRAENV", R.Cells("ColETipoMovimiento1").Value)
        Assert.Equal("ACTUALIZAD", Estatus(R.Cells("colEMovimiento1").Value.ToString))
        Assert.Equal(Antes - 4, Existencia("01", "100001"))
        Assert.Equal(Antes2 - 3, Existencia("01", "200001"))
        Deshacer(Movimiento)
    End Sub

    <Fact>
    Public Sub ElHubDeLasSucursalesDelUsuarioAceptaYEnviaUnaSolicitud()
        ' The same flow through FrmTraspasos, opened from the branch menu item. The sent tab's
        ' origin filter is set to MTY before Fila refreshes. Accepting without edits sends all 2,
        ' and here the request's own status is checked as ENVIADO.
        Dim Movimiento As String = Solicitud(1, "200001", 2)
        Dim Antes As Decimal = Existencia("01", "200001")
        Global.calvaTix.My.MyProject.Forms.MdiPrincipal.MnuTraspasosSucursal.PerformClick()
        Dim F As FrmTraspasos = Global.calvaTix.My.MyProject.Forms.FrmTraspasos
        Clic(F, "btnTabTraEnv")
        F.CboSucursalOriConsultaE.Text = "MTY"
        Fila(F, "btnTabTraEnv", F.GridEnviados, "ColEMovimiento", Movimiento)
        Dim P As New Pantalla(Listo(Sub(d) Clic(d, "CmdAceptar")))
        P.Correr(Sub() Clic(F, "btnAceptarSol"))
        P.Correr(Sub() Clic(F, "btnEnviar"))
        Assert.Equal("ENVIADO", Estatus(Movimiento))
        Assert.Equal(Antes - 2, Existencia("01", "200001"))
        Deshacer(Movimiento)
        ' Closes this form, while the shared hub stays open for the other tests.
        F.Close()
    End Sub

    <Fact>
    Public Sub LaSucursalQueSolicitoRecibeElTraspasoYCambianLasDosExistencias()
        ' With Paso 3 the wrappers have already sent the request. The received tab therefore lists
        ' the TRAENV id (Envio), not the request. Stock is read after sending, so receiving should
        ' add 2 and 1 at the destination and leave the sender unchanged.
        Dim Movimiento As String = Solicitud(3, "100001", 2, "200001", 1)
        Dim Envio As String = Valor("Select Movimiento1 From MovtosInvent Where Movimiento = @M", Movimiento).ToString
        Dim Mty As Decimal = Existencia("01", "100001"), Gdl As Decimal = Existencia("02", "100001"), Gdl2 As Decimal = Existencia("02", "200001")
        Dim F As FrmTraspasosTodoTipoSuc = Hub()
        Fila(F, "btnTabTraRec", F.GridRecibidos, "ColRMovimiento", Envio)
        Dim Tipo As String = "", Renglones As Integer
        Dim P As New Pantalla(Listo(Sub(d)
                                  Tipo = Pantalla.Control(Of TextBox)(d, "txtTipo").Text
                                  Renglones = Pantalla.Control(Of DataGridView)(d, "GridArti").Rows.Count
                                  ' Reads the type and the number of grid rows before cmdRegresar
                                  ' closes the detail window.
                                  Clic(d, "cmdRegresar")
                              End Sub))
        P.Correr(Sub() Clic(F, "btnRecibir"))
        Assert.Empty(P.Mensajes)
        Assert.Equal("TRAREC", Tipo)
        Assert.Equal(2, Renglones)
        Assert.Equal(Gdl + 2, Existencia("02", "100001"))
        Assert.Equal(Gdl2 + 1, Existencia("02", "200001"))
        Assert.Equal(Mty, Existencia("01", "100001"))
        Dim R As DataGridViewRow = Fila(F, "btnTabTraRec", F.GridRecibidos, "ColRMovimiento", Envio)
        Assert.Equal("TRAREC", R.Cells("ColES").Value)
        ' The row's linked receipt must equal the global glb_sMovimientoTraRec.
        Assert.Equal(glb_sMovimientoTraRec, R.Cells("colRMovimiento1").Value)

        ' Received once: the row is no longer a TRAENV to receive, and the stock stays.
        P = New Pantalla()
        ' Otra starts as True, so the Assert.False below proves the wrapper ran and returned
        ' False. The expected messages hold a single entry, from the wrapper, so pressing
        ' btnRecibir again showed no message.
        Dim Otra As Boolean = True
        P.Correr(Sub() Clic(F, "btnRecibir"))
        P.Correr(Sub() Otra = ALM_SP_Recibir_TRAENV("EAGLE", "MTY", Envio))
        Assert.False(Otra)
        Assert.Equal({"El traspaso " & Envio & " no esta por recibir (estatus ACTUALIZAD)"}, P.Mensajes)
        Assert.Equal(Gdl + 2, Existencia("02", "100001"))
        ' Deshacer undoes the TRAREC and then the TRAENV. MTY was read after sending, so its stock
        ' goes back up by 2.
        Deshacer(Movimiento)
        Assert.Equal(Mty + 2, Existencia("01", "100001"))
    End Sub

    <Fact>
    Public Sub LaSucursalQueEnviaRechazaUnaSolicitud()
        Dim Movimiento As String = Solicitud(1, "200001", 2)
        Dim F As FrmTraspasosTodoTipoSuc = Hub()
        Fila(F, "btnTabTraEnv", F.GridEnviados, "ColEMovimiento", Movimiento)
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "btnRechazarSol"))
        Assert.Contains("El Movimiento se Rechazó satisfactoriamente ", P.Mensajes)
        Assert.Equal("RECHAZADO", Estatus(Movimiento))

        ' A rejected request cannot be accepted or rejected again.
        P = New Pantalla()
        ' Each button shows one message, which makes the count of 2. Both messages name the
        ' missing PENDIENTE status, and the status stays RECHAZADO.
        P.Correr(Sub() Clic(F, "btnAceptarSol"))
        P.Correr(Sub() Clic(F, "btnRechazarSol"))
        Assert.Equal(2, P.Mensajes.Count)
        Assert.All(P.Mensajes, Sub(m) Assert.Contains("No Presenta un Estatus de PENDIENTE", m))
        Assert.Equal("RECHAZADO", Estatus(Movimiento))
    End Sub

    <Fact>
    Public Sub UnaSolicitudEnCapturaSeElimina()
        ' Paso 0 leaves CAPTURA, the status CadaPasoSoloProcedeDesdeSuEstatus requires before
        ' deleting. Deleting marks the movement CANCELADO; the row is not removed.
        Dim Movimiento As String = Solicitud(0, "100001", 1)
        Dim F As FrmTraspasosTodoTipoSuc = Hub()
        Fila(F, "btnTabSolTra", F.Grid, "ColMovimiento", Movimiento)
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "cmdEliminar"))
        Assert.Contains("El Movimiento se Elimino satisfactoriamente ", P.Mensajes)
        Assert.Equal("CANCELADO", Estatus(Movimiento))
    End Sub

    <Fact>
    Public Sub UnaSolicitudSeImprime()
        Dim Movimiento As String = Solicitud(1, "100001", 6, "200001", 2)
        Dim F As FrmTraspasosTodoTipoSuc = Hub()
        Fila(F, "btnTabSolTra", F.Grid, "ColMovimiento", Movimiento)
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "CmdReporteResumido"))
        ' Takes the newest open FrmReporte as the viewer this click opened. Formula texts hold
        ' quoted string literals, so the expected values carry single quotes. GridDatos shows one
        ' row for each of the 2 articles.
        Dim Visor As FrmReporte = Application.OpenForms.OfType(Of FrmReporte).Last()
        Dim Reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument = Visor.Visor.ReportSource
        Assert.Equal("'" & Movimiento & "'", Reporte.DataDefinition.FormulaFields("Movimiento").Text)
        Assert.Equal("'SOLICITUD DE TRASPASO'", Reporte.DataDefinition.FormulaFields("txtPiePag").Text)
        Assert.Equal("'MTY'", Reporte.DataDefinition.FormulaFields("Sucursal").Text)
        Assert.Equal("'GDL'", Reporte.DataDefinition.FormulaFields("Sucursal1").Text)
        Assert.Equal("'Eagle Comercial'", Reporte.DataDefinition.FormulaFields("Empresa").Text)
        Assert.Equal(2, Pantalla.Control(Of DataGridView)(Visor, "GridDatos").Rows.Count)
        Visor.Close()
        Assert.True(ALM_SP_Rechazar_SOLTRA("EAGLE", "MTY", Movimiento))
    End Sub

    <Fact>
    Public Sub LaListaDeSolicitudesSeExportaAExcel()
        Dim Movimiento As String = Solicitud(0, "100001", 1)
        Dim F As FrmTraspasosTodoTipoSuc = Hub()
        Fila(F, "btnTabSolTra", F.Grid, "ColMovimiento", Movimiento)
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "BtnExportarAExcel"))
        ' The last line of the final message is the path of the written file. Splitting on CRLF or
        ' LF and dropping empty entries picks that line out. The file is an xlsx zip that stores
        ' cell text in xl/sharedStrings.xml, so both the movement id and the header must appear
        ' there.
        Dim Archivo As String = P.Mensajes.Last().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last()
        Using Zip As ZipArchive = ZipFile.OpenRead(Archivo)
            Dim Textos As String = New StreamReader(Zip.GetEntry("xl/sharedStrings.xml").Open()).ReadToEnd()
            Assert.Contains(Movimiento, Textos)
            Assert.Contains("Movimiento", Textos)
        End Using
        File.Delete(Archivo)
    End Sub

    <Fact>
    Public Sub UnaSolicitudSinArticulosOSinSucursalNoProcede()
        ' A request with no articles and no wrapper steps, left in CAPTURA. Requesting it is
        ' refused and its status does not change.
        Dim Vacia As String = Solicitud(-1)
        Dim F As FrmTraspasosTodoTipoSuc = Hub()
        Fila(F, "btnTabSolTra", F.Grid, "ColMovimiento", Vacia)
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "BtnSolicitar"))
        Assert.Contains("no tiene articulos", P.Mensajes.Last())
        Assert.Equal("CAPTURA", Estatus(Vacia))

        Dim Mensajes As New List(Of String)
        ' Clearing the origin and accepting gives the origin message. Setting MTY and accepting
        ' again with no concept gives the concept message. txtMovimiento staying empty shows that
        ' no movement was created before CmdCancela closes the dialog.
        P = New Pantalla(Listo(Sub(d)
                             Dim Origen As ComboBox = Pantalla.Control(Of ComboBox)(d, "cboOrigen")
                             Origen.SelectedIndex = -1
                             Clic(d, "CmdAceptar")
                             Origen.Text = "MTY"
                             Clic(d, "CmdAceptar")
                             Mensajes.Add(Pantalla.Control(Of TextBox)(d, "txtMovimiento").Text)
                             Clic(d, "CmdCancela")
                         End Sub))
        Clic(F, "btnTabSolTra")
        P.Correr(Sub() Clic(F, "cmdNuevo"))
        Assert.Equal({"No es posible registrar un traspaso sin haber especificado la sucursal Origen, Favor de Verificar", "El Campo Concepto es obligatorio"}, P.Mensajes)
        Assert.Equal("", Mensajes(0))
    End Sub

    <Fact>
    Public Sub CadaPasoSoloProcedeDesdeSuEstatus()
        ' Requested, not accepted: it is not sent, and it can no longer be deleted.
        Dim Pendiente As String = Solicitud(1, "100001", 1)
        ' A PENDIENTE request: btnEnviar leaves its status unchanged, and cmdEliminar refuses
        ' because only CAPTURA can be deleted.
        Dim F As FrmTraspasosTodoTipoSuc = Hub()
        Fila(F, "btnTabTraEnv", F.GridEnviados, "ColEMovimiento", Pendiente)
        Dim P As New Pantalla()
        P.Correr(Sub() Clic(F, "btnEnviar"))
        Assert.Equal("PENDIENTE", Estatus(Pendiente))
        Fila(F, "btnTabSolTra", F.Grid, "ColMovimiento", Pendiente)
        P.Correr(Sub() Clic(F, "cmdEliminar"))
        Assert.Equal("El Movimiento no cuenta con un estatus CAPTURA", P.Mensajes.Last())
        Assert.Equal("PENDIENTE", Estatus(Pendiente))

        ' Accepted beyond the stock of the sending branch: sending is refused and nothing moves.
        Dim Antes As Decimal = Existencia("01", "100002")
        ' Requests 1000 more of article 100002 than the sending branch holds, and Paso 2 accepts
        ' it. Sending is refused and the stock is unchanged. The count query looks for a TRAENV
        ' whose TipoFactura is SOLTRA and whose NumeroFactura equals the request's Folio, and
        ' expects none. Both requests are rejected at the end.
        Dim Grande As String = Solicitud(2, "100002", Antes + 1000)
        Fila(F, "btnTabTraEnv", F.GridEnviados, "ColEMovimiento", Grande)
        P.Correr(Sub() Clic(F, "btnEnviar"))
        Assert.Contains("No hay existencia suficiente del articulo 100002", P.Mensajes.Last())
        Assert.Equal("ACEPTADO", Estatus(Grande))
        Assert.Equal(Antes, Existencia("01", "100002"))
        Assert.Equal(0, CInt(Valor("Select Count(*) From MovtosInvent Where Tipo = 'TRAENV' And Coalesce(TipoFactura, '') = 'SOLTRA' And NumeroFactura = (Select Folio From MovtosInvent Where Movimiento = @M)", Grande)))
        Assert.True(ALM_SP_Rechazar_SOLTRA("EAGLE", "MTY", Grande))
        Assert.True(ALM_SP_Rechazar_SOLTRA("EAGLE", "MTY", Pendiente))
    End Sub

End Class
