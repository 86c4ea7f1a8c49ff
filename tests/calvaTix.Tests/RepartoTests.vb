Imports System.Data.SqlClient
Imports System.Reflection
Imports calvaTix.RegistroReparto.Reporte

''' <summary>
''' Deliveries: the delivery orders (frmOrdenReparto), the delivery-period report
''' (frmReportePeriodosEntrega) and the delivery report procedures (RegistroRepartoConexiones).
''' </summary>
<Collection("Pantallas")>
Public Class RepartoTests

    ' ---- the way in: login, the main window and its menu ----

    Private Shared Principal As MdiPrincipal

    ''' <summary>
    ''' Abrir logs in only when the current user is not ROOT or the shared main window is missing or
    ''' disposed, so later calls reuse Principal. Each call then selects EAGLE, clicks the menu item
    ''' picked by the lambda and returns the open form with that name. OpenForms returns Nothing
    ''' when the menu opened no such form.
    ''' </summary>
    Private Shared Function Abrir(ByVal Menu As Func(Of MdiPrincipal, ToolStripMenuItem), ByVal Nombre As String) As Form
        If Glb_Usuario <> "ROOT" OrElse Principal Is Nothing OrElse Principal.IsDisposed Then
            ' The login step fills the user and password and clicks verify. P.Correr then runs
            ' Acceder, which must return True before the main window is built.
            Dim P As New Pantalla(Sub(f)
                                      Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = "ROOT"
                                      Pantalla.Control(Of TextBox)(f, "txtPassword").Text = "A"
                                      Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
                                  End Sub)
            P.Correr(Sub() Assert.True(Global.calvaTix.My.MyApplication.Acceder()))
            ' The main window is created only after a successful Acceder and kept in the shared
            ' field, so the next Abrir call finds it open and skips the login.
            Principal = New MdiPrincipal
            Principal.Show()
        End If
        ' Set on every call, after the login branch, so the menu's screen opens with EAGLE as the
        ' company on both paths.
        Glb_Id_Empresa = "EAGLE"
        Menu(Principal).PerformClick()
        Return Application.OpenForms(Nombre)
    End Function

    ''' <summary>
    ''' This is a short alias for Pantalla.Control, used throughout to reach a named control of a
    ''' form.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal Nombre As String) As T
        Return Pantalla.Control(Of T)(f, Nombre)
    End Function

    ''' <summary>A click on a cell of a grid, as the user's (the grid raises its cell events).</summary>
    Private Shared Sub ClicCelda(ByVal Grid As DataGridView, ByVal Columna As String, ByVal Fila As Integer, ByVal Evento As String)
        ' Setting CurrentCell first makes the clicked row the grid's current one, as a real click
        ' would, before the form's handler reads it.
        Grid.CurrentCell = Grid.Rows(Fila).Cells(Columna)
        ' The column index comes from the column's name, so the tests name columns and never
        ' positions.
        Dim Args As New DataGridViewCellEventArgs(Grid.Columns(Columna).Index, Fila)
        ' Reflection calls the grid's protected method named by Evento (for example
        ' "OnCellContentClick"), which raises the matching public event, so the form's own
        ' handlers run. A wrong name makes GetMethod return Nothing, and the Invoke then fails.
        GetType(DataGridView).GetMethod(Evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid, {Args})
    End Sub

    ''' <summary>A new window next time for the dialogs that the screen opens by their default instance (Pantalla drives each window once).</summary>
    Private Shared Sub NuevosDialogos()
        ' Setting a My.Forms default instance to Nothing makes its next use build a fresh form.
        ' The tests call this right after the click that showed the dialog, so the following click
        ' gets a new window.
        Global.calvaTix.My.MyProject.Forms.frmSelFacturasPendEntrega = Nothing
        Global.calvaTix.My.MyProject.Forms.frmCapturaKm = Nothing
    End Sub

    ''' <summary>
    ''' This finds the first row whose cell, trimmed, equals Valor. First throws when no row
    ''' matches, which fails the test at that point.
    ''' </summary>
    Private Shared Function FilaDe(ByVal Grid As DataGridView, ByVal Columna As String, ByVal Valor As String) As Integer
        Return Grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(Columna).Value).Trim = Valor).Index
    End Function

    Private Shared Function Valor(ByVal Sql As String, ByVal ParamArray Parametros() As Object) As Object
        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer)
        For i As Integer = 0 To Parametros.Length - 1
            Cmd.Parameters.AddWithValue("@p" & i, Parametros(i))
        Next
        Return Cmd.ExecuteScalar()
    End Function

    ''' <summary>A new invoice of EAGLE at GDL dated now, pending delivery; gives its movement.</summary>
    Private Shared Function NuevaFactura(ByVal Cliente As String) As String
        ' The movement is "T" followed by the first 8 uppercase hex digits of a new Guid, 9
        ' characters in all, so each test gets invoices no other run has used.
        Dim Movimiento As String = "T" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        ' @p0 fills both Movimiento and Folio, and @p1 fills the client id and the NomFac suffix.
        ' Fecha is GetDate(), so these invoices never fall in the previous-month ranges used by
        ' the period tests below.
        Valor("Insert Into Facturas (Id_Empresa, Movimiento, Id_Sucursal, Fecha, Id_Cliente, NomFac, SerieFiscal, Folio, Renglones, Articulos, Total)" &
              " Values ('EAGLE', @p0, 'GDL', GetDate(), @p1, 'CLIENTE ' + @p1, 'T', @p0, 1, 5, 116)", Movimiento, Cliente)
        Return Movimiento
    End Function

    ''' <summary>The step that picks an invoice in frmSelFacturasPendEntrega (and notes whether it was listed).</summary>
    Private Shared Function EligeFactura(ByVal Movimiento As String, Optional ByVal Listadas As List(Of String) = Nothing) As Action(Of Form)
        ' The step runs inside the dialog that Pantalla drives. When Listadas is given, every
        ' listed Movimiento is recorded before the choice, so a test can check what the dialog
        ' offered.
        Return Sub(f)
                   Dim Grid As DataGridView = Ctl(Of DataGridView)(f, "Grid")
                   Dim Filas = Grid.Rows.Cast(Of DataGridViewRow)
                   If Listadas IsNot Nothing Then Listadas.AddRange(Filas.Select(Function(r) CStr(r.Cells("Movimiento").Value)))
                   ' The comparison is exact, with no Trim, so the movement must match the grid's
                   ' value as stored.
                   Dim Fila = Filas.FirstOrDefault(Function(r) CStr(r.Cells("Movimiento").Value) = Movimiento)
                   ' If the invoice is not listed, the step cancels, so the dialog closes and the
                   ' order gets no invoice from this pick.
                   If Fila Is Nothing Then
                       Ctl(Of Button)(f, "CmdCancelar").PerformClick()
                   Else
                       ' The current row decides which invoice Aceptar returns.
                       Grid.CurrentCell = Fila.Cells(0)
                       Ctl(Of Button)(f, "CmdAceptar").PerformClick()
                   End If
               End Sub
    End Function

    ''' <summary>The step that captures a mileage in frmCapturaKm (cancelled when it is refused).</summary>
    Private Shared Function CapturaKm(ByVal Km As String) As Action(Of Form)
        ' If the dialog is still visible after Aceptar, the form refused the value. Cancel then
        ' closes it, so the run goes on and the refusal stays in the messages.
        Return Sub(k)
                   Ctl(Of TextBox)(k, "txtKm").Text = Km
                   Ctl(Of Button)(k, "CmdAceptar").PerformClick()
                   If k.Visible Then Ctl(Of Button)(k, "CmdCancelar").PerformClick()
               End Sub
    End Function

    ''' <summary>New order of GDL with the given invoices, through the screen; gives its number.</summary>
    Private Shared Function NuevaOrden(ByVal f As Form, ByVal P As Pantalla, ByVal ParamArray Facturas() As String) As String
        ' The first Aceptar saves the header (branch GDL, driver R02) and creates the order. Each
        ' invoice then opens the selection dialog and is added, and the last Aceptar saves the
        ' order as a modification. P needs one EligeFactura step per invoice, in the same order.
        ' With no invoices, only the header is saved.
        P.Correr(Sub()
                     Ctl(Of Button)(f, "cmdNuevo").PerformClick()
                     Ctl(Of ComboBox)(f, "cboSucursal").Text = "GDL"
                     Ctl(Of ComboBox)(f, "cboRepartidor").SelectedValue = "R02"
                     Ctl(Of Button)(f, "CmdAceptar").PerformClick()
                     For Each Factura As String In Facturas
                         Ctl(Of Button)(f, "btnSelFactura").PerformClick()
                         ' This comes after the dialog closed and before the next btnSelFactura,
                         ' so each invoice is picked in a new frmSelFacturasPendEntrega.
                         NuevosDialogos()
                         Ctl(Of Button)(f, "BtnAgregarMO").PerformClick()
                     Next
                     Ctl(Of Button)(f, "CmdAceptar").PerformClick()
                 End Sub)
        ' The order number is read from the screen once P.Correr has finished.
        Return Ctl(Of TextBox)(f, "txtOrden").Text
    End Function

    ' ---- delivery orders ----

    <Fact>
    Public Sub UnaOrdenConDosFacturasCambiaDeEstatusCapturaKmYSeImprime()
        Dim A As String = NuevaFactura("000001"), B As String = NuevaFactura("000002")
        Dim f As Form = Abrir(Function(m) m.MnuOrdenesReparto, "frmOrdenReparto")
        ' The steps are used in order: the first dialog picks A and the second picks B.
        Dim P As New Pantalla(EligeFactura(A), EligeFactura(B))
        Dim Orden As String = NuevaOrden(f, P, A, B)
        ' The first message comes from creation on the first Aceptar. The confirm and success
        ' messages come from the modification on the final Aceptar.
        Assert.Equal({"El Registro " & Orden & "   Ha Sido Generado Correctamente", "Deseas Modificar la Orden de Reparto : " & Orden & "    ?",
                      "La Orden de Reparto  " & Orden & "  ha sido modificada Correctamente"}, P.Mensajes)
        Assert.Equal(2, CInt(Valor("Select Count(*) From Alm_OrdenesRepartoDet Where Orden = @p0 And Movimiento In (@p1, @p2)", Orden, A, B)))
        ' The vehicle is never set in NuevaOrden. The stored V-002 is expected with driver R02.
        Assert.Equal("V-002 R02", Valor("Select Id_Vehiculo + ' ' + Id_Repartidor From Alm_OrdenesReparto Where Orden = @p0", Orden))

        ' The list shows it with its next action; the action, then the km out and in, from the grid.
        Dim Grid As DataGridView = Ctl(Of DataGridView)(f, "GridGral")
        ' The row is found by order number rather than by position, and it is looked up again
        ' after each action.
        Dim Fila As Integer = FilaDe(Grid, "ColOrden", Orden)
        ' A new order is in CAPTURA and offers "ENVIAR A REPARTO" as its action. The header's
        ' Renglones counts the two invoices.
        Assert.Equal({"ENVIAR A REPARTO", "CAPTURA", "2"}, {Grid.Rows(Fila).Cells("ColAccion").Value, Grid.Rows(Fila).Cells("ColEstatus").Value, CStr(Valor("Select Renglones From Alm_OrdenesReparto Where Orden = @p0", Orden))})
        ' The two steps answer the two km dialogs in order: 15200 out, then 15340 in. The in value
        ' is not below the out value, so both are accepted.
        P = New Pantalla(CapturaKm("15200"), CapturaKm("15340"))
        ' The action click sends the order out. The km-out and km-in clicks each open
        ' frmCapturaKm, and NuevosDialogos after each one lets the next click show a fresh dialog.
        P.Correr(Sub()
                     ClicCelda(Grid, "ColAccion", FilaDe(Grid, "ColOrden", Orden), "OnCellContentClick")
                     ClicCelda(Grid, "ColKm_Salida", FilaDe(Grid, "ColOrden", Orden), "OnCellContentClick")
                     NuevosDialogos()
                     ClicCelda(Grid, "ColKm_Regreso", FilaDe(Grid, "ColOrden", Orden), "OnCellContentClick")
                     NuevosDialogos()
                 End Sub)
        Fila = FilaDe(Grid, "ColOrden", Orden)
        ' After going out, the order is in TRANSITO, its next action is FINALIZAR, and the grid
        ' shows both captured readings.
        Assert.Equal({"FINALIZAR", "TRANSITO", "15200", "15340"}, {Grid.Rows(Fila).Cells("ColAccion").Value, Grid.Rows(Fila).Cells("ColEstatus").Value,
                                                                   CStr(Grid.Rows(Fila).Cells("ColKm_Salida").Value), CStr(Grid.Rows(Fila).Cells("ColKm_Regreso").Value)})

        ' Printed: the report gets one row per invoice and the company's name.
        Grid.CurrentCell = Grid.Rows(Fila).Cells("ColOrden")
        P = New Pantalla()
        P.Correr(Sub() Ctl(Of Button)(f, "CmdReporteDetallado").PerformClick())
        ' The viewer just opened is the last FrmReporte among the open forms.
        Dim Visor As Form = Application.OpenForms.Cast(Of Form).Last(Function(x) TypeOf x Is FrmReporte)
        Dim Datos As DataGridView = Ctl(Of DataGridView)(Visor, "GridDatos")
        ' Both sides are sorted, so the report's row order does not matter. It must hold exactly A
        ' and B.
        Assert.Equal({A, B}.OrderBy(Function(m) m).ToArray, Datos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("movimiento").Value)).OrderBy(Function(m) m).ToArray)
        Assert.Equal("Reporte: OrdenReparto_.rpt", Ctl(Of Label)(Visor, "LblReporte").Text)
        Visor.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub UnaFacturaQueYaEstaEnOtraOrdenSeRechazaYLaCanceladaLaLibera()
        ' Two fresh invoices are created: A goes into a first order, and the test then tries to
        ' add it to a second.
        Dim A As String = NuevaFactura("000001"), B As String = NuevaFactura("000002")
        Dim f As Form = Abrir(Function(m) m.MnuOrdenesReparto, "frmOrdenReparto")
        ' One EligeFactura step is given for the single invoice A.
        Dim Primera As String = NuevaOrden(f, New Pantalla(EligeFactura(A)), A)

        ' The pending invoices no longer list A; put in by hand, the order refuses it.
        Dim Listadas As New List(Of String)
        ' Listadas records what the dialog listed while the second order picks B.
        Dim P As New Pantalla(EligeFactura(B, Listadas))
        Dim Segunda As String = NuevaOrden(f, P, B)
        ' A is already in Primera, so the pending list leaves it out.
        Assert.DoesNotContain(A, Listadas)
        Assert.Contains(B, Listadas)
        ' A is typed into the second order by hand, with 1 row and a total of 116 as in
        ' NuevaFactura's insert. CmdCancela leaves edit mode after the refused Aceptar.
        P = New Pantalla()
        P.Correr(Sub()
                     Dim Grid As DataGridView = Ctl(Of DataGridView)(f, "GridGral")
                     Grid.CurrentCell = Grid.Rows(FilaDe(Grid, "ColOrden", Segunda)).Cells("ColOrden")
                     Ctl(Of Button)(f, "cmdModificar").PerformClick()
                     Ctl(Of TextBox)(f, "txtMovimiento").Text = A
                     Ctl(Of TextBox)(f, "txtRenglonesFact").Text = "1"
                     Ctl(Of TextBox)(f, "txtTotal").Text = "116"
                     Ctl(Of Button)(f, "BtnAgregarMO").PerformClick()
                     Ctl(Of Button)(f, "CmdAceptar").PerformClick()
                     Ctl(Of Button)(f, "CmdCancela").PerformClick()
                 End Sub)
        Assert.Equal("El registro no se actualizo verifique informacion  ", P.Mensajes.Last)
        ' A's detail row still belongs to the first order.
        Assert.Equal(Primera, Valor("Select Orden From Alm_OrdenesRepartoDet Where Movimiento = @p0", A))

        ' Cancelled (once: a second time is refused), the first order frees A.
        P = New Pantalla()
        ' Cancelling twice shows both paths. The first cancel succeeds, and the second is refused
        ' with the message checked below.
        P.Correr(Sub()
                     Dim Grid As DataGridView = Ctl(Of DataGridView)(f, "GridGral")
                     Grid.CurrentCell = Grid.Rows(FilaDe(Grid, "ColOrden", Primera)).Cells("ColOrden")
                     Ctl(Of Button)(f, "cmdEliminar").PerformClick()
                     Grid.CurrentCell = Grid.Rows(FilaDe(Grid, "ColOrden", Primera)).Cells("ColOrden")
                     Ctl(Of Button)(f, "cmdEliminar").PerformClick()
                 End Sub)
        Assert.Equal("La Requisicion ya ha sido  CANCELADA ", P.Mensajes.Last)
        Assert.Equal("CANCELADO", Valor("Select Estatus From Alm_OrdenesReparto Where Orden = @p0", Primera))
        Listadas.Clear()
        ' The empty movement is used only to record the listing. If no listed row has an empty
        ' Movimiento, the step then cancels.
        P = New Pantalla(EligeFactura("", Listadas))
        P.Correr(Sub()
                     ' The dialog is opened directly, outside the order screen, with GDL as its
                     ' default branch.
                     Dim Dialogo As New frmSelFacturasPendEntrega
                     Dialogo.txtSucursalDefault.Text = "GDL"
                     Dialogo.ShowDialog()
                 End Sub)
        f.Close()
        ' After the cancellation, A is pending again and is listed.
        Assert.Contains(A, Listadas)
    End Sub

    <Fact>
    Public Sub LaOrdenPideLaFacturaElKmDeRegresoNoBajaDelDeSalidaYSoloSeModificaEnCapturaOTransito()
        ' This order is created with no invoices, so only its header exists.
        Dim f As Form = Abrir(Function(m) m.MnuOrdenesReparto, "frmOrdenReparto")
        Dim P As New Pantalla()
        Dim Orden As String = NuevaOrden(f, P)
        Dim Grid As DataGridView = Ctl(Of DataGridView)(f, "GridGral")
        P = New Pantalla()
        ' Adding with no invoice filled in gives the message below, and CmdCancela then leaves
        ' edit mode.
        P.Correr(Sub()
                     Grid.CurrentCell = Grid.Rows(FilaDe(Grid, "ColOrden", Orden)).Cells("ColOrden")
                     Ctl(Of Button)(f, "cmdModificar").PerformClick()
                     Ctl(Of Button)(f, "BtnAgregarMO").PerformClick()
                     Ctl(Of Button)(f, "CmdCancela").PerformClick()
                 End Sub)
        Assert.Equal({"La Orden de Reparto no ha sido especificada, Verifica la informacion"}, P.Mensajes)

        ' With no invoice it cannot go out; its km in below the km out is refused.
        P = New Pantalla(CapturaKm("800"), CapturaKm("799"))
        P.Correr(Sub()
                     ' Sending out asks for confirmation and then fails, because the order has no
                     ' invoices, so the status stays CAPTURA. Km out 800 is saved. Km in 799 is
                     ' refused, and CapturaKm's cancel closes that dialog.
                     ClicCelda(Grid, "ColAccion", FilaDe(Grid, "ColOrden", Orden), "OnCellContentClick")
                     ClicCelda(Grid, "ColKm_Salida", FilaDe(Grid, "ColOrden", Orden), "OnCellContentClick")
                     NuevosDialogos()
                     ClicCelda(Grid, "ColKm_Regreso", FilaDe(Grid, "ColOrden", Orden), "OnCellContentClick")
                     NuevosDialogos()
                 End Sub)
        Assert.Equal({"¿Deseas ENVIAR A REPARTO  la Orden de Reparto " & Orden & "? ", "No se ha podido actualizar correctamente el estatus del Registro",
                      "El Kilometraje al Regresar no puede ser menor al de Salida (800)"}, P.Mensajes)
        ' The refused km in leaves Km_Regreso without a value. DBNull.ToString gives "", which is
        ' the value expected here.
        Assert.Equal({"CAPTURA", "800", ""}, {Valor("Select Estatus From Alm_OrdenesReparto Where Orden = @p0", Orden).ToString,
                                              Valor("Select Km_Salida From Alm_OrdenesReparto Where Orden = @p0", Orden).ToString,
                                              Valor("Select Km_Regreso From Alm_OrdenesReparto Where Orden = @p0", Orden).ToString})

        ' Cancelled, it can no longer be modified.
        P = New Pantalla()
        ' After the cancel, Modificar finds the order outside CAPTURA and refuses it.
        P.Correr(Sub()
                     Grid.CurrentCell = Grid.Rows(FilaDe(Grid, "ColOrden", Orden)).Cells("ColOrden")
                     Ctl(Of Button)(f, "cmdEliminar").PerformClick()
                     Grid.CurrentCell = Grid.Rows(FilaDe(Grid, "ColOrden", Orden)).Cells("ColOrden")
                     Ctl(Of Button)(f, "cmdModificar").PerformClick()
                 End Sub)
        Assert.Equal("El Registro Seleccionado : " & Orden & " No Presenta un Estatus de Captura, no es Posible Modificarlo", P.Mensajes.Last)
        f.Close()
    End Sub

    ' ---- the delivery-period report ----

    Private Shared ReadOnly MesAnterior As Date = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(-1)

    <Fact>
    Public Sub ElReporteDePeriodosDeDosZonasBajaASucursalYFacturas()
        ' The range runs from the first day of the previous month to the day before the current
        ' month's first day. The expected counts come only from data already dated in that month.
        Dim f As Form = Abrir(Function(m) m.MnuPeriodosEntrega, "frmReportePeriodosEntrega")
        Dim P As New Pantalla()
        P.Correr(Sub()
                     Ctl(Of DateTimePicker)(f, "dtFechaInicio").Value = MesAnterior
                     Ctl(Of DateTimePicker)(f, "dtFechaFin").Value = MesAnterior.AddMonths(1).AddDays(-1)
                     Ctl(Of CheckBox)(f, "ChkRegiones").Checked = True
                     Ctl(Of CheckBox)(f, "ChkZonas").Checked = True
                     ' The bound branch list starts with its first branch selected: every branch is asked for.
                     Ctl(Of CheckBox)(f, "ChkSucursales").Checked = True
                     Ctl(Of Button)(f, "btnBuscar").PerformClick()
                 End Sub)
        ' An empty message list means the search found data and raised no error.
        Assert.Empty(P.Mensajes)
        Dim Zonas As DataGridView = Ctl(Of DataGridView)(f, "dgvZonas")
        ' This joins every cell of a row with spaces, so a whole row is compared as one string.
        Dim Fila = Function(g As DataGridView, i As Integer) String.Join(" ", g.Rows(i).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))
        Assert.Equal({"ZNE NORESTE 3 2 1 2 0 1", "ZOC OCCIDENTE 2 1 1 0 1 1"}, {Fila(Zonas, 0), Fila(Zonas, 1)})
        ' The total of 5 invoices is the two zones' first counts added together: 3 + 2.
        Assert.Equal({"5 facturas", "NORESTE", "ZNE"}, {Ctl(Of Label)(f, "lblZonaEntregaTotal").Text, Ctl(Of Label)(f, "lblZonaMenosRetardo").Text, Zonas.Rows(0).Cells(0).Value.ToString})

        ' Drill-down: the zone's branches, then the branch's invoices; Anterior goes back.
        P.Correr(Sub() ClicCelda(Zonas, "DgvZonasIdZona", 1, "OnCellDoubleClick"))
        Dim Sucursales As DataGridView = Ctl(Of DataGridView)(f, "dgvSucursales")
        Assert.Equal("TabSucursales", Ctl(Of TabControl)(f, "SSTab").SelectedTab.Name)
        Assert.Equal("GDL 2 1 1 0 1 1", Fila(Sucursales, 0))
        ' Double-clicking branch GDL fills the invoice history for that branch.
        P.Correr(Sub() ClicCelda(Sucursales, "DgvSucursalesIdSucursal", 0, "OnCellDoubleClick"))
        Dim Facturas As DataGridView = Ctl(Of DataGridView)(f, "dgvHistoricoSucursal")
        Assert.Equal({"50003", "50004"}, Facturas.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("DgvDetalleSucMovimiento").Value)).ToArray)
        Assert.Equal({"ENTREGADA", "SIN ORDEN"}, Facturas.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("DgvDetalleSucEstado").Value)).ToArray)
        Assert.Equal({"2 facturas", "0 facturas", "1 facturas"}, {Ctl(Of Label)(f, "lblDetalleEntregasSucursal").Text, Ctl(Of Label)(f, "lblEntregadasTiempo").Text, Ctl(Of Label)(f, "lblEntregadasRetardo").Text})
        ' Anterior steps back from the invoices to the branches tab.
        Ctl(Of Button)(f, "btnAnterior").PerformClick()
        Assert.Equal("TabSucursales", Ctl(Of TabControl)(f, "SSTab").SelectedTab.Name)
        f.Close()
    End Sub

    <Fact>
    Public Sub ElReporteDePeriodosRechazaFechasInvertidasYAvisaSiNoHayFacturas()
        ' The first search has the start date five days after the end date. The second search uses
        ' a valid range that holds no invoices.
        Dim f As Form = Abrir(Function(m) m.MnuPeriodosEntrega, "frmReportePeriodosEntrega")
        Dim P As New Pantalla()
        P.Correr(Sub()
                     Ctl(Of DateTimePicker)(f, "dtFechaInicio").Value = MesAnterior.AddDays(5)
                     Ctl(Of DateTimePicker)(f, "dtFechaFin").Value = MesAnterior
                     Ctl(Of Button)(f, "btnBuscar").PerformClick()
                     Ctl(Of DateTimePicker)(f, "dtFechaInicio").Value = New Date(2001, 1, 1)
                     Ctl(Of DateTimePicker)(f, "dtFechaFin").Value = New Date(2001, 1, 31)
                     Ctl(Of Button)(f, "btnBuscar").PerformClick()
                 End Sub)
        ' Each search yields one message, and neither fills the zones grid.
        Assert.Equal({"Error: Verifique las fechas", "No se ha encontrado información con los filtros especificados"}, P.Mensajes)
        Assert.Equal(0, Ctl(Of DataGridView)(f, "dgvZonas").Rows.Count)
        f.Close()
    End Sub

    ' ---- RegistroRepartoConexiones: the four report procedures ----

    Private Shared Function Tabla(ByVal ParamArray Valores() As String) As DataTable
        ' This builds a filter list with one string column, VAL, and one row per value. With no
        ' values it returns an empty table, which the report calls receive as an empty filter.
        Dim Dt As New DataTable
        Dt.Columns.Add("VAL", GetType(String))
        For Each v As String In Valores
            Dt.Rows.Add(v)
        Next
        Return Dt
    End Function

    <Fact>
    Public Sub LosCostosDeRepartoSeCalculanPorSalidaYPorZona()
        ' The report procedures are called directly, without any screen.
        Dim Reportes As New RegistroRepartoConexiones
        Dim Fin As Date = MesAnterior.AddMonths(1).AddDays(-1)
        ' Level 3 gives one row per delivery trip for the previous month, with all three filters
        ' empty.
        Dim Salidas As List(Of ReporteRepartoDisplay) = Reportes.ObtenDatos(3, Tabla(), Tabla(), Tabla(), "EAGLE", MesAnterior, Fin)
        Assert.Equal({"OR900001", "OR900002"}, Salidas.Select(Function(s) s.IdSalida).ToArray)
        Dim S1 As ReporteRepartoDisplay = Salidas(0)
        ' The costs are derived from the totals: 1300 / 15 ≈ 86.67 per unit and 1300 / 80 = 16.25
        ' per km.
        Assert.Equal({1300D, 15D, 80D, 1300D / 15D, 1300D / 80D, 15D}, {S1.TotalGasto, S1.UnidadesEntregadas, S1.KmRecorridos, S1.CostoPorUnidad, S1.CostoPorKm, S1.UnidadesEagle})

        ' Level 1, filtered by region NTE, returns a single zone, ZNE.
        Dim Zona As DataTable = Reportes.ObtenDatosDataSet(1, Tabla("NTE"), Tabla(), Tabla(), "EAGLE", MesAnterior, Fin).Tables(0)
        ' The money columns come back with two decimals, as joined here.
        Assert.Equal("ZNE 800.00 400.00 80", String.Join(" ", Zona.Rows(0)("idZona"), Zona.Rows(0)("totalGasolina"), Zona.Rows(0)("totalSalarios"), Zona.Rows(0)("totalDistanciaRecorrida")))
        Assert.Equal(1, Zona.Rows.Count)

        ' Level 2, limited to zone ZOC, gives branch GDL with its totals.
        Dim Sucursal As DataTable = Reportes.ReporteCostosCorregido(MesAnterior, Fin, 2, Tabla(), Tabla(), "ZOC").Tables(0)
        Assert.Equal("GDL 1200.00 120 8", String.Join(" ", Sucursal.Rows(0)("sucursal"), Sucursal.Rows(0)("totalGasolina"), Sucursal.Rows(0)("totalDistanciaRecorrida"), Sucursal.Rows(0)("totalEntregadas")))
    End Sub

    <Fact>
    Public Sub LasEntregasATiempoSeCuentanPorZonaSucursalYFactura()
        Dim Reportes As New RegistroRepartoConexiones
        Dim Fin As Date = MesAnterior.AddMonths(1).AddDays(-1)
        ' Level 1, filtered to zones ZNE and ZOC, counts invoices per zone as total, on time and
        ' late.
        Dim Zonas As DataTable = Reportes.ObtenDatosPeriodo(1, Tabla(), Tabla("ZNE", "ZOC"), Tabla(), "EAGLE", MesAnterior, Fin).Tables(0)
        Assert.Equal({"ZNE 3 2 0", "ZOC 2 0 1"}, Zonas.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r("idZona"), r("totalFacturas"), r("entregadaTiempo"), r("entregadaRetraso"))).ToArray)

        ' Level 3, with branch MTY as the last argument, lists that branch's invoices one per row.
        Dim Facturas As DataTable = Reportes.ObtenDatosPeriodo(3, Tabla(), Tabla(), Tabla(), "EAGLE", MesAnterior, Fin, "MTY").Tables(0)
        Assert.Equal({"50001 1 0", "50002 1 0", "50005 0 1"}, Facturas.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r("movimiento"), r("entregadaTiempo"), r("pendienteConRetraso"))).ToArray)

        ' Level 2 with branch GDL in zone ZOC gives one row, while the MTY filter in ZOC returns
        ' no rows.
        Dim Sucursales As DataTable = Reportes.ReportePeriodosRepartoCorregido(2, MesAnterior, Fin, Tabla(), Tabla("GDL"), "ZOC").Tables(0)
        Assert.Equal("GDL 2 1 1", String.Join(" ", Sucursales.Rows(0)("idSucursal"), Sucursales.Rows(0)("totalFacturas"), Sucursales.Rows(0)("entregada"), Sucursales.Rows(0)("pendienteConRetraso")))
        Assert.Empty(Reportes.ReportePeriodosRepartoCorregido(2, MesAnterior, Fin, Tabla(), Tabla("MTY"), "ZOC").Tables(0).Rows)
    End Sub

End Class
