Imports System.Data.SqlClient
' Principal (log in as ROOT and show the main window), Selecciona and Nombres.
Imports calvaTix.Tests.RepartoConfiguracionTests

''' <summary>
''' Delivery planning (Reparto > Planeación de entregas) and the exits of the day (Reparto > Salidas
''' de reparto): a new optimisation request, the day's deliveries, a seller's pick-ups, an exit
''' departed and returned, an undeliverable invoice, travel expenses, and their rules.
''' </summary>
<Collection("Pantallas")>
Public Class SalidasTests
    Implements IDisposable

    ''' <summary>
    ''' Shared list of every form handed to a step built by Paso. Because it is Shared it outlives
    ''' each test instance, so Dispose must empty it or the next test would see the previous test's
    ''' forms.
    ''' </summary>
    Private Shared ReadOnly Dialogos As New List(Of Form)

    ''' <summary>Dialogs answered by the steps are disposed after each test (Mono fails the run otherwise).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposes each recorded dialog in the order the steps received them.
        For Each Dialogo In Dialogos
            Dialogo.Dispose()
        Next
        ' Clearing the Shared list keeps a later test from disposing the same forms a second time.
        Dialogos.Clear()
    End Sub

    ''' <summary>
    ''' Wraps a dialog step so the form it receives is recorded before the step runs. Recording
    ''' comes first, so a form is still disposed in Dispose when an assertion inside Accion throws
    ''' partway through.
    ''' </summary>
    Private Shared Function Paso(ByVal Accion As Action(Of Form)) As Action(Of Form)
        Return Sub(f)
                   Dialogos.Add(f)
                   Accion(f)
               End Sub
    End Function

    ''' <summary>
    ''' Runs a statement on the global connection and discards the affected-row count. The tests use
    ''' it only to put seed rows into a state before a run and back afterwards.
    ''' </summary>
    Private Shared Sub Ejecuta(ByVal Sql As String)
        Call New SqlCommand(Sql, Glb_cnnServer).ExecuteNonQuery()
    End Sub

    ''' <summary>The seed exit SAL-000001 as db/17-salidas.sql leaves it.</summary>
    Private Shared Sub ReiniciaSalida()
        ' Sets the seed exit back to not departed and not returned, with zero kilometres, no fuel
        ' order and an empty order field. The undeliverable-invoice and reopen tests depend on
        ' this state at their start and restore it at their end.
        Ejecuta("Update regrep.salidas Set ocurresalida = false, ocurreretorno = false, kmprevio = 0, kmfinal = 0, usopedidogasolina = false, pedido = '' Where idsalida = 'SAL-000001'")
        ' Clears the undeliverable flag and the problem text that reporting an invoice leaves on
        ' the seed exit's invoice rows.
        Ejecuta("Update regrep.salidasfacturas Set noentregada = false, problema = '' Where idsalida = 'SAL-000001'")
        ' Removes any travel expenses stored for the seed exit.
        Ejecuta("Delete From regrep.salidasgastos Where idsalida = 'SAL-000001'")
    End Sub

    ''' <summary>The exits screen from the menu with the detail of exit Id open.</summary>
    Private Shared Function Detalle(ByVal Mdi As MdiPrincipal, ByVal Id As String) As frmSalidasPrincipal
        ' Single assumes this click leaves exactly one exits screen among the main window's
        ' children; a second open instance would make it throw.
        Mdi.MnuSalidas.PerformClick()
        Dim F = Mdi.MdiChildren.OfType(Of frmSalidasPrincipal)().Single()
        Dim Indice = F.TabIndice.Controls.OfType(Of frmSalidasIndice)().Single()
        ' Puts the index grid on the row whose idsalida is Id, so that btnVerDetalle, pressed
        ' next, opens that exit's detail.
        Selecciona(Indice.dgvSalidas, "idsalida", Id)
        F.btnVerDetalle.PerformClick()
        Return F
    End Function

    ''' <summary>
    ''' The detail page is a control inside TabDetalle. Single expects exactly one, so this is
    ''' called only after btnVerDetalle has filled the tab.
    ''' </summary>
    Private Shared Function DetalleDe(ByVal F As frmSalidasPrincipal) As frmSalidasDetalle
        Return F.TabDetalle.Controls.OfType(Of frmSalidasDetalle)().Single()
    End Function

    <Fact>
    Public Sub UnaSolicitudDeOptimizacionParaMananaSeCrea()
        Dim Mdi = Principal()
        ' The step tries "9:30" first, which lacks the two-digit hour of HH:mm, so that click is
        ' refused. Only the second click, with "07:30", creates the request, which gives the two
        ' expected messages in that order.
        Dim Captura = Paso(Sub(f)
                               Dim Nueva = CType(f, frmEntregasNueva)
                               Nueva.dtFechaSalida.Value = Date.Today.AddDays(1)
                               Nueva.txtHoraSalida.Text = "9:30"
                               Nueva.btnNuevaSalida.PerformClick()
                               Nueva.txtHoraSalida.Text = "07:30"
                               Nueva.btnNuevaSalida.PerformClick()
                           End Sub)
        ' The step answers the frmEntregasNueva dialog that btnNuevaOptimizacion opens inside the
        ' run.
        Dim P As New Pantalla(Captura)
        P.Correr(Sub()
                     Mdi.MnuEntregas.PerformClick()
                     Mdi.MdiChildren.OfType(Of frmEntregasPrincipal)().Single().btnNuevaOptimizacion.PerformClick()
                 End Sub)
        ' Tomorrow with a two-digit day and month, as the messages print the date.
        Dim Manana = Date.Today.AddDays(1).ToString("dd/MM/yyyy")
        ' The new request is expected as SOL-000002 because the seed data already holds
        ' SOL-000001, which the other tests use.
        Assert.Equal({"El dato del campo HORA DE SALIDA no es una hora válida (HH:mm).",
                      "Se creó la solicitud SOL-000002 para el " & Manana & " a las 07:30."}, P.Mensajes)
        ' Joins branch, hour and user into one string so a single scalar query checks all three.
        ' The row is found by its date, tomorrow.
        Assert.Equal("MTY 07:30 ROOT", CStr(RepartoConfiguracionTests.Valor("Select id_sucursal || ' ' || horasalida || ' ' || usuario From regrep.solicitudes Where fecha = CURRENT_DATE + 1")))
        ' A second request for the same day and branch is refused.
        Dim Otra As New Pantalla(Paso(Sub(f)
                                          ' Asks for the same date and branch with a different
                                          ' hour, so the refusal expected below depends only on
                                          ' date and branch. The step closes the dialog itself
                                          ' after the click.
                                          CType(f, frmEntregasNueva).dtFechaSalida.Value = Date.Today.AddDays(1)
                                          CType(f, frmEntregasNueva).txtHoraSalida.Text = "10:00"
                                          CType(f, frmEntregasNueva).btnNuevaSalida.PerformClick()
                                          f.Close()
                                      End Sub))
        ' The planning screen is still open from the first run, so only the button is pressed
        ' here.
        Otra.Correr(Sub() Mdi.MdiChildren.OfType(Of frmEntregasPrincipal)().Single().btnNuevaOptimizacion.PerformClick())
        Assert.Equal({"Ya existe la solicitud SOL-000002 de la sucursal MTY para el " & Manana & "."}, Otra.Mensajes)
        ' Removes tomorrow's request so a later run can create SOL-000002 again and see the same
        ' messages.
        Ejecuta("Delete From regrep.solicitudes Where fecha = CURRENT_DATE + 1")
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub LasEntregasDelDiaSeListanUnaSeConfiguraYSeCalculanLasRutas()
        Dim Mdi = Principal()
        ' Answers the configuration dialog by setting the service time to 30 and saving.
        Dim P As New Pantalla(Paso(Sub(f)
                                       Dim Configuracion = CType(f, frmConfiguracionEntregas)
                                       Configuracion.txtService.Text = "30"
                                       Configuracion.btnGuardar.PerformClick()
                                   End Sub))
        P.Correr(Sub()
                     Mdi.MnuEntregas.PerformClick()
                     Dim F = Mdi.MdiChildren.OfType(Of frmEntregasPrincipal)().Single()
                     Dim Dia = F.TabEntregas.Controls.OfType(Of frmEntregasDia)().Single()
                     ' Row order matters: row 1 is FAC-1002, which the next assertion and the
                     ' selection below rely on.
                     Assert.Equal({"FAC-1001", "FAC-1002"}, Nombres(Dia.dgvEntregas, "DgvEntregaFactura"))
                     Assert.Equal("TRANSPORTES DEL BAJIO SA DE CV", CStr(Dia.dgvEntregas.Rows(1).Cells("DgvEntregaCliente").Value))
                     ' FAC-1002 is delivery 2 of SOL-000001. Its service time goes from the seed's
                     ' 20 to 30, and the cleanup below writes 20 back.
                     Selecciona(Dia.dgvEntregas, "DgvEntregaFactura", "FAC-1002")
                     F.btnNecesidadesEspeciales.PerformClick()
                     ' The grid already shows the saved 30 inside the same run, right after the
                     ' dialog step has saved.
                     Assert.Equal("30", CStr(Dia.dgvEntregas.Rows(1).Cells("DgvEntregaService").Value))
                     ' Sends SOL-000001 to the route calculation, which the status check below
                     ' expects as ENVIADA.
                     F.btnCalcularRutas.PerformClick()
                 End Sub)
        Assert.Equal({"Se guardó la configuración de la entrega 2.", "La solicitud SOL-000001 se envió al cálculo de rutas."}, P.Mensajes)
        Assert.Equal("ENVIADA", CStr(RepartoConfiguracionTests.Valor("Select estatus From regrep.solicitudes Where idsolicitud = 'SOL-000001'")))
        ' Restores CAPTURA. The route test expects "Estatus CAPTURA" on this request's label.
        Ejecuta("Update regrep.solicitudes Set estatus = 'CAPTURA' Where idsolicitud = 'SOL-000001'")
        ' Writes back the seed service time of delivery 2.
        Ejecuta("Update regrep.solicitudesentregas Set service = 20 Where idsolicitud = 'SOL-000001' And entrega = 2")
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub LasRutasDeLaSolicitudSalenEnUnaSalidaSoloUnaVez()
        ' Detaches the seed exit from SOL-000001 so the request has no exit and the first
        ' btnCrearSalida can create one. The Finally block links it back.
        Ejecuta("Update regrep.salidas Set idsolicitud = Null Where idsalida = 'SAL-000001'")
        Dim Mdi = Principal()
        Dim P As New Pantalla()
        Try
            P.Correr(Sub()
                         Mdi.MnuEntregas.PerformClick()
                         Dim F = Mdi.MdiChildren.OfType(Of frmEntregasPrincipal)().Single()
                         ' The routes page is read only after its tab is selected.
                         F.TabControl.SelectedTab = F.TabRutas
                         Dim Rutas = F.TabRutas.Controls.OfType(Of frmEntregasResultado)().Single()
                         ' The label text is compared exactly, including the two spaces before
                         ' "Estatus".
                         Assert.Equal("Solicitud SOL-000001  Estatus CAPTURA", Rutas.lblSolicitud.Text)
                         Assert.Equal(2, Rutas.dgvResultado.Rows.Count)
                         ' The second press must be refused because the first one already linked a
                         ' new exit to SOL-000001.
                         F.btnCrearSalida.PerformClick()
                         F.btnCrearSalida.PerformClick()
                     End Sub)
            ' The generated exit number is not known in advance, so it is read back through its
            ' link to the request.
            Dim Salida = CStr(RepartoConfiguracionTests.Valor("Select idsalida From regrep.salidas Where idsolicitud = 'SOL-000001'"))
            Assert.Equal({"Se creó la salida " & Salida & ".", "La solicitud SOL-000001 ya tiene salida."}, P.Mensajes)
            ' The request's two route rows became two invoice rows of the new exit.
            Assert.Equal(2, CInt(RepartoConfiguracionTests.Valor("Select Count(*) From regrep.salidasfacturas Where idsalida = '" & Salida & "'")))
            ' Invoice rows are deleted before their exit row.
            Ejecuta("Delete From regrep.salidasfacturas Where idsalida = '" & Salida & "'")
            Ejecuta("Delete From regrep.salidas Where idsalida = '" & Salida & "'")
        Finally
            Ejecuta("Update regrep.salidas Set idsolicitud = 'SOL-000001' Where idsalida = 'SAL-000001'")
            Mdi.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LasRecoleccionesDeUnVendedorSalenEnUnaSalida()
        Dim Mdi = Principal()
        ' The dialog step only confirms the exit with btnCrear.
        Dim P As New Pantalla(Paso(Sub(f) CType(f, frmEntregasVendedorSalida).btnCrear.PerformClick()))
        P.Correr(Sub()
                     Mdi.MnuEntregas.PerformClick()
                     Dim F = Mdi.MdiChildren.OfType(Of frmEntregasPrincipal)().Single()
                     F.TabControl.SelectedTab = F.TabEntregasVendedor
                     Dim Vendedor = F.TabEntregasVendedor.Controls.OfType(Of frmEntregasVendedor)().Single()
                     ' The seller tab lists the seller's two seeded pick-up folios.
                     Assert.Equal({"F-2001", "F-2002"}, Nombres(Vendedor.dgvEntregaVendedor, "DgvVendedorFolio"))
                     ' Pressed before any row is marked for pick-up, this is refused with "No se
                     ' ha seleccionado ningún movimiento".
                     F.btnCrearSalida.PerformClick()
                     ' Marks every row for pick-up. The exit then holds both invoices, as the
                     ' count of 2 below shows, even though only F-2001 is the selected row.
                     For Each Renglon As DataGridViewRow In Vendedor.dgvEntregaVendedor.Rows
                         Renglon.Cells("DgvVendedorRecoge").Value = True
                     Next
                     Selecciona(Vendedor.dgvEntregaVendedor, "DgvVendedorFolio", "F-2001")
                     F.btnCrearSalida.PerformClick()
                 End Sub)
        ' Creation links movement MOV-2001 to the new exit, so the exit number is read from that
        ' movement.
        Dim Salida = CStr(RepartoConfiguracionTests.Valor("Select idsalida From regrep.entregasvendedor Where movimiento = 'MOV-2001'"))
        Assert.Equal({"No se ha seleccionado ningún movimiento", "Se creó la salida " & Salida & "."}, P.Mensajes)
        ' Grouping by branch and seller yields one row joining branch, seller and invoice count,
        ' e.g. "MTY V01 2" for two invoices.
        Assert.Equal("MTY V01 2", CStr(RepartoConfiguracionTests.Valor("Select s.sucursal || ' ' || s.vendedor || ' ' || count(*) From regrep.salidas s Join regrep.salidasfacturas f On f.idsalida = s.idsalida Where s.idsalida = '" & Salida & "' Group By s.sucursal, s.vendedor")))
        ' Unlinks the movements first so the seed pick-ups are free for another run, then deletes
        ' the invoices and the exit.
        Ejecuta("Update regrep.entregasvendedor Set idsalida = Null Where idsalida = '" & Salida & "'")
        Ejecuta("Delete From regrep.salidasfacturas Where idsalida = '" & Salida & "'")
        Ejecuta("Delete From regrep.salidas Where idsalida = '" & Salida & "'")
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub UnaSalidaNuevaConDosFacturasSaleYRegresaConSuKilometraje()
        ' Takes REPARTO_CERRAR_SALIDA away from ROOT for this test. The Finally block grants it
        ' back even if an assertion fails.
        Ejecuta("Delete From dbo.gob_usuariospermisos Where id_usuario = 'ROOT' And tipopermiso = 'REPARTO_CERRAR_SALIDA'")
        Dim Mdi = Principal()
        Dim P As New Pantalla()
        ' Set inside the run once the exit is saved, so the Finally block can delete that exit.
        Dim Id As String = ""
        Try
            P.Correr(Sub()
                         Mdi.MnuSalidas.PerformClick()
                         Dim F = Mdi.MdiChildren.OfType(Of frmSalidasPrincipal)().Single()
                         F.btnNuevaSalida.PerformClick()
                         Dim Nueva = F.TabManual.Controls.OfType(Of frmSalidasNueva)().Single()
                         ' Pressed with the invoice box still empty, which gives "Capture el campo
                         ' FACTURA.", the first expected message.
                         Nueva.btnAgregarFactura.PerformClick()
                         For Each Factura In {"FAC-1001", "FAC-1002"}
                             Nueva.txtFactura.Text = Factura
                             Nueva.btnAgregarFactura.PerformClick()
                         Next
                         ' Employee 1702 is how the new exit is found right after saving, by
                         ' id_empleado.
                         Nueva.cbOperador.SelectedValue = "1702"
                         Nueva.btnGuardar.PerformClick()
                         Id = CStr(RepartoConfiguracionTests.Valor("Select idsalida From regrep.salidas Where id_empleado = '1702'"))

                         ' Goes back to the index and refreshes so the new exit is in the grid
                         ' before it is selected.
                         F.TabControl1.SelectedTab = F.TabIndice
                         F.btnRefrescar.PerformClick()
                         Selecciona(F.TabIndice.Controls.OfType(Of frmSalidasIndice)().Single().dgvSalidas, "idsalida", Id)
                         F.btnVerDetalle.PerformClick()
                         Dim D = DetalleDe(F)
                         Assert.Equal({"FAC-1001", "FAC-1002"}, Nombres(D.dgvFacturas, "DgvEntregaFolio"))
                         D.txtKmAntes.Text = "1500"
                         D.txtHoraInicio.Text = "08:15"
                         ' Marks the departure with a previous reading of 1500 km at 08:15.
                         F.btnMarcarSalidaOcurre.PerformClick()
                         ' A final reading of 1400 is below the previous 1500, so this return is
                         ' refused after the confirmation question. Retrying with 1620 succeeds,
                         ' which is why the question appears twice among the messages.
                         D.txtKmFinal.Text = "1400"
                         D.txtHoraRetorno.Text = "13:40"
                         F.btnMarcarSalidaRegreso.PerformClick()
                         D.txtKmFinal.Text = "1620"
                         F.btnMarcarSalidaRegreso.PerformClick()
                     End Sub)
            Assert.Equal({"Capture el campo FACTURA.", "Se guardó la salida " & Id & ".", "Se registró la salida " & Id & ".",
                          "¿Desea registrar el retorno de la salida?", "El kilometraje al regresar (1400) no puede ser menor al previo (1500).",
                          "¿Desea registrar el retorno de la salida?", "Se registró el retorno de la salida " & Id & "."}, P.Mensajes)
            ' The query returns a row only when both ocurresalida and ocurreretorno are true, so
            ' one value proves both flags. trim_scale drops trailing decimal zeros so the
            ' kilometres read as 1500 and 1620.
            Assert.Equal("1500 1620 08:15 13:40", CStr(RepartoConfiguracionTests.Valor("Select trim_scale(kmprevio) || ' ' || trim_scale(kmfinal) || ' ' || horasalida || ' ' || horallegada From regrep.salidas Where idsalida = '" & Id & "' And ocurresalida And ocurreretorno")))
        Finally
            ' Gives the permission back, then deletes the exit's invoices before the exit itself.
            Ejecuta("Insert Into dbo.gob_usuariospermisos (id_usuario, tipopermiso) Values ('ROOT', 'REPARTO_CERRAR_SALIDA')")
            Ejecuta("Delete From regrep.salidasfacturas Where idsalida = '" & Id & "'")
            Ejecuta("Delete From regrep.salidas Where idsalida = '" & Id & "'")
            Mdi.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnaFacturaDeUnaSalidaEnRutaSeReportaComoNoEntregada()
        ' Starts from the seed state, since an earlier test may have changed the exit.
        ReiniciaSalida()
        Dim Mdi = Principal()
        ' The first save, with an empty reason, is refused with "Capture el campo MOTIVO."; the
        ' second saves "Cliente cerrado".
        Dim Reporta = Paso(Sub(f)
                               Dim Problema = CType(f, frmFacturaReportarProblema)
                               Problema.btnGuardar.PerformClick()
                               Problema.txtMotivo.Text = "Cliente cerrado"
                               Problema.btnGuardar.PerformClick()
                           End Sub)
        Dim P As New Pantalla(Reporta)
        P.Correr(Sub()
                     Dim F = Detalle(Mdi, "SAL-000001")
                     Dim D = DetalleDe(F)
                     ' Pressed with no invoice row selected, which gives "Seleccione un renglón."
                     F.btnImposibleEntregar.PerformClick()
                     Selecciona(D.dgvFacturas, "DgvEntregaFolio", "FAC-1002")
                     ' With FAC-1002 selected but the exit not yet departed, this gives "La salida
                     ' aún no ha salido." The four expected messages show the reason dialog opens
                     ' only on the third press.
                     F.btnImposibleEntregar.PerformClick()
                     ' Marks the exit departed directly in the database in the middle of the run,
                     ' so the third press passes the departure check. ReiniciaSalida undoes this
                     ' afterwards.
                     Ejecuta("Update regrep.salidas Set ocurresalida = true, kmprevio = 100 Where idsalida = 'SAL-000001'")
                     F.btnImposibleEntregar.PerformClick()
                 End Sub)
        Assert.Equal({"Seleccione un renglón.", "La salida aún no ha salido.", "Capture el campo MOTIVO.",
                      "La factura FAC-1002 se reportó como no entregada."}, P.Mensajes)
        ' The noentregada condition means the reason is found only if the flag was also set.
        Assert.Equal("Cliente cerrado", CStr(RepartoConfiguracionTests.Valor("Select problema From regrep.salidasfacturas Where idsalida = 'SAL-000001' And factura = 'FAC-1002' And noentregada")))
        ReiniciaSalida()
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub SoloUnaFacturaEntregadaConRetrasoRecibeSuMotivo()
        ' A later exit holds FAC-1002 too, not late: the reason goes to SAL-000001, where it is.
        Ejecuta("Insert Into regrep.salidas (idsalida, id_empresa, sucursal, id_empleado, fechasalida) Values ('SAL-999999', 'EAGLE', 'MTY', '1701', CURRENT_DATE)")
        ' With FAC-1002 in two exits, the saved reason must go only to the row of the exit whose
        ' detail is open.
        Ejecuta("Insert Into regrep.salidasfacturas (idsalida, factura) Values ('SAL-999999', 'FAC-1002')")
        Dim Mdi = Principal()
        Dim P As New Pantalla(Paso(Sub(f)
                                       Dim Retardo = CType(f, frmSalidasIndicarMotivoRetardo)
                                       Retardo.txtMotivo.Text = "Tráfico en carretera"
                                       Retardo.btnGuardar.PerformClick()
                                   End Sub))
        P.Correr(Sub()
                     Dim F = Detalle(Mdi, "SAL-000001")
                     Dim D = DetalleDe(F)
                     ' FAC-1001 was not late, so the first press is refused and only the FAC-1002
                     ' press gets the reason dialog.
                     Selecciona(D.dgvFacturas, "DgvEntregaFolio", "FAC-1001")
                     F.btnMotivoRetardo.PerformClick()
                     Selecciona(D.dgvFacturas, "DgvEntregaFolio", "FAC-1002")
                     F.btnMotivoRetardo.PerformClick()
                 End Sub)
        Assert.Equal({"La factura no se entregó con retraso.", "Se guardó el motivo del retraso de la factura FAC-1002."}, P.Mensajes)
        ' string_agg joins every FAC-1002 row that has a reason. A single row gives "SAL-000001
        ' Tráfico en carretera"; a copy on SAL-999999 would append ",SAL-999999 …" and fail the
        ' assertion.
        Assert.Equal("SAL-000001 Tráfico en carretera", CStr(RepartoConfiguracionTests.Valor("Select string_agg(idsalida || ' ' || motivoretraso, ',') From regrep.salidasfacturas Where factura = 'FAC-1002' And motivoretraso <> ''")))
        ' Clears the reason, then removes the extra exit's invoice before the exit.
        Ejecuta("Update regrep.salidasfacturas Set motivoretraso = '' Where idsalida = 'SAL-000001'")
        Ejecuta("Delete From regrep.salidasfacturas Where idsalida = 'SAL-999999'")
        Ejecuta("Delete From regrep.salidas Where idsalida = 'SAL-999999'")
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub UnGastoDeViajeSeAgregaYSeQuitaDeLaSalida()
        ' Takes REPARTO_CERRAR_SALIDA away for this test; the Finally block grants it back.
        Ejecuta("Delete From dbo.gob_usuariospermisos Where id_usuario = 'ROOT' And tipopermiso = 'REPARTO_CERRAR_SALIDA'")
        Dim Mdi = Principal()
        ' The search dialog step selects request GTO-0002 and accepts it.
        Dim P As New Pantalla(Paso(Sub(f)
                                       Dim Busca = CType(f, frmBuscaGasto)
                                       Selecciona(Busca.dgvGastos, "idsolicitud", "GTO-0002")
                                       Busca.btnAceptar.PerformClick()
                                   End Sub))
        Try
            P.Correr(Sub()
                         Dim D = DetalleDe(Detalle(Mdi, "SAL-000001"))
                         D.btnBuscarGasto.PerformClick()
                         ' The search only fills the request box. The expense is added by
                         ' btnAnadirGasto next.
                         Assert.Equal("GTO-0002", D.txtIdSolicitud.Text)
                         D.btnAnadirGasto.PerformClick()
                         ' GTO-0009 does not exist, so it is refused and the grid is unchanged.
                         D.txtIdSolicitud.Text = "GTO-0009"
                         D.btnAnadirGasto.PerformClick()
                         D.txtIdSolicitud.Text = "GTO-0001"
                         D.btnAnadirGasto.PerformClick()
                         ' Rows keep the order they were added in, so row 1 is GTO-0001 and its
                         ' concept is read from there.
                         Assert.Equal({"GTO-0002", "GTO-0001"}, Nombres(D.dgvGastosViaje, "DgvGastosSolicitud"))
                         Assert.Equal("CASETAS MONTERREY-SALTILLO", CStr(D.dgvGastosViaje.Rows(1).Cells("DgvGastosConcepto").Value))
                         Selecciona(D.dgvGastosViaje, "DgvGastosSolicitud", "GTO-0002")
                         ' Removing the selected GTO-0002 leaves only GTO-0001.
                         D.btnEliminarGasto.PerformClick()
                         Assert.Equal({"GTO-0001"}, Nombres(D.dgvGastosViaje, "DgvGastosSolicitud"))
                     End Sub)
            ' Adding and removing show no message, so the only one is the refusal of GTO-0009.
            ' StartsWith allows text after the sentence.
            Assert.Equal(1, P.Mensajes.Count)
            Assert.StartsWith("La solicitud de gasto GTO-0009 no existe.", P.Mensajes(0))
        Finally
            Ejecuta("Insert Into dbo.gob_usuariospermisos (id_usuario, tipopermiso) Values ('ROOT', 'REPARTO_CERRAR_SALIDA')")
            Mdi.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnaSalidaQueRegresoSeReabreUnaVez()
        ReiniciaSalida()
        ' Marks the seed exit as departed and returned so it can be reopened.
        Ejecuta("Update regrep.salidas Set ocurresalida = true, ocurreretorno = true Where idsalida = 'SAL-000001'")
        Dim Mdi = Principal()
        Dim P As New Pantalla()
        P.Correr(Sub()
                     Mdi.MnuSalidas.PerformClick()
                     Dim F = Mdi.MdiChildren.OfType(Of frmSalidasPrincipal)().Single()
                     Selecciona(F.TabIndice.Controls.OfType(Of frmSalidasIndice)().Single().dgvSalidas, "idsalida", "SAL-000001")
                     ' The first reopen succeeds and clears ocurreretorno.
                     F.btnReabrirSalida.PerformClick()
                     ' The row is selected again before the second press, so its refusal ("no ha
                     ' regresado") comes from the exit's state rather than from a missing
                     ' selection.
                     Selecciona(F.TabIndice.Controls.OfType(Of frmSalidasIndice)().Single().dgvSalidas, "idsalida", "SAL-000001")
                     F.btnReabrirSalida.PerformClick()
                 End Sub)
        Assert.Equal({"Se reabrió la salida SAL-000001.", "La salida SAL-000001 no ha regresado."}, P.Mensajes)
        ' The return flag stays cleared after the refused second reopen.
        Assert.False(CBool(RepartoConfiguracionTests.Valor("Select ocurreretorno From regrep.salidas Where idsalida = 'SAL-000001'")))
        ReiniciaSalida()
        Mdi.Close()
    End Sub

    <Fact>
    Public Sub ElMapaDeUnaSalidaMuestraSusFacturasEnOrden()
        Ejecuta("Delete From dbo.gob_usuariospermisos Where id_usuario = 'ROOT' And tipopermiso = 'REPARTO_CERRAR_SALIDA'")
        Dim Mdi = Principal()
        ' Filled by the map dialog step from its point list. The step closes the map itself.
        Dim Puntos As New List(Of String)
        Dim P As New Pantalla(Paso(Sub(f)
                                       Puntos.AddRange(CType(f, frmMapa).lstPuntos.Items.Cast(Of String)())
                                       f.Close()
                                   End Sub))
        Try
            P.Correr(Sub() DetalleDe(Detalle(Mdi, "SAL-000001")).btnVerMapa.PerformClick())
            ' Points are numbered in the exit's invoice order, each with folio, client and
            ' coordinates to four decimals.
            Assert.Equal({"1. FAC-1001 CONSTRUCTORA REGIOMONTANA SA DE CV (25.6866, -100.3161)",
                          "2. FAC-1002 TRANSPORTES DEL BAJIO SA DE CV (25.7250, -100.2000)"}, Puntos)
        Finally
            Ejecuta("Insert Into dbo.gob_usuariospermisos (id_usuario, tipopermiso) Values ('ROOT', 'REPARTO_CERRAR_SALIDA')")
            Mdi.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnUsuarioSinEditarSalidasNoCreaNiModificaSalidas()
        ' Without EDITAR_SALIDAS, the create, modify and reopen buttons must be hidden while
        ' viewing the detail stays available. The Finally block grants the permission back.
        Ejecuta("Delete From dbo.gob_usuariospermisos Where id_usuario = 'ROOT' And tipopermiso = 'EDITAR_SALIDAS'")
        Dim Mdi = Principal()
        Try
            ' Opened outside a run, since the test only reads button visibility.
            Mdi.MnuSalidas.PerformClick()
            Dim F = Mdi.MdiChildren.OfType(Of frmSalidasPrincipal)().Single()
            Assert.False(F.btnNuevaSalida.Visible)
            Assert.False(F.btnModificar.Visible)
            Assert.False(F.btnReabrirSalida.Visible)
            Assert.True(F.btnVerDetalle.Visible)
        Finally
            Ejecuta("Insert Into dbo.gob_usuariospermisos (id_usuario, tipopermiso) Values ('ROOT', 'EDITAR_SALIDAS')")
            Mdi.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OtraEmpresaQueEagleNoAbreLaPlaneacionDeEntregas()
        Dim Mdi = Principal()
        Dim P As New Pantalla()
        Try
            ' Switches the global company before the menu click. The Finally block restores EAGLE
            ' so later tests can open the planning screen.
            Glb_Id_Empresa = "OTRA"
            P.Correr(Sub()
                         Mdi.MnuEntregas.PerformClick()
                         ' Lets pending window messages be processed inside the run before it
                         ' ends.
                         Application.DoEvents()
                     End Sub)
            Assert.Equal({"Esta opción solo está disponible para la empresa EAGLE."}, P.Mensajes)
            ' The refused menu leaves no planning window among the children.
            Assert.Empty(Mdi.MdiChildren.OfType(Of frmEntregasPrincipal)())
        Finally
            Glb_Id_Empresa = "EAGLE"
            Mdi.Close()
        End Try
    End Sub

End Class
