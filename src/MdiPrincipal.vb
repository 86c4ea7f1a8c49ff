Imports System.Data.SqlClient

''' <summary>
''' The main window: the current company (CboEmpresas) and the menu that opens every screen.
''' </summary>
Public Class MdiPrincipal

    ''' <summary>
    ''' Sets the title from the product name and the session user, then fills CboEmpresas.
    ''' ExecuteReader needs Glb_cnnServer to be open already, and it is the same connection Login
    ''' used.
    ''' </summary>
    Private Sub MdiPrincipal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = My.Application.Info.ProductName & " - " & Glb_Usuario
        ' Maximized (the designer's WindowState) needs a window manager under Mono: the window takes the screen's working area itself.
        Bounds = Screen.PrimaryScreen.WorkingArea
        ' Companies come in Id order, so the one with the lowest Id becomes the default company
        ' once the list is filled.
        Dim Cmd As New SqlCommand("Select Id_Empresa From Gob_Empresas Order By Id", Glb_cnnServer)
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            While Dr.Read()
                ' Ids are trimmed here and again when read back, so padding in the database never
                ' reaches Glb_Id_Empresa.
                CboEmpresas.Items.Add(Dr("Id_Empresa").ToString.Trim)
            End While
        End Using
        ' Setting SelectedIndex raises SelectedIndexChanged, which sets Glb_Id_Empresa and the
        ' company's data before any screen can be opened. With no rows, nothing is selected and
        ' Glb_Id_Empresa keeps its earlier value.
        If CboEmpresas.Items.Count > 0 Then CboEmpresas.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Each pick in the combo replaces the session's company and reloads its data through
    ''' DatosEmpresa.
    ''' </summary>
    Private Sub CboEmpresas_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboEmpresas.SelectedIndexChanged
        Glb_Id_Empresa = CboEmpresas.Text.Trim
        DatosEmpresa(Glb_Id_Empresa)
    End Sub

    ''' <summary>Opens a screen inside the main window.</summary>
    Private Sub Abrir(ByVal Forma As Form)
        ' MdiParent must be set before Show so the screen appears inside this window. Activate
        ' brings the screen forward when it is already open.
        Forma.MdiParent = Me
        Forma.Show()
        Forma.Activate()
    End Sub

    Private Sub MnuPartesContenidores_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPartesContenidores.Click
        ' Forms passed by type name are Visual Basic default instances: a second click shows the
        ' same window again, and only after it is closed does the next access create a new one.
        Abrir(PartesContenidores)
    End Sub

    Private Sub MnuTraspasosTodoTipoSuc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTraspasosTodoTipoSuc.Click
        Abrir(FrmTraspasosTodoTipoSuc)
    End Sub

    Private Sub MnuTraspasosSucursal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTraspasosSucursal.Click
        Abrir(FrmTraspasos)
    End Sub

    Private Sub MnuTraspasosEnviados_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTraspasosEnviados.Click
        Abrir(FrmTraspasosEnviados)
    End Sub

    Private Sub MnuTraspasosRecibidos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTraspasosRecibidos.Click
        Abrir(FrmTraspasosRecibidos)
    End Sub

    Private Sub MnuMovtosDiariosAlmacen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMovtosDiariosAlmacen.Click
        Abrir(frmMovtosDiariosAlmacen)
    End Sub

    Private Sub MnuConversionProductos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuConversionProductos.Click
        Abrir(FrmConversionProductos)
    End Sub

    Private Sub MnuArticulosConv_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuArticulosConv.Click
        Abrir(frmArticulosConv)
    End Sub

    Private Sub MnuSalidaCustodia_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalidaCustodia.Click
        Abrir(FrmSalidaCustodia)
    End Sub

    Private Sub MnuKardexPorArticulo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuKardexPorArticulo.Click
        Abrir(frmKardexPorArticulo)
    End Sub

    Private Sub MnuKardexPedimentoArticulo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuKardexPedimentoArticulo.Click
        Abrir(frmKardexPedimentoArticulo)
    End Sub

    Private Sub MnuOperPorEstructura_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOperPorEstructura.Click
        Abrir(frmOperPorEstructura)
    End Sub

    Private Sub MnuGasolinas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuGasolinas.Click
        Abrir(FrmGasolinas)
    End Sub

    Private Sub MnuSeguimientoPedidos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSeguimientoPedidos.Click
        Abrir(FrmSeguimiento_Pedidos)
    End Sub

    Private Sub MnuPedidosVtaBackOrder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPedidosVtaBackOrder.Click
        Abrir(frmPedidosVtaEnBackOrder)
    End Sub

    Private Sub MnuRecepcionPedidos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuRecepcionPedidos.Click
        Abrir(frmRececpionPedidos)
    End Sub

    Private Sub MnuEntradaPorAjuste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEntradaPorAjuste.Click
        Abrir(frmEntradaPorAjuste)
    End Sub

    Private Sub MnuDevolucionProveedor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDevolucionProveedor.Click
        Abrir(frmDevolucion_Proveedor)
    End Sub

    Private Sub MnuExistenciasvsObjetivo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuExistenciasvsObjetivo.Click
        Abrir(FrmExistenciasvsObjetivo)
    End Sub

    Private Sub MnuPedidosServicioTaller_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPedidosServicioTaller.Click
        Abrir(FrmPedidosServicioTaller)
    End Sub

    Private Sub MnuEntregaArtRegalo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEntregaArtRegalo.Click
        Abrir(FrmEntregaArtRegalo)
    End Sub

    Private Sub MnuActividadesUsuario_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuActividadesUsuario.Click
        Abrir(frmActividadesUsuario)
    End Sub

    ' The answer to one CRM activity opens for the folio asked here. It closes and disposes itself
    ' in its Load when that activity cannot be answered, so it is shown modeless and outside the MDI.
    Private Sub MnuResponderActividad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuResponderActividad.Click
        ' Cancel returns "", and IsNumeric("") is False, so cancelling, like any non-numeric text,
        ' opens nothing.
        Dim Folio As String = InputBox("Folio de la actividad:", "Responder una actividad").Trim
        If Not IsNumeric(Folio) Then Exit Sub
        Dim Respuesta As New frmResponderActividadCRM
        Respuesta.txtIdActividad.Text = Folio
        ' Shown with this window as owner, so it stays above the main window without being an MDI
        ' child.
        Respuesta.Show(Me)
    End Sub

    Private Sub MnuInvFisicos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuInvFisicos.Click
        Abrir(frmInvFisicos)
    End Sub

    Private Sub MnuConfiguracionReparto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuConfiguracionReparto.Click
        ' Unlike the default instances above, New makes a fresh window on every click, so several
        ' can be open at once.
        Abrir(New frmConfiguracionOpciones)
    End Sub

    Private Sub MnuEntregas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEntregas.Click
        Abrir(New frmEntregasPrincipal)
    End Sub

    Private Sub MnuSalidas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalidas.Click
        Abrir(New frmSalidasPrincipal)
    End Sub

    ' These two ask for their record here: the day's deliveries (Planeación de entregas) open only
    ' today's request, and there is no vehicles list yet. The delivery's configuration is a dialog.
    Private Sub MnuConfiguracionEntrega_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuConfiguracionEntrega.Click
        ' Cancel or an empty answer stops here before the delivery number is asked.
        Dim Solicitud As String = InputBox("Solicitud:", "Configuración de una entrega").Trim
        If Solicitud = "" Then Exit Sub
        ' The default "1" is offered. IsNumeric accepts decimals, and CInt then rounds them: "2.5"
        ' becomes 2 and "3.5" becomes 4.
        Dim Entrega As String = InputBox("Entrega:", "Configuración de una entrega", "1")
        If Not IsNumeric(Entrega) Then Exit Sub
        ' ShowDialog blocks until the dialog closes, and Using then disposes it, so nothing of it
        ' remains afterwards.
        Using Configuracion As New frmConfiguracionEntregas(CInt(Entrega), Solicitud)
            Configuracion.ShowDialog()
        End Using
    End Sub

    Private Sub MnuVehiculoRentaAbrir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehiculoRentaAbrir.Click
        ' 0 asks the detail for a new vehicle. A non-numeric answer, or cancel, opens nothing.
        Dim Id As String = InputBox("Id del vehículo (0: uno nuevo):", "Vehículo de renta", "0")
        If Not IsNumeric(Id) Then Exit Sub
        Dim Vehiculo As New frmVehiculosRentaDetalle(CInt(Id))
        ' Showing the form runs its Load. If that throws, the half-built form is disposed and only
        ' the message is shown.
        Try
            Abrir(Vehiculo)
        Catch ex As Exception
            Vehiculo.Dispose()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Vehículo de renta")
        End Try
    End Sub

    ' The vehicle detail is a borderless form with no buttons for these: the screen that hosts it
    ' calls them. Until a vehicles screen exists, this menu does it for the open vehicle.
    Private Sub MnuVehiculoRentaAccion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuVehiculoRentaGuardar.Click, MnuVehiculoRentaActivar.Click, MnuVehiculoRentaDesactivar.Click, MnuVehiculoRentaCerrar.Click
        ' Only the active MDI child is used. When it is not a vehicle detail, for example the
        ' articles screen, each of these items does nothing.
        Dim Vehiculo As frmVehiculosRentaDetalle = TryCast(ActiveMdiChild, frmVehiculosRentaDetalle)
        If Vehiculo Is Nothing Then Exit Sub
        ' One handler serves four items. sender is exactly one of them, so only one of these lines
        ' runs.
        If sender Is MnuVehiculoRentaGuardar Then Vehiculo.Guardar()
        If sender Is MnuVehiculoRentaActivar Then Vehiculo.ActivarVehiculo()
        If sender Is MnuVehiculoRentaDesactivar Then Vehiculo.DesactivarVehiculo()
        If sender Is MnuVehiculoRentaCerrar Then Vehiculo.Close()
    End Sub

    Private Sub MnuOrdenesReparto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOrdenesReparto.Click
        Abrir(frmOrdenReparto)
    End Sub

    Private Sub MnuPeriodosEntrega_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPeriodosEntrega.Click
        Abrir(frmReportePeriodosEntrega)
    End Sub

    Private Sub MnuArticulos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuArticulos.Click
        Abrir(frmArticulos)
    End Sub

    Private Sub MnuArticulosSinInv_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuArticulosSinInv.Click
        Abrir(frmArticulosSinInv)
    End Sub

    Private Sub MnuMarcas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMarcas.Click
        Abrir(FrmMarcas)
    End Sub

    ''' <summary>
    ''' Closing the main form ends the program, because the application's ShutdownStyle is
    ''' AfterMainFormCloses.
    ''' </summary>
    Private Sub MnuSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalir.Click
        Close()
    End Sub

End Class
