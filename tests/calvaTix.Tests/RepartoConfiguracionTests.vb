Imports System.Data.SqlClient

''' <summary>
''' The delivery configuration (Reparto menu): measures and skills, delivery periods per branch,
''' the configuration of one delivery, and a rental vehicle with its rentals.
''' </summary>
<Collection("Pantallas")>
Public Class RepartoConfiguracionTests
    Implements IDisposable

    ''' <summary>The dialogs the steps answered; the screens close them but never dispose them.</summary>
    Private Shared ReadOnly Dialogos As New List(Of Form)

    ''' <summary>
    ''' Under Mono a dialog left undisposed is finalized when the test domain unloads, after its
    ''' owner, and that fails the run: they are disposed after each test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose runs after each test. The list is Shared, so clearing it here stops a later test
        ' from disposing the same dialogs again.
        For Each Dialogo In Dialogos
            Dialogo.Dispose()
        Next
        Dialogos.Clear()
    End Sub

    ''' <summary>A step of Pantalla on a dialog, which is disposed after the test.</summary>
    Private Shared Function Paso(ByVal Accion As Action(Of Form)) As Action(Of Form)
        ' The dialog is recorded before Accion runs, so it is still disposed when Accion throws.
        Return Sub(f)
                   Dialogos.Add(f)
                   Accion(f)
               End Sub
    End Function

    ''' <summary>Logs in as ROOT and shows the main window.</summary>
    Friend Shared Function Principal() As MdiPrincipal
        ' Acceder shows the login window modally, and this single step fills in ROOT and its
        ' password and verifies them. The Assert runs inside Correr, so Correr's Finally disposes
        ' the timer even when the login fails. A new MdiPrincipal is shown rather than the
        ' My.Forms default instance, and each test closes it at its end.
        Dim P As New Pantalla(Paso(Sub(f)
                                       Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = "ROOT"
                                       Pantalla.Control(Of TextBox)(f, "txtPassword").Text = "A"
                                       Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
                                   End Sub))
        P.Correr(Sub() Assert.True(Global.calvaTix.My.MyApplication.Acceder()))
        Dim Mdi As New MdiPrincipal
        Mdi.Show()
        Return Mdi
    End Function

    ''' <summary>Answers an InputBox with a text.</summary>
    Private Shared Function Responder(ByVal Texto As String) As Action(Of Form)
        Return Paso(Sub(f)
                        Todos(Of TextBox)(f).First().Text = Texto
                        Todos(Of Button)(f).First(Function(b) b.DialogResult = DialogResult.OK).PerformClick()
                    End Sub)
    End Function

    Private Shared Function Todos(Of T As Control)(ByVal Padre As Control) As IEnumerable(Of T)
        ' Walks the tree depth first in Controls order, each control before its own children, and
        ' leaves Padre itself out; First() in Responder takes the earliest match in that order.
        Return Padre.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is T, {CType(c, T)}, {}).Concat(Todos(Of T)(c)))
    End Function

    Friend Shared Function Valor(ByVal Sql As String) As Object
        ' Returns the first column of the first row, or Nothing when no row comes back. The
        ' command runs on the shared connection, which must already be open.
        Return New SqlCommand(Sql, Glb_cnnServer).ExecuteScalar()
    End Function

    Friend Shared Sub Selecciona(ByVal Grid As DataGridView, ByVal Columna As String, ByVal Texto As String)
        ' First throws when no row shows Texto in that column. The selection is cleared, the cell
        ' is made current, and then the row itself is selected, so the assert on DgvMedidasActivo
        ' finds this row in SelectedRows(0).
        Dim Renglon = Grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(Columna).Value) = Texto)
        Grid.ClearSelection()
        Grid.CurrentCell = Renglon.Cells(Columna)
        Renglon.Selected = True
    End Sub

    Friend Shared Function Nombres(ByVal Grid As DataGridView, ByVal Columna As String) As List(Of String)
        ' Values come in display order, and the tests compare them as exact, ordered sequences.
        Return Grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(Columna).Value)).ToList()
    End Function

    ''' <summary>A dialog step: the name (and description) of a measure or skill, then Guardar.</summary>
    Private Shared Function Captura(ByVal Nombre As String) As Action(Of Form)
        ' The description is always "Prueba " plus the name, so an empty name still gets a
        ' description.
        Return Paso(Sub(f)
                        Pantalla.Control(Of TextBox)(f, "txtNombre").Text = Nombre
                        Pantalla.Control(Of TextBox)(f, "txtDescripcion").Text = "Prueba " & Nombre
                        Pantalla.Control(Of Button)(f, "btnGuardar").PerformClick()
                    End Sub)
    End Function

    <Fact>
    Public Sub DosMedidasYUnSkillSeAgreganUnaSeDesactivaYOtraSeElimina()
        Dim Mdi = Principal()
        ' Steps are taken in order, one for each modal window that is not a message box. The first
        ' two btnNuevo clicks get ALTO and ANCHO, and btnNuevo on the skill tab gets ESCALERA.
        Dim P As New Pantalla(Captura("ALTO"), Captura("ANCHO"), Captura("ESCALERA"))
        ' The whole body runs inside one Correr, so the timer watches for every window its clicks
        ' open. Message boxes shown while a step is running are answered too, because their modal
        ' loop keeps the timer ticking.
        P.Correr(Sub()
                     Mdi.MnuConfiguracionReparto.PerformClick()
                     Dim F = Mdi.MdiChildren.OfType(Of frmConfiguracionOpciones)().Single()
                     F.btnNuevo.PerformClick()
                     F.btnNuevo.PerformClick()
                     F.btnRefrescar.PerformClick()
                     ' The existing PESO and VOLUMEN appear with the two new measures, in exactly
                     ' this order.
                     Assert.Equal({"ALTO", "ANCHO", "PESO", "VOLUMEN"}, Nombres(F.dgvMedidas, "DgvMedidasNombre"))
                     F.TabMedidasSkill.SelectedTab = F.TabSkill
                     F.btnNuevo.PerformClick()
                     F.btnRefrescar.PerformClick()
                     Assert.Contains("ESCALERA", Nombres(F.dgvSkills, "DgvSkillsNombre"))

                     F.TabMedidasSkill.SelectedTab = F.TabMedida
                     Selecciona(F.dgvMedidas, "DgvMedidasNombre", "ANCHO")
                     F.btnDesactivar.PerformClick()
                     ' Deactivating hides ANCHO until inactive rows are shown with cbxInactivos
                     ' and a refresh; it then reads Activo False.
                     Assert.DoesNotContain("ANCHO", Nombres(F.dgvMedidas, "DgvMedidasNombre"))
                     F.cbxInactivos.Checked = True
                     F.btnRefrescar.PerformClick()
                     Selecciona(F.dgvMedidas, "DgvMedidasNombre", "ANCHO")
                     Assert.False(CBool(F.dgvMedidas.SelectedRows(0).Cells("DgvMedidasActivo").Value))

                     Selecciona(F.dgvMedidas, "DgvMedidasNombre", "ALTO")
                     F.btnEliminar.PerformClick()
                     Assert.DoesNotContain("ALTO", Nombres(F.dgvMedidas, "DgvMedidasNombre"))
                 End Sub)
        ' The list must be exactly these five messages in this order, so any other message box
        ' during the test fails it.
        Assert.Equal({"La medida ALTO se guardó.", "La medida ANCHO se guardó.", "El skill ESCALERA se guardó.",
                      "La medida ANCHO se desactivó.", "La medida ALTO se eliminó."}, P.Mensajes)
        ' ALTO is gone from the table, while ANCHO stays with activo false.
        Assert.Equal(0, CInt(Valor("Select Count(*) From regrep.medidas Where nombre = 'ALTO'")))
        Assert.False(CBool(Valor("Select activo From regrep.medidas Where nombre = 'ANCHO'")))
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub UnMotivoUrgenteSinRenglonSeleccionadoNoSeActiva()
        Dim Mdi = Principal()
        Dim P As New Pantalla()
        P.Correr(Sub()
                     Mdi.MnuConfiguracionReparto.PerformClick()
                     Dim F = Mdi.MdiChildren.OfType(Of frmConfiguracionOpciones)().Single()
                     F.TabMedidasSkill.SelectedTab = F.TabMotivosEntregaUrgente
                     ' With no row selected, btnActivar must do nothing but show a message.
                     F.dgvUrgentes.ClearSelection()
                     F.btnActivar.PerformClick()
                 End Sub)
        Assert.Equal({"Seleccione un renglón."}, P.Mensajes)
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub UnaMedidaSinNombreOConNombreRepetidoNoSeGuarda()
        Dim Mdi = Principal()
        ' Both captures and the cancel run on the same dialog within one step. The empty name and
        ' the repeated PESO are each refused with a message box, and the dialog stays open for the
        ' next try.
        Dim Vacio = Sub(f As Form)
                        Captura("")(f)
                        Captura("PESO")(f)
                        Pantalla.Control(Of Button)(f, "btnCancelar").PerformClick()
                    End Sub
        Dim P As New Pantalla(Paso(Vacio))
        P.Correr(Sub()
                     Mdi.MnuConfiguracionReparto.PerformClick()
                     Mdi.MdiChildren.OfType(Of frmConfiguracionOpciones)().Single().btnNuevo.PerformClick()
                 End Sub)
        Assert.Equal({"Capture el campo NOMBRE.", "La medida PESO ya existe."}, P.Mensajes)
        ' PESO was not added a second time.
        Assert.Equal(1, CInt(Valor("Select Count(*) From regrep.medidas Where nombre = 'PESO'")))
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub LosPeriodosDeEntregaDeDosSucursalesSeGuardan()
        Dim Mdi = Principal()
        Dim P As New Pantalla()
        P.Correr(Sub()
                     Mdi.MnuConfiguracionReparto.PerformClick()
                     Dim F = Mdi.MdiChildren.OfType(Of frmConfiguracionOpciones)().Single()
                     F.TabMedidasSkill.SelectedTab = F.TabPeriodosEntrega
                     Dim G = F.dgvEmpresaSucursalHorario
                     Assert.Equal({"GDL", "MTY"}, Nombres(G, "DgvESHSucursal"))
                     ' Row 0 is GDL and row 1 is MTY, as just asserted, so GDL gets 48 hours and
                     ' MTY 24. Each value is typed through the edit control and committed as a
                     ' user's edit.
                     For Each Cambio In {(0, "48"), (1, "24")}
                         G.CurrentCell = G.Rows(Cambio.Item1).Cells("DgvESHPeriodo")
                         G.BeginEdit(True)
                         G.EditingControl.Text = Cambio.Item2
                         G.EndEdit()
                     Next
                     F.btnGuardar.PerformClick()
                 End Sub)
        Assert.Equal({"Los períodos de entrega se guardaron."}, P.Mensajes)
        Assert.Equal(48, CInt(Valor("Select cantidadhoras From regrep.periodosentrega Where id_empresa = 'EAGLE' And id_sucursal = 'GDL'")))
        ' The MTY row is found by its new 24 hours, and it must carry ROOT, the user logged in by
        ' Principal.
        Assert.Equal("ROOT", CStr(Valor("Select usuario From regrep.periodosentrega Where id_empresa = 'EAGLE' And id_sucursal = 'MTY' And cantidadhoras = 24")))
        Mdi.Close()
    End Sub

    ''' <summary>
    ''' The configuration of delivery Entrega of today's request, opened from the menu: Accion is done
    ''' on the dialog.
    ''' </summary>
    Private Shared Function Entrega(ByVal Mdi As MdiPrincipal, ByVal Numero As String, ByVal Accion As Action(Of frmConfiguracionEntregas)) As Pantalla
        ' The three steps come in order: the first InputBox gets SOL-000001, the second gets the
        ' delivery number, and the configuration window gets Accion. The Pantalla is returned so
        ' callers can check its messages.
        Dim P As New Pantalla(Responder("SOL-000001"), Responder(Numero), Paso(Sub(f) Accion(CType(f, frmConfiguracionEntregas))))
        P.Correr(Sub() Mdi.MnuConfiguracionEntrega.PerformClick())
        Return P
    End Function

    <Fact>
    Public Sub UnaFacturaSeConfiguraParaEntregaParcial()
        Dim Mdi = Principal()
        Dim Leido As String = ""
        Dim P = Entrega(Mdi, "1", Sub(F)
                                      ' Read before any change: the client name and the service
                                      ' time as loaded, 15 for delivery 1.
                                      Leido = F.lblCliente.Text & " " & F.txtService.Text
                                      F.txtService.Text = "25"
                                      F.txtSetup.Text = "12"
                                      Selecciona(F.dgvSkillsFactura, "DgvSkillNombre", "RAMPA")
                                      F.btnActivarSkill.PerformClick()
                                      F.cbxEntregasParciales.Checked = True
                                      ' The first partial row gets 6 programmed, and the check
                                      ' below reads it for article 100001.
                                      F.dgvEntregasParciales.Rows(0).Cells("DgvEPCantidadProgramada").Value = 6D
                                      F.btnGuardar.PerformClick()
                                  End Sub)
        Assert.Equal("CONSTRUCTORA REGIOMONTANA SA DE CV 15", Leido)
        Assert.Equal({"Se guardó la configuración de la entrega 1."}, P.Mensajes)
        ' One concatenated value checks service 25, setup 12 and the partial flag together.
        Assert.Equal("25 12 True", CStr(Valor("Select service || ' ' || setup || ' ' || CASE WHEN esentregaparcial THEN 'True' ELSE 'False' END From regrep.solicitudesentregas Where idsolicitud = 'SOL-000001' And entrega = 1")))
        Assert.Equal(6D, CDec(Valor("Select cantidadprogramada From regrep.solicitudesentregasarticulos Where idsolicitud = 'SOL-000001' And entrega = 1 And articulo = '100001'")))
        Assert.Equal(1, CInt(Valor("Select Count(*) From regrep.solicitudesentregasnecesidades n Join regrep.skills s On s.renglon = n.renglon Where n.idsolicitud = 'SOL-000001' And n.entrega = 1 And s.nombre = 'RAMPA'")))
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub UnaEntregaInexistenteUnaCantidadParcialMayorALaPendienteOUnTiempoNoValidoNoSeGuardan()
        Dim Mdi = Principal()
        ' Only two steps are given: the delivery doesn't exist, so no configuration window opens,
        ' and the one message box is the refusal. StartsWith allows more text after it.
        Dim Inexistente As New Pantalla(Responder("SOL-999"), Responder("1"))
        Inexistente.Correr(Sub() Mdi.MnuConfiguracionEntrega.PerformClick())
        Assert.StartsWith("La entrega 1 de la solicitud SOL-999 no existe.", Inexistente.Mensajes.Single())
        Dim Abierta As Boolean
        ' Two saves fail on the same window: first service -5, then 7 programmed where 6 are
        ' pending. Abierta records that the window was still visible after both, and btnCancelar
        ' then closes it.
        Dim P = Entrega(Mdi, "2", Sub(F)
                                      F.txtService.Text = "-5"
                                      F.btnGuardar.PerformClick()
                                      F.txtService.Text = "30"
                                      F.cbxEntregasParciales.Checked = True
                                      F.dgvEntregasParciales.Rows(0).Cells("DgvEPCantidadProgramada").Value = 7D
                                      F.btnGuardar.PerformClick()
                                      Abierta = F.Visible
                                      F.btnCancelar.PerformClick()
                                  End Sub)
        Assert.Equal({"Error: El dato ingresado en el campo tiempo de descarga no es válido",
                      "La cantidad programada del artículo 100002 (7) debe estar entre 0 y la pendiente de entregar (6)."}, P.Mensajes)
        Assert.True(Abierta)
        ' Nothing was written: delivery 2 keeps service 20 and its 6 programmed.
        Assert.Equal(20, CInt(Valor("Select service From regrep.solicitudesentregas Where idsolicitud = 'SOL-000001' And entrega = 2")))
        Assert.Equal(6D, CDec(Valor("Select cantidadprogramada From regrep.solicitudesentregasarticulos Where idsolicitud = 'SOL-000001' And entrega = 2")))
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub UnVehiculoNuevoSeGuardaConSuProveedorOperadorMedidaYSkill()
        Dim Mdi = Principal()
        ' The supplier search is answered with a typed suggestion, a search, and an accept; the
        ' id_proveedor 102 in the lookup below checks what it returned.
        Dim Busca = Sub(f As Form)
                        Pantalla.Control(Of TextBox)(f, "txtSugerencia").Text = "occidente"
                        Pantalla.Control(Of Button)(f, "btnBuscar").PerformClick()
                        Pantalla.Control(Of Button)(f, "btnAceptar").PerformClick()
                    End Sub
        ' Responder("0") answers the InputBox of MnuVehiculoRentaAbrir, and Busca answers the
        ' search window opened by btnBuscarProveedor.
        Dim P As New Pantalla(Responder("0"), Paso(Busca))
        P.Correr(Sub()
                     Mdi.MnuVehiculoRentaAbrir.PerformClick()
                     Dim V = Mdi.MdiChildren.OfType(Of frmVehiculosRentaDetalle)().Single()
                     ' Saving before any field is filled gives the first message, "Verifique la
                     ' información e intente de nuevo."
                     Mdi.MnuVehiculoRentaGuardar.PerformClick()
                     V.txtPlacas.Text = "NVA-300-C"
                     V.cbSucursal.SelectedValue = "GDL"
                     V.btnBuscarProveedor.PerformClick()
                     V.txtIdEmpleado.Text = "1602"
                     ' The first good save assigns the vehicle its number, which lblVehiculo then
                     ' shows.
                     Mdi.MnuVehiculoRentaGuardar.PerformClick()
                     Assert.StartsWith("Vehículo ", V.lblVehiculo.Text)
                     V.cbMedida.SelectedIndex = V.cbMedida.FindStringExact("PESO")
                     ' Focus moves to txtValor before the value is typed and then away to
                     ' dgvSkills, as when a user leaves the field.
                     V.txtValor.Focus()
                     V.txtValor.Text = "1500"
                     V.dgvSkills.Focus()
                     Selecciona(V.dgvSkills, "DgvSkillDescripcion", "MONTACARGAS")
                     V.btnActivar.PerformClick()
                     ' The second save stores the measure and the skill and gives the second "se
                     ' guardó"; closing afterwards leaves no MDI child.
                     Mdi.MnuVehiculoRentaGuardar.PerformClick()
                     Mdi.MnuVehiculoRentaCerrar.PerformClick()
                 End Sub)
        ' The id is looked up by every value the test set, and the expected messages are built
        ' from it.
        Dim Id = CInt(Valor("Select id From regrep.vehiculosrenta Where placas = 'NVA-300-C' And sucursal = 'GDL' And id_proveedor = 102 And id_empleado = '1602'"))
        Assert.Equal({"Verifique la información e intente de nuevo.", "El vehículo " & Id & " se guardó.", "El vehículo " & Id & " se guardó."}, P.Mensajes)
        Assert.Equal(1500D, CDec(Valor("Select valormaximo From regrep.vehiculosrentamedidas m Join regrep.medidas d On d.renglon = m.renglon Where d.nombre = 'PESO' And m.id_vehiculo = " & Id)))
        Assert.Equal(1, CInt(Valor("Select Count(*) From regrep.vehiculosrentaskills v Join regrep.skills s On s.renglon = v.renglon Where s.nombre = 'MONTACARGAS' And v.id_vehiculo = " & Id)))
        Assert.Empty(Mdi.MdiChildren)
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub LaRentaDeUnVehiculoSeActivaYSeDesactivaConSuOrdenDeCompra()
        Dim Mdi = Principal()
        ' The activation window is accepted as it opens.
        Dim Activa = Sub(f As Form) Pantalla.Control(Of Button)(f, "btnAceptar").PerformClick()
        ' Accepting with no purchase order gives "Capture el campo ORDEN DE COMPRA." The window
        ' stays open, so OC-5501 can be typed and accepted.
        Dim Desactiva = Sub(f As Form)
                            Pantalla.Control(Of Button)(f, "btnAceptar").PerformClick()
                            Pantalla.Control(Of TextBox)(f, "txtOrdenCompra").Text = "OC-5501"
                            Pantalla.Control(Of Button)(f, "btnAceptar").PerformClick()
                        End Sub
        ' Assigned inside Correr and read after it, once the deactivation is done.
        Dim V As frmVehiculosRentaDetalle = Nothing
        Dim P As New Pantalla(Responder("1"), Paso(Activa), Paso(Desactiva))
        P.Correr(Sub()
                     Mdi.MnuVehiculoRentaAbrir.PerformClick()
                     V = Mdi.MdiChildren.OfType(Of frmVehiculosRentaDetalle)().Single()
                     Assert.False(V.cbxVehiculoActivo.Checked)
                     Mdi.MnuVehiculoRentaActivar.PerformClick()
                     Assert.True(V.cbxVehiculoActivo.Checked)
                     ' Activation adds one rental period to the history.
                     Assert.Equal(1, V.dgvHistorial.Rows.Count)
                     Mdi.MnuVehiculoRentaDesactivar.PerformClick()
                 End Sub)
        Assert.Equal({"Se activó la renta del vehículo 1.", "Capture el campo ORDEN DE COMPRA.", "Se desactivó la renta del vehículo 1."}, P.Mensajes)
        Assert.False(V.cbxVehiculoActivo.Checked)
        ' After deactivation, that period carries OC-5501, and the table holds it with fechafin
        ' set.
        Assert.Equal("OC-5501", CStr(V.dgvHistorial.Rows(0).Cells("DgvHistOrdenCompra").Value))
        Assert.False(CBool(Valor("Select activo From regrep.vehiculosrenta Where id = 1")))
        Assert.Equal(1, CInt(Valor("Select Count(*) From regrep.vehiculosrentaperiodos Where id_vehiculo = 1 And ordencompra = 'OC-5501' And fechafin Is Not Null")))
        Mdi.Close()
    End Sub

End Class
