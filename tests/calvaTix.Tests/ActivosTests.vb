Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Threading.Tasks

''' <summary>Fuel requests (FrmGasolinas, opened from Activos), the odometer, and the asset classes.</summary>
<Collection("Pantallas")>
Public Class ActivosTests

    ' ---- the screen as a user drives it ----

    ''' <summary>Logs in as ROOT, opens the screen from MdiPrincipal's menu, runs the job and closes both windows.</summary>
    Private Shared Sub EnLaPantalla(ByVal Trabajo As Action(Of FrmGasolinas))
        ' A WindowsFormsSynchronizationContext makes awaited code inside the form resume on this
        ' thread. It then runs while Esperar pumps messages.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' The user's data is loaded for ROOT directly rather than through the login dialog.
        CargaDatosUsuario("ROOT")
        Dim Principal As New MdiPrincipal
        Principal.Show()
        Principal.MnuGasolinas.PerformClick()
        ' Single fails if the menu opened no fuel screen or a second one.
        Dim F As FrmGasolinas = Principal.MdiChildren.OfType(Of FrmGasolinas).Single()
        Try
            Trabajo(F)
        Finally
            F.Close()
            Principal.Close()
        End Try
    End Sub

    Private Shared Function Boton(ByVal F As Control, ByVal Nombre As String) As Button
        Return Pantalla.Control(Of Button)(F, Nombre)
    End Function

    Private Shared Function Texto(ByVal F As Control, ByVal Nombre As String) As TextBox
        Return Pantalla.Control(Of TextBox)(F, Nombre)
    End Function

    ''' <summary>Pumps the window messages until the condition holds (awaited uploads go on meanwhile).</summary>
    Private Shared Sub Esperar(ByVal Condicion As Func(Of Boolean))
        ' Waits at most 30 seconds, pumping messages every 20 ms. The final assertion fails the
        ' test if the condition never held.
        Dim Limite As Date = Date.Now.AddSeconds(30)
        Do Until Condicion() OrElse Date.Now > Limite
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Assert.True(Condicion())
    End Sub

    ''' <summary>A click on a grid cell, as the mouse gives it.</summary>
    Private Shared Sub Clic(ByVal Grid As DataGridView, ByVal Columna As Integer, ByVal Fila As Integer)
        ' The current cell is moved to the row first, at the given column or at column 1 when
        ' column 0 is given. The click event keeps the original column; for example, Clic(G, 0, 3)
        ' selects cell (3, 1) and raises a click on column 0.
        Grid.CurrentCell = Grid.Rows(Fila).Cells(Math.Max(Columna, 1))
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid, {New DataGridViewCellEventArgs(Columna, Fila)})
    End Sub

    Private Shared Function FilaDe(ByVal Grid As DataGridView, ByVal Pedido As String) As Integer
        ' The row index is looked up afresh each time because the grid may reload and reorder
        ' after each action. First throws if the request is not listed.
        Return Grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Pedido").Value.ToString = Pedido).Index
    End Function

    ''' <summary>The file dialog: the file's full path typed as its name, then Open.</summary>
    Private Shared Function ElegirArchivo(ByVal Ruta As String) As Action(Of Form)
        Return Sub(f)
                   Dim Todos = Todo(f)
                   ' The dialog's only editable combo box is the file-name box. The Open button is
                   ' found by its text without the mnemonic ampersand.
                   Todos.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Ruta
                   Todos.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
               End Sub
    End Function

    Private Shared Function Todo(ByVal C As Control) As List(Of Control)
        ' Returns the control followed by all of its descendants, depth first.
        Dim Lista As New List(Of Control) From {C}
        For Each Hijo As Control In C.Controls
            Lista.AddRange(Todo(Hijo))
        Next
        Return Lista
    End Function

    Private Shared Function ElegirVehiculo(ByVal Placas As String) As Action(Of Form)
        Return Sub(f)
                   Dim G = Pantalla.Control(Of DataGridView)(f, "Grid")
                   ' Selects the vehicle row with the given plates and accepts the picker.
                   G.CurrentCell = G.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Placas").Value.ToString = Placas).Cells(0)
                   Boton(f, "CmdAceptar").PerformClick()
               End Sub
    End Function

    Private Shared Function Archivo(ByVal Extension As String, ByVal Contenido As String) As String
        ' A GUID in the name keeps files from different runs and tests from colliding in the temp
        ' folder.
        Dim Ruta As String = Path.Combine(Path.GetTempPath(), "calvatix-" & Guid.NewGuid().ToString("N") & Extension)
        File.WriteAllText(Ruta, Contenido)
        Return Ruta
    End Function

    ''' <summary>A new request: vehicle, odometer photo (uploaded), supplier, concept and litres. Returns its number.</summary>
    Private Shared Function NuevaSolicitud(ByVal F As FrmGasolinas, ByVal Placas As String, ByVal Odometro As String, ByVal Litros As String) As String
        ' Handlers for the two dialogs this sequence opens: the vehicle picker from Button8, then
        ' the file dialog from btn_sel_odometro.
        Dim P As New Pantalla(ElegirVehiculo(Placas), ElegirArchivo(Archivo(".jpg", "foto")))
        P.Correr(Sub()
                     Boton(F, "cmdNuevo").PerformClick()
                     Boton(F, "Button8").PerformClick()
                     Boton(F, "btn_sel_odometro").PerformClick()
                     ' The photo upload is awaited, so the rest of the form is filled only once
                     ' its success message has appeared.
                     Esperar(Function() P.Mensajes.Contains("Odómetro cargado correctamente."))
                     Texto(F, "txt_nuevoOdometro").Text = Odometro
                     F.cmb_provedor.SelectedIndex = F.cmb_provedor.FindStringExact("GASNGO")
                     Texto(F, "txt_Concepto").Text = "RUTA CLIENTES"
                     Texto(F, "txt_Litros").Text = Litros
                     Boton(F, "CmdAceptar").PerformClick()
                 End Sub)
        Dim Guardada As String = P.Mensajes.Last()
        ' The last message must read like "Solicitud GAS000123 guardada.", and its second word,
        ' "GAS000123", is returned.
        Assert.Matches("^Solicitud GAS\d{6} guardada\.$", Guardada)
        Return Guardada.Split(" "c)(1)
    End Function

    Private Shared Function Valor(ByVal Sql As String, ByVal ParamArray Parametros() As Object) As Object
        ' Parameters are named by position, so the first extra argument is @p0, the next @p1, and
        ' so on.
        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer)
        For i As Integer = 0 To Parametros.Length - 1
            Cmd.Parameters.AddWithValue("@p" & i, Parametros(i))
        Next
        Return Cmd.ExecuteScalar()
    End Function

    ' ---- the jobs ----

    <Fact>
    Public Sub DosSolicitudesSeConfirmanYFinalizanDentroDelPresupuesto()
        EnLaPantalla(Sub(F)
                         ' A harmless mistake first: a new request without its odometer photo is not saved.
                         Dim Falta As New Pantalla()
                         Falta.Correr(Sub()
                                          Boton(F, "cmdNuevo").PerformClick()
                                          Boton(F, "CmdAceptar").PerformClick()
                                          ' Cancelling after the refused save leaves the form
                                          ' ready for the next new request.
                                          Boton(F, "CmdCancela").PerformClick()
                                      End Sub)
                         Assert.Equal({"Es necesario adjuntar la imagen del Odómetro para poder guardar."}, Falta.Mensajes)

                         Dim Pedidos As New List(Of String) From {NuevaSolicitud(F, "RST-123-A", "45100", "40"), NuevaSolicitud(F, "PLM-456-B", "80300", "35")}
                         Dim G As DataGridView = F.dgv_terrenos
                         ' The outer loop runs by step, so both requests are confirmed before
                         ' either is finalized, and each step is checked on both.
                         For Each Paso As String In {"CONFIRMAR", "FINALIZAR"}
                             For Each Pedido As String In Pedidos
                                 Assert.Equal(Paso, G.Rows(FilaDe(G, Pedido)).Cells("Opcion").Value)
                                 Dim P As New Pantalla()
                                 P.Correr(Sub() Clic(G, 0, FilaDe(G, Pedido)))
                                 ' Each click on the option cell first asks a question that names
                                 ' the request, and Pantalla records it.
                                 Assert.StartsWith("¿" & If(Paso = "CONFIRMAR", "Confirmar", "Finalizar") & " la solicitud:" & Pedido & " del empleado: ", P.Mensajes(0))
                             Next
                         Next
                         For Each Pedido As String In Pedidos
                             Dim Fila As DataGridViewRow = G.Rows(FilaDe(G, Pedido))
                             ' After both steps each request is updated, and its option button
                             ' only offers to view.
                             Assert.Equal("Actualizad", Fila.Cells("Estatus").Value)
                             Assert.Equal("VER", Fila.Cells(0).FormattedValue)
                         Next
                         ' Within budget: HILUX's driver has 200 litres a month and spent 40 of them.
                         Assert.Equal(160D, CDec(G.Rows(FilaDe(G, Pedidos(0))).Cells("LitrosDisponibles").Value))
                         ' Finalizing wrote the request's odometer reading to the vehicle.
                         Assert.Equal(45100D, CDec(Valor("SELECT Kilometraje FROM acf.Vehiculos WHERE Placas = 'RST-123-A'")))
                     End Sub)
    End Sub

    <Fact>
    Public Sub LitrosSobreElPresupuestoSeRechazanYUnTicketSeSubeYSeLeeDeAzurite()
        EnLaPantalla(Sub(F)
                         Dim Pedido As String = NuevaSolicitud(F, "PLM-456-B", "80500", "20")
                         Dim G As DataGridView = F.dgv_terrenos
                         ' One click on the option cell confirms the new request, which the ticket
                         ' section needs.
                         Call New Pantalla().Correr(Sub() Clic(G, 0, FilaDe(G, Pedido)))

                         ' 500 litres leave the driver's 150 a month behind: answered No, nothing is saved.
                         Dim Excede As New Pantalla() With {.Respuesta = DialogResult.No}
                         Excede.Correr(Sub()
                                           ' Clicking column 2 selects the row without triggering
                                           ' the option step.
                                           Clic(G, 2, FilaDe(G, Pedido))
                                           Boton(F, "cmdModificar").PerformClick()
                                           Texto(F, "txt_Litros").Text = "500"
                                           Boton(F, "CmdAceptar").PerformClick()
                                       End Sub)
                         Assert.StartsWith("Los litros capturados rebasan el presupuesto del mes.", Excede.Mensajes.Single())
                         ' The stored quantity is still the original 20 litres.
                         Assert.Equal(20D, CDec(Valor("SELECT cantidad FROM pedidos WHERE pedido = @p0", Pedido)))
                         ' The litres go back to 20 so the ticket save below stays within budget.
                         Texto(F, "txt_Litros").Text = "20"

                         ' The confirmed request takes its ticket: the file goes to Azurite, the line to the request.
                         Dim Ticket As String = Archivo(".pdf", "%PDF-1.4 ticket " & Pedido)
                         Dim P As New Pantalla(ElegirArchivo(Ticket))
                         P.Correr(Sub()
                                      ' The first Button7 click, with no litres typed yet, only
                                      ' produces the prompt that is checked as the first message.
                                      Boton(F, "Button7").PerformClick()
                                      Boton(F, "btn_sel_o").PerformClick()
                                      Texto(F, "txt_litros_o").Text = "19.5"
                                      Texto(F, "txt_folio_o").Text = "7001"
                                      Texto(F, "txt_total_o").Text = "458.25"
                                      Boton(F, "Button7").PerformClick()
                                      ' The ticket upload is awaited. The line appears in the
                                      ' detail grid only after it finishes, so the test pumps
                                      ' messages until it does.
                                      Esperar(Function() F.DGV_Detalle.Rows.Count = 1)
                                      Assert.Equal("1", Texto(F, "lbl1_Renglones").Text)
                                      Boton(F, "CmdAceptar").PerformClick()
                                  End Sub)
                         Assert.Equal({"Ingrese los litros del ticket, por favor.", "Solicitud " & Pedido & " modificada."}, P.Mensajes)
                         Dim Ruta As String = Valor("SELECT rutaArchivo FROM pedidosdet WHERE pedido = @p0 AND tyc = '7001'", Pedido).ToString
                         ' The blob path is built from the request number; for GAS000123 it would
                         ' be Ticket/PDF/PDF_GAS000123_1.pdf.
                         Assert.Equal("Ticket/PDF/PDF_" & Pedido & "_1.pdf", Ruta)
                         ' The stored value carries trailing zeros, so "19.500" trims to "19.5"
                         ' before comparing.
                         Assert.Equal("19.5", Valor("SELECT Compensacion FROM pedidos WHERE pedido = @p0", Pedido).ToString.TrimEnd("0"c))
                         ' Task.Run moves the async read onto the thread pool, so blocking on
                         ' Result does not wait on the UI context set in EnLaPantalla.
                         Dim Leido As Byte() = Task.Run(Function() New ABC_Blobs().GetBlobContentAsync(Ruta)).Result
                         Assert.Equal(File.ReadAllBytes(Ticket), Leido)
                         ' A blob that does not exist yields Nothing rather than an exception.
                         Assert.Null(Task.Run(Function() New ABC_Blobs().GetBlobContentAsync("Ticket/PDF/no-existe.pdf")).Result)
                     End Sub)
    End Sub

    <Fact>
    Public Sub ElOdometroSeCambiaYElResumenSeExportaAExcel()
        EnLaPantalla(Sub(F)
                         Dim Pedido As String = NuevaSolicitud(F, "RST-123-A", "46000", "10")
                         Dim G As DataGridView = F.dgv_terrenos
                         Dim P As New Pantalla(Sub(m)
                                                   Assert.Equal("HILUX - 2022", Texto(m, "txt_Vehiculos").Text)
                                                   ' A non-numeric reading is refused with a message
                                                   ' and the dialog stays open for the valid one.
                                                   ' chkFijar is checked before that one is accepted.
                                                   Texto(m, "txtOdoNuevo").Text = "4x600"
                                                   Boton(m, "CmdAceptar").PerformClick()
                                                   Texto(m, "txtOdoNuevo").Text = "46200"
                                                   Pantalla.Control(Of CheckBox)(m, "chkFijar").Checked = True
                                                   Boton(m, "CmdAceptar").PerformClick()
                                               End Sub)
                         P.Correr(Sub()
                                      Clic(G, 2, FilaDe(G, Pedido))
                                      Boton(F, "btnCambiaKilometraje").PerformClick()
                                  End Sub)
                         Assert.Equal({"4x600 - No se admite ", "Kilometrajes actualizados"}, P.Mensajes)
                         ' The request keeps the new reading in observ1, and the vehicle's mileage
                         ' follows it.
                         Assert.Equal("46200", Valor("SELECT observ1 FROM pedidos WHERE pedido = @p0", Pedido))
                         Assert.Equal(46200D, CDec(Valor("SELECT Kilometraje FROM acf.Vehiculos WHERE Placas = 'RST-123-A'")))

                         Dim X As New Pantalla()
                         X.Correr(Sub() Boton(F, "btn_Exportar").PerformClick())
                         ' This export puts the workbook path on the second CRLF-separated line of
                         ' its message.
                         Dim Libro As String = X.Mensajes.Last().Split({vbCrLf}, StringSplitOptions.None)(1)
                         Dim Xl As New Microsoft.Office.Interop.Excel.Application
                         Dim Hoja = Xl.Workbooks.Open(Libro).Worksheets(1)
                         ' The "Pedido" column is located by its header among the first 30
                         ' columns.
                         Dim Col As Integer = Enumerable.Range(1, 30).First(Function(c) Equals(Hoja.Cells(1, c).Value, "Pedido"))
                         ' Non-empty cells in that column equal the header plus one per grid row.
                         Assert.Equal(G.Rows.Count + 1, Enumerable.Range(1, 100).Count(Function(r) Hoja.Cells(r, Col).Value IsNot Nothing))
                         ' Sheet rows count from 1 after the header, so grid index 0 is sheet row
                         ' 2.
                         Assert.Equal(Pedido, Hoja.Cells(FilaDe(G, Pedido) + 2, Col).Value)
                         Xl.Quit()
                     End Sub)
    End Sub

    ' ---- the asset classes ----

    <Fact>
    Public Sub UnActivoSeAgregaYSeModificaConSuRenglon()
        CargaDatosUsuario("ROOT")
        ' The company global is set before the asset classes read it.
        Glb_Id_Empresa = "EAGLE"
        Dim Abc As New ABC_Activos
        ' TableDatos supplies the column layout that InsertActivo and UpdateActivo read.
        Dim Datos As DataTable = Abc.TableDatos()
        Dim R As DataRow = Datos.NewRow()
        R("nv1") = "EAGLE" : R("nv2") = "GDL" : R("nv3") = "RANGER" : R("nv4") = "FORD" : R("nv5") = "2023"
        R("nv7") = "JAL-100-Z" : R("de1") = 350000D : R("de2") = 12D : R("in1") = 2023 : R("in2") = 21 : R("in3") = 1
        R("bit1") = True : R("da1") = New Date(2023, 5, 1)
        Datos.Rows.Add(R)
        Dim P As New Pantalla()
        P.Correr(Sub()
                     ' A successful insert into category 1 returns 1, and the vehicle is then
                     ' found by its plates.
                     Assert.Equal(1, Abc.InsertActivo(1, Datos))
                     Dim Id As Integer = CInt(Valor("SELECT ID_ActF FROM acf.Vehiculos WHERE Placas = 'JAL-100-Z'"))
                     ' The same row is changed and written back. nv3 surfaces as "Nombre" and de2
                     ' as "Kilometraje" in the full vehicle query.
                     R("nv3") = "RANGER XLT" : R("de2") = 900D
                     Assert.Equal(1, Abc.UpdateActivo(1, Datos, Id))
                     Dim Vehiculo As DataTable = New ConsultasActivos().ConsultaCompletaVehiculo(Id)
                     Assert.Equal("RANGER XLT", Vehiculo.Rows(0)("Nombre"))
                     Assert.Equal(900D, CDec(Vehiculo.Rows(0)("Kilometraje")))
                     Assert.Equal("CAMIONETA", Vehiculo.Rows(0)("Nombre1"))
                     Assert.Equal(1, New ConsultasActivos().llenarRefresh(4, Id, 0, "", "").Rows.Count)
                     ' A category that does not exist is refused with the procedure's message.
                     Assert.Equal(0, Abc.InsertActivo(99, Datos))
                 End Sub)
        ' Pantalla recorded the procedure's refusal as the only message of the whole job.
        Assert.Equal({"No existe la categoría 99."}, P.Mensajes)
    End Sub

    <Fact>
    Public Sub UnVehiculoYUnActivoSeRelacionanConSuResponsable()
        CargaDatosUsuario("ROOT")
        Dim Abc As New ABC_Activos, Cons As New ConsultasActivos
        Dim P As New Pantalla()
        P.Correr(Sub()
                     ' Before the relation exists, the employee and plate filter returns no rows.
                     Assert.Empty(Cons.TraerVehiculosEmpleados("PEDRO", "", "JAL-789-C").Rows)
                     ' The vehicle relation is created as "Continuo", which is what
                     ' ConsultaRelacionVehiculos reports for it.
                     Abc.InsertaRelacionVehiculo("3", "103", "", "", 1, "GDL")
                     Dim Rel As DataRow = Cons.TraerVehiculosEmpleados("PEDRO", "NP300", "JAL-789-C").Rows(0)
                     Assert.Equal(120000D, CDec(Rel("Kilometraje")))
                     Dim IdRel As String = Valor("SELECT Id_Relacion FROM acf.RelacionesVehiculos WHERE Id_Vehiculo = 3").ToString
                     Assert.Equal("Continuo", Cons.ConsultaRelacionVehiculos("PEDRO", "NP300", "").Rows(0)("Tipo"))
                     ' Updating the relation to "Devuelto" ends the assignment, so the employee
                     ' has no vehicles listed afterwards.
                     Abc.updateRelacionVehiculo("3", "103", "2", "", "", "Devuelto", IdRel, "GDL")
                     Assert.Empty(Cons.TraerVehiculosEmpleados("PEDRO", "", "").Rows)
                     Assert.Equal("Devuelto", Cons.DatosRelacion(IdRel).Rows(0)("Estatus"))

                     Abc.InsertaRelacionNormal("1", "4", "101", "HILUX", "VEHICULOS")
                     ' The new general relation is taken as the highest id in
                     ' acf.RelacionesGeneral.
                     Dim IdGen As Integer = CInt(Valor("SELECT MAX(Id_Rel) FROM acf.RelacionesGeneral"))
                     Assert.Equal({"JUAN PEREZ LOPEZ", "HILUX", "1"}, Cons.TraerEmpActv(IdGen))
                     ' The update changes the third value that TraerEmpActv returns, from "1" to
                     ' "2".
                     Abc.updateRelacionActivo(IdGen, 2)
                     Assert.Equal("2", Cons.TraerEmpActv(IdGen)(2))
                 End Sub)
        ' No step of the job shows a message box.
        Assert.Empty(P.Mensajes)
    End Sub

    <Fact>
    Public Sub LosFoliosDelPortalSeImportanSeConcilianYSeDesconcilian()
        CargaDatosUsuario("ROOT")
        Glb_Id_Empresa = "EAGLE"
        ' A finalized request whose ticket has folio 9001.
        Valor("INSERT INTO pedidos (pedido, tempaccion, id_empresa, id_sucursal, tipo, estatus, fecha, cantidad, compensacion) VALUES ('GASP9001', 'FINALIZADO', 'EAGLE', 'MTY', 'COMBUSTIBLE', 'Actualizad', GETDATE(), 30, '30')")
        Valor("INSERT INTO pedidosdet (pedido, renglon, articulo, recibida, total, tyc) VALUES ('GASP9001', 1, '15101514', 30, 700, '9001')")
        Dim Portal As New DataTable
        Portal.Columns.Add("folio", GetType(Integer)) : Portal.Columns.Add("fecha", GetType(Date))
        Portal.Columns.Add("litros", GetType(Decimal)) : Portal.Columns.Add("precio_unitario", GetType(Decimal)) : Portal.Columns.Add("total", GetType(Decimal))
        ' Two portal folios: 9001 matches the seeded ticket and 9002 matches none.
        Portal.Rows.Add(9001, Date.Today, 30D, 23.33D, 700D)
        Portal.Rows.Add(9002, Date.Today, 10D, 23.33D, 233.3D)
        Dim Abc As New ABC_Activos
        Dim P As New Pantalla()
        P.Correr(Sub()
                     Assert.True(Abc.Importar_FoliosPortal("1", Portal, 16))
                     ' Automatic reconciliation pairs only folio 9001, so the reader below returns
                     ' exactly one row.
                     Assert.True(Abc.SP_ConciliacionAutomatica())
                     Using Dr As SqlDataReader = New ConsultasActivos().consulta_foliosConciliar("1", "", "", 1, 0, 1)
                         Assert.True(Dr.Read())
                         Assert.Equal(9001, Dr("Folio"))
                         Assert.Equal("GASP9001", Dr("Pedido"))
                         Assert.False(Dr.Read())
                     End Using
                     ' The other folio has no request ticket: reconciling it by hand fails; unreconciled, it can go.
                     Assert.False(Abc.SP_ConciliacionCombustible(9002))
                     Assert.True(Abc.Deconciliar_Folios(9001))
                     ' Unreconciling the same folio a second time fails with its own message.
                     Assert.False(Abc.Deconciliar_Folios(9001))
                     Assert.True(Abc.Elimina_Datos_Portal_folio("9002"))
                 End Sub)
        ' Every message in call order, which also proves each call reported exactly once.
        Assert.Equal({"Se importaron 2 folios de 2.", "Se Conciliaron los movimienos: 9001 ",
                      "Error al Intenar Conciliar el folio [9002] [Ninguna solicitud tiene el ticket con folio 9002.]",
                      "Folio 9001 desconciliado.", "El folio 9001 no está conciliado.",
                      "Folio 9002 eliminado."}, P.Mensajes)
    End Sub

    <Fact>
    Public Sub LasConsultasDeActivosYLaBitacoraResponden()
        CargaDatosUsuario("ROOT")
        Glb_Id_Empresa = "EAGLE"
        Dim C As New ConsultasActivos
        ' A ComboBox that is not on a form needs its own BindingContext to fill Items from a
        ' DataSource.
        Dim Cmb As New ComboBox With {.BindingContext = New BindingContext()}, Lista As New ListView
        Dim P As New Pantalla()
        Try
        P.Correr(Sub()
                     ' Each count checks the list left by the last fill call before it.
                     C.llenarEstatus(Cmb, True) : Assert.Equal(4, Cmb.Items.Count)
                     C.llenarEstatusRelacion(Cmb, False) : Assert.Equal(3, Cmb.Items.Count)
                     C.LlenaSucursalTodas(Cmb) : C.LlenaCategoria(Cmb, 4, 1) : Assert.Equal(3, Cmb.Items.Count)
                     C.LlenaEmpresa(Cmb) : C.LlenaTipoAcf(Cmb, True) : Assert.Equal(7, Cmb.Items.Count)
                     C.LlenaCategoriaAcf(Cmb, "4") : C.GetTipoActivos(Cmb) : C.GetEstatusActivos(Cmb)
                     C.LlenaContador(Lista, 4) : Assert.NotEmpty(Lista.Items)
                     Assert.NotEmpty(C.llenarVehiculos("", 0, "", "", "", 0).Rows)
                     Assert.NotEmpty(C.llenarRelVehicCOnsulta("", "TODOS", "", "", "", 0).Rows)
                     Assert.NotNull(C.llenarRelCli_Maq(2, "000001", 0))
                     Assert.NotEmpty(C.ConsultaCompleta(4, 1).Rows)
                     Assert.NotNull(C.ConsultavehiculosModal("", "", "", True))
                     Assert.NotNull(C.llenarInfoBasica("000001", "EAGLE"))
                     Assert.NotNull(C.TraeDetalleCliente("EAGLE", "000001", 12))
                     Assert.NotNull(C.sumatoriaEquipo("000001"))
                     Assert.NotEmpty(C.TraerEmpleados("", "PEREZ").Rows)
                     Assert.NotNull(C.TraerActivosF(4, "1", True))
                     Assert.NotNull(C.llenarGridRelacionesAdd("", ""))
                     Assert.NotEmpty(C.TraerEmpleadosVehiculos().Rows)
                     Assert.NotEmpty(C.TraerVehiculos().Rows)
                     Dim Ini As Date, Fin As Date
                     ' GetVentanaSerie fills Ini and Fin through its ByRef parameters.
                     Assert.True(C.GetVentanaSerie("GAS", Ini, Fin))
                     Assert.Equal(Nothing, C.GetFechaTicketPortal(1))
                     Assert.Empty(New ABC_Activos().GetConsultaSP(New Dictionary(Of String, Object) From {
                                  {"nameProcedure", "acf.ABC_Odometros"}, {"@Pedido", "NOEXISTE"}, {"@Opcion", 2}}).Rows)
                     Dim Log As New regLogs
                     Assert.False(Log.ConsultarValidacion("Es Midaza"))
                     Log.AgregarLog({"FrmGasolinas", "ROOT", "PRUEBA", "", ""})
                 End Sub)
        Finally
            ' The finally makes the message check run even when an assertion inside Correr fails.
            Assert.Empty(P.Mensajes)
        End Try
        ' The log row written above can be read back by its form name.
        Assert.Equal("PRUEBA", Valor("SELECT campo3 FROM logs.logs WHERE campo1 = 'FrmGasolinas'"))
    End Sub

End Class
