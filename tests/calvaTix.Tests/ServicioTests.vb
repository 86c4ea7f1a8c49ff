Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' The CRM activities, the gift-article deliveries and the workshop service orders, opened from
''' MdiPrincipal's menu after logging in as ROOT (Gob_Usuarios id 1; SUPERVISOR is id 2).
''' </summary>
<Collection("Pantallas")>
Public Class ServicioTests
    Implements IDisposable

    ''' <summary>
    ''' The main window that the constructor shows after logging in. xUnit builds a new instance for
    ''' each test, so each test logs in again and gets its own main window, which Dispose closes.
    ''' </summary>
    Private ReadOnly Principal As MdiPrincipal
    ' The dialogs that the jobs showed: disposed at the end, while their owners are open (Mono's
    ' finalizer of an undisposed dialog lays out its owner, which may be gone by then).
    Private ReadOnly Dialogos As New List(Of Form)

    Public Sub New()
        ' The step answers the login dialog by finding its boxes and button by name through
        ' Pantalla.Control.
        Dim P As New Pantalla(Sub(f)
                                  Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = "ROOT"
                                  Pantalla.Control(Of TextBox)(f, "txtPassword").Text = "A"
                                  Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
                              End Sub)
        Dim Acceso As Boolean
        ' Acceder runs inside the run so the login dialog it shows is answered by the step. Its
        ' Boolean result is captured for the assertion.
        P.Correr(Sub() Acceso = Global.calvaTix.My.MyApplication.Acceder())
        Assert.True(Acceso)
        Principal = New MdiPrincipal
        Principal.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposes the recorded dialogs before closing Principal, while their owners are still
        ' open.
        For Each d As Form In Dialogos
            d.Dispose()
        Next
        Principal.Close()
    End Sub

    ''' <summary>
    ''' Opens a child window from its menu item and returns it typed. Single fails if the click left
    ''' none or several children of type T.
    ''' </summary>
    Private Function Abrir(Of T As Form)(ByVal Menu As ToolStripMenuItem) As T
        Menu.PerformClick()
        Return Principal.MdiChildren.OfType(Of T).Single()
    End Function

    ''' <summary>
    ''' Presses a button found by name inside Forma.
    ''' </summary>
    Private Shared Sub Clic(ByVal Forma As Control, ByVal Boton As String)
        Pantalla.Control(Of Button)(Forma, Boton).PerformClick()
    End Sub

    ''' <summary>A grid event (Evento "CellContentClick", "CellDoubleClick", "CellEndEdit") on a cell that becomes the current one.</summary>
    Private Shared Sub Celda(ByVal Grid As DataGridView, ByVal Evento As String, ByVal Renglon As Integer, ByVal Columna As String)
        ' The current cell is set first so handlers that read CurrentCell see the same row and
        ' column as the event arguments.
        Grid.CurrentCell = Grid.Rows(Renglon).Cells(Columna)
        ' Calls the grid's protected On<Evento> method through reflection, picking the overload
        ' that takes DataGridViewCellEventArgs, so the grid raises its event as if the user acted.
        ' For example, "CellEndEdit" calls OnCellEndEdit. The arguments are column index first,
        ' then row index.
        GetType(DataGridView).GetMethod("On" & Evento, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DataGridViewCellEventArgs)}, Nothing) _
            .Invoke(Grid, {New DataGridViewCellEventArgs(Grid.Columns(Columna).Index, Renglon)})
    End Sub

    ''' <summary>
    ''' One string per grid row, including a row whose cell is empty. Convert.ToString turns Nothing
    ''' and DBNull into "", which is how the workshop grid's last row shows up as "".
    ''' </summary>
    Private Shared Function Columna(ByVal Grid As DataGridView, ByVal Nombre As String) As String()
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(Nombre).Value)).ToArray()
    End Function

    ''' <summary>
    ''' Index of the first row whose cell matches Valor, or -1 when none does.
    ''' </summary>
    Private Shared Function Renglon(ByVal Grid As DataGridView, ByVal Nombre As String, ByVal Valor As String) As Integer
        Return Array.IndexOf(Columna(Grid, Nombre), Valor)
    End Function

    ''' <summary>
    ''' First column of the first row as a string. No row or a null both give an empty string.
    ''' </summary>
    Private Shared Function Valor(ByVal Sql As String) As String
        Using Cmd As New SqlCommand(Sql, Glb_cnnServer)
            Return Convert.ToString(Cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' Runs a statement and disposes the command afterwards.
    ''' </summary>
    Private Shared Sub Ejecuta(ByVal Sql As String)
        Using Cmd As New SqlCommand(Sql, Glb_cnnServer)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Builds the step that answers the supervisor authorization dialog. If the dialog is still
    ''' visible after CmdAceptar, meaning the credentials were refused, it is cancelled so the run
    ''' can go on.
    ''' </summary>
    Private Function Supervisor(ByVal Usuario As String, ByVal Password As String) As Action(Of Form)
        Return Sub(f)
                   Dialogos.Add(f)
                   Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = Usuario
                   Pantalla.Control(Of TextBox)(f, "txtPassword").Text = Password
                   Clic(f, "CmdAceptar")
                   If f.Visible Then Clic(f, "CmdCancelar")
               End Sub
    End Function

    ' ---- CRM activities ----

    <Fact>
    Public Sub SusActividadesListadasUnEncargoComentadoYOtroFinalizado()
        Dim F As frmActividadesUsuario = Abrir(Of frmActividadesUsuario)(Principal.MnuActividadesUsuario)
        Clic(F, "CmdRefrescar")
        ' Activities 1 and 2 are listed. Activity 4 appears only after a supervisor allows all
        ' users, as the next test shows.
        Assert.Contains("1", Columna(F.GridActividades, "ColIdActividad"))
        Assert.Contains("2", Columna(F.GridActividades, "ColIdActividad"))
        Assert.DoesNotContain("4", Columna(F.GridActividades, "ColIdActividad"))
        ' The assignments come in the order 6, 3, so row 0 is activity 6 and row 1 is activity 3
        ' in the checks below.
        Assert.Equal({"6", "3"}, Columna(F.GridEncargos, "ColIdActEncargo"))
        ' SUPERVISOR's unread comment on activity 6 paints its unread-comments cell violet.
        Assert.Equal(System.Drawing.Color.Violet, F.GridEncargos.Rows(0).Cells("ColComEncargosNL").Style.BackColor)

        ' The comment dialog marks SUPERVISOR's comment as read and adds ROOT's.
        Dim P As New Pantalla(Sub(d)
                                  ' Records the comment dialog for disposal, then types ROOT's
                                  ' comment and accepts it.
                                  Dialogos.Add(d)
                                  Pantalla.Control(Of TextBox)(d, "TxtComentario").Text = "HORA CONFIRMADA 10:00"
                                  Clic(d, "CmdAceptar")
                              End Sub)
        ' Clicks the comment cell of row 0, activity 6.
        P.Correr(Sub() Celda(F.GridEncargos, "CellContentClick", 0, "ColComentarEncargos"))
        ' After commenting there are 2 comments and 1 read, with 0 unread: SUPERVISOR's comment is
        ' now read, and ROOT's own is added.
        Assert.Equal({"2", "1", "0"}, {F.GridEncargos.Rows(0).Cells("ColComEncargos").Value, F.GridEncargos.Rows(0).Cells("ColComEncLeidos").Value,
                                       F.GridEncargos.Rows(0).Cells("ColComEncargosNL").Value})
        Assert.Equal("HORA CONFIRMADA 10:00", Valor("Select Comentario From CrmActividadesDet Where Id_Actividad = 6 And Id_Usuario = 'ROOT'"))

        ' A new Pantalla, so only this run's messages are checked.
        P = New Pantalla
        ' Row 1 is activity 3, which is finalized from the assignments grid.
        P.Correr(Sub() Celda(F.GridEncargos, "CellContentClick", 1, "ColFinalizarActividad"))
        Assert.Equal({"El estatus de la tarea asignada ha sido actualizado a FINALIZADO"}, P.Mensajes)
        Assert.Equal("FINALIZADO", F.GridEncargos.Rows(1).Cells("ColEstatusEncargos").Value)
        Assert.Equal("FINALIZADO", Valor("Select Estatus From CrmActividades Where Id_Actividad = 3"))
        F.Close()
    End Sub

    <Fact>
    Public Sub LasActividadesDeOtroUsuarioPidenSupervisorYUnaCanceladaNoCambia()
        Dim F As frmActividadesUsuario = Abrir(Of frmActividadesUsuario)(Principal.MnuActividadesUsuario)
        ' With the wrong password "X" the dialog is cancelled. Three messages appear, the last one
        ' refusing permission, and the responsible-user box stays disabled.
        Dim P As New Pantalla(Supervisor("SUPERVISOR", "X"))
        P.Correr(Sub() Clic(F, "BtnTodosUsuarios"))
        Assert.Equal(3, P.Mensajes.Count)
        Assert.StartsWith("No Tienes Permiso de Reactivar", P.Mensajes.Last())
        Assert.False(F.CboResponsable.Enabled)
        Clic(F, "CmdRefrescar")
        Assert.DoesNotContain("4", Columna(F.GridActividades, "ColIdActividad"))

        ' With the correct password the responsible-user box is enabled, and a refresh lists
        ' activity 4.
        P = New Pantalla(Supervisor("SUPERVISOR", "S"))
        P.Correr(Sub() Clic(F, "BtnTodosUsuarios"))
        Assert.True(F.CboResponsable.Enabled)
        Clic(F, "CmdRefrescar")
        Dim Fila As Integer = Renglon(F.GridActividades, "ColIdActividad", "4")
        Assert.True(Fila >= 0)
        P = New Pantalla
        ' Finalizing from the activities grid stores REALIZADO, while the assignments grid stores
        ' FINALIZADO.
        P.Correr(Sub() Celda(F.GridActividades, "CellContentClick", Fila, "ColFinalizar"))
        Assert.Equal("REALIZADO", Valor("Select Estatus From CrmActividades Where Id_Actividad = 4"))

        ' A row whose activity was cancelled meanwhile is not changed.
        Fila = Renglon(F.GridActividades, "ColIdActividad", "1")
        ' Cancels activity 1 in the database while the grid still shows it, so the click meets a
        ' changed status.
        Ejecuta("Update CrmActividades Set Estatus = 'CANCELADO' Where Id_Actividad = 1")
        Try
            P = New Pantalla
            P.Correr(Sub() Celda(F.GridActividades, "CellContentClick", Fila, "ColFinalizar"))
            ' A single message, and the status stays CANCELADO.
            Assert.StartsWith("El id de la Actividad Seleccionada : 1 No Presenta", P.Mensajes.Single())
            Assert.Equal("CANCELADO", Valor("Select Estatus From CrmActividades Where Id_Actividad = 1"))
        Finally
            ' Restores ACTIVO even when an assertion fails.
            Ejecuta("Update CrmActividades Set Estatus = 'ACTIVO' Where Id_Actividad = 1")
        End Try
        F.Close()
    End Sub

    ''' <summary>Opens CRM's "Responder una actividad..." and answers its InputBox with the folio Id.</summary>
    Private Function Responder(ByVal Id As String) As Pantalla
        ' The InputBox is found by control type: the first TextBox gets the folio, and the button
        ' whose DialogResult is OK is pressed.
        Dim P As New Pantalla(Sub(f)
                                  Dialogos.Add(f)
                                  f.Controls.OfType(Of TextBox).First().Text = Id
                                  f.Controls.OfType(Of Button).First(Function(b) b.DialogResult = DialogResult.OK).PerformClick()
                              End Sub)
        P.Correr(Sub() Principal.MnuResponderActividad.PerformClick())
        Return P
    End Function

    <Fact>
    Public Sub UnaActividadSeRespondeSoloConRespuestaYSeGuardaConSuEstatus()
        ' The answer form stays open after Responder returns, so it is found among the
        ' application's open forms.
        Dim P As Pantalla = Responder("2")
        Dim R As frmResponderActividadCRM = Application.OpenForms.OfType(Of frmResponderActividadCRM).Single()
        Assert.Equal({"COTIZACION", "ACTIVO"}, {R.TxtTitulo.Text, R.TxtEstatus.Text})
        Assert.True(R.OptRealizado.Checked)
        ' Accepting with an empty answer is refused, and the form stays open.
        P.Correr(Sub() Clic(R, "cmdAceptar"))
        R.TxtRespuesta.Text = "COTIZACION ENVIADA POR CORREO"
        Try
            ' The same Pantalla is reused, so its messages hold both the refusal and the
            ' confirmation.
            P.Correr(Sub() Clic(R, "cmdAceptar"))
            ' A successful answer disposes the form.
            Assert.True(R.IsDisposed)
            Assert.Equal({"Debes Escribir la Respuesta de Finalizacion Para Esta Actividad", "La Actividad : 2 Fue Marcada Como REALIZADO"}, P.Mensajes)
            Assert.Equal("REALIZADO", Valor("Select Estatus From CrmActividades Where Id_Actividad = 2"))
            Assert.Equal("COTIZACION ENVIADA POR CORREO", Valor("Select Comentario From CrmActividadesDet Where Id_Actividad = 2 And Id_Usuario = 'ROOT'"))
        Finally
            ' Restores ACTIVO so a later run can answer activity 2 again.
            Ejecuta("Update CrmActividades Set Estatus = 'ACTIVO' Where Id_Actividad = 2")
        End Try

        ' Folio 999 does not exist, and folio 5 is not ACTIVO. Each gets one refusal.
        Assert.StartsWith("La Actvidad Con El Folio : 999, No Fue Localizada", Responder("999").Mensajes.Single())
        Assert.StartsWith("La Actividad No Es Presenta Un Estatus 'ACTIVO'", Responder("5").Mensajes.Single())
        ' Neither refusal leaves a visible answer form.
        Assert.DoesNotContain(Application.OpenForms.OfType(Of frmResponderActividadCRM), Function(f) f.Visible)
    End Sub

    ' ---- gift-article deliveries ----

    <Fact>
    Public Sub UnaEntregaDeRegaloSeCambiaYPasaAEntregados()
        Dim F As FrmEntregaArtRegalo = Abrir(Of FrmEntregaArtRegalo)(Principal.MnuEntregaArtRegalo)
        Assert.Equal({"GDL", "MTY"}, F.CmbSucursal.Items.Cast(Of String).ToArray())
        ' Before any filter, the grid lists the pending invoice FAC-1003.
        Assert.Equal({"FAC-1003"}, Columna(F.dgv_Detalle, "Factura"))
        F.CmbSucursal.SelectedItem = "MTY"
        F.txtCiiId.Text = "1"
        Clic(F, "CmdConsultar")
        ' Branch MTY and client 1 list two articles. Row 1 is article 200001.
        Assert.Equal({"100001", "200001"}, Columna(F.dgv_Detalle, "Articulo"))

        Dim Vista As String = ""
        ' Records "quantity/delivered" as the dialog opens, then delivers 3.
        Dim P As New Pantalla(Sub(d)
                                  Dialogos.Add(d)
                                  Vista = Pantalla.Control(Of TextBox)(d, "TxtCantidad").Text & "/" & Pantalla.Control(Of TextBox)(d, "TxtCanEntregada").Text
                                  Pantalla.Control(Of TextBox)(d, "TxtCanEntregada").Text = "3"
                                  Clic(d, "CmdAceptar")
                              End Sub)
        P.Correr(Sub() Celda(F.dgv_Detalle, "CellDoubleClick", 1, "Articulo"))
        ' "3/1" means 3 ordered and 1 already delivered. Typing 3 delivers them all, so the
        ' database holds 3 delivered and 0 pending, "3|0".
        Assert.Equal("3/1", Vista)
        Assert.Empty(P.Mensajes)
        ' A fully delivered article leaves the pending list.
        Assert.Equal({"100001"}, Columna(F.dgv_Detalle, "Articulo"))
        Assert.Equal("3|0", Valor("Select CanEntregada || '|' || CanPendiente From alm.Articulos_Regalo Where Factura = 'FAC-1001' And Articulo = '200001'"))

        ' Showing delivered entries lists FAC-1001, whose article was just completed.
        F.chkEntregados.Checked = True
        Clic(F, "CmdConsultar")
        Assert.Equal({"FAC-1001"}, Columna(F.dgv_Detalle, "Factura"))
        F.Close()
    End Sub

    <Fact>
    Public Sub ElClienteSeBuscaPorCodigoYUnaEntregaMayorOVaciaSeRechaza()
        Dim F As FrmEntregaArtRegalo = Abrir(Of FrmEntregaArtRegalo)(Principal.MnuEntregaArtRegalo)
        F.txtCiiId.Text = "2"
        ' Calls the protected OnLostFocus on the client box, since the name lookup runs when the
        ' box loses focus and the test moves no real focus.
        GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.txtCiiId, {EventArgs.Empty})
        Assert.Equal("TRANSPORTES DEL BAJIO SA DE CV", F.txtCiNombre.Text)
        ' Clears the client so the query filters only by branch and invoice.
        F.txtCiiId.Text = ""
        F.CmbSucursal.SelectedItem = "MTY"
        F.txtFactura.Text = "FAC-1001"
        Clic(F, "CmdConsultar")
        Dim Fila As Integer = Renglon(F.dgv_Detalle, "Articulo", "100001")

        ' An empty quantity is refused, and 5 is outside 0 to 2 for an article with 0 delivered
        ' and 2 pending. The dialog is then cancelled.
        Dim P As New Pantalla(Sub(d)
                                  Dialogos.Add(d)
                                  Pantalla.Control(Of TextBox)(d, "TxtCanEntregada").Text = ""
                                  Clic(d, "CmdAceptar")
                                  Pantalla.Control(Of TextBox)(d, "TxtCanEntregada").Text = "5"
                                  Clic(d, "CmdAceptar")
                                  Clic(d, "CmdCancelar")
                              End Sub)
        P.Correr(Sub() Celda(F.dgv_Detalle, "CellDoubleClick", Fila, "Articulo"))
        Assert.Equal({"Captura la Cantidad Entregada del Articulo", "La cantidad entregada debe estar entre 0 y 2"}, P.Mensajes)
        ' Both refusals and the cancel leave the article at 0 delivered and 2 pending.
        Assert.Equal("0|2", Valor("Select CanEntregada || '|' || CanPendiente From alm.Articulos_Regalo Where Factura = 'FAC-1001' And Articulo = '100001'"))
        F.Close()
    End Sub

    <Fact>
    Public Sub CancelarLaBusquedaDelClienteDejaAbiertaLaEntrega()
        Dim F As FrmEntregaArtRegalo = Abrir(Of FrmEntregaArtRegalo)(Principal.MnuEntregaArtRegalo)
        F.txtCiiId.Text = "1"
        Dim P As New Pantalla(Sub(d)
                                  Dialogos.Add(d)
                                  Clic(d, "CmdCancelar")
                              End Sub)
        ' Cancelling the client search keeps the delivery window open with its client code.
        P.Correr(Sub() Clic(F, "BtnBuscaClienteConsulta"))
        Assert.True(F.Visible)
        Assert.Equal("1", F.txtCiiId.Text)
        F.Close()
    End Sub

    ' ---- workshop service orders ----

    Private Function Taller() As FrmPedidosServicioTaller
        Dim F As FrmPedidosServicioTaller = Abrir(Of FrmPedidosServicioTaller)(Principal.MnuPedidosServicioTaller)
        F.CboEstatusConsulta.Text = "TODOS"
        Dim P As New Pantalla
        P.Correr(Sub() Clic(F, "CmdRefrescar"))
        Assert.Empty(P.Mensajes)
        Return F
    End Function

    ''' <summary>Opens the order's lines and types what was delivered of each (Entregada).</summary>
    Private Shared Sub Entrega(ByVal F As FrmPedidosServicioTaller, ByVal Pedido As String, ByVal ParamArray Entregadas() As Double)
        ' Selects the order, loads its lines and expects no messages.
        Selecciona(F, Pedido)
        Dim P As New Pantalla
        P.Correr(Sub() Clic(F, "CmdConsultar"))
        Assert.Empty(P.Mensajes)
        ' Writes each value into ColRecibida of row i and raises CellEndEdit as if typed, so
        ' Entregadas(0) goes to row 0.
        P.Correr(Sub()
                     For i As Integer = 0 To Entregadas.Length - 1
                         F.GridArti.Rows(i).Cells("ColRecibida").Value = Entregadas(i)
                         Celda(F.GridArti, "CellEndEdit", i, "ColRecibida")
                     Next
                 End Sub)
        Assert.Empty(P.Mensajes)
    End Sub

    ''' <summary>Answers the InputBox that asks for the reason.</summary>
    Private Function Razon(ByVal Texto As String) As Action(Of Form)
        ' Searches nested controls recursively for the one TextBox; Single throws if there are
        ' none or several. It then presses the dialog's AcceptButton.
        Return Sub(d)
                   Dialogos.Add(d)
                   Dim Cajas As New List(Of TextBox)
                   Dim Buscar As Action(Of Control) = Nothing
                   Buscar = Sub(c)
                                For Each h As Control In c.Controls
                                    If TypeOf h Is TextBox Then Cajas.Add(CType(h, TextBox))
                                    Buscar(h)
                                Next
                            End Sub
                   Buscar(d)
                   Cajas.Single().Text = Texto
                   CType(d.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Private Shared Sub Selecciona(ByVal F As FrmPedidosServicioTaller, ByVal Pedido As String)
        ' Renglon gives -1 for an order not in the grid, and Rows(-1) then throws.
        F.GridPedidos.CurrentCell = F.GridPedidos.Rows(Renglon(F.GridPedidos, "ColPedido", Pedido)).Cells("ColPedido")
    End Sub

    <Fact>
    Public Sub UnPedidoDeTallerSeEntregaActualizaYDesactualiza()
        Dim F As FrmPedidosServicioTaller = Taller()
        ' Newest orders come first. The last row has an empty order cell.
        Assert.Equal({"PT-0004", "PT-0003", "PT-0002", "PT-0001", ""}, Columna(F.GridPedidos, "ColPedido"))

        ' Delivers 2 and 3 to the two lines, which leaves both lines with 0 pending.
        Entrega(F, "PT-0001", 2, 3)
        Assert.Contains("PEDIDO : PT-0001", F.gboxEncabezado.Text)
        Assert.Equal("SER-5500-01", F.TxtSerie1.Text)
        Assert.Equal({"0", "0"}, {CStr(F.GridArti.Rows(0).Cells("ColPendiente").Value), CStr(F.GridArti.Rows(1).Cells("ColPendiente").Value)})
        Dim P As New Pantalla
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Assert.Equal({"Los Datos han sido Modificados Satisfactoriamente "}, P.Mensajes)
        ' Only lines with Pedida > 0, ordered by Renglon; the delivered amounts are stored with
        ' four decimals.
        Assert.Equal("2.0000|3.0000", Valor("Select String_Agg(Recibida::text, '|' Order By Renglon) From PedidosTallerDet Where Pedido = 'PT-0001' And Pedida > 0"))

        Selecciona(F, "PT-0001")
        P = New Pantalla
        ' Two messages. The status becomes ACTUALIZAD, and the order still has two detail rows.
        P.Correr(Sub() Clic(F, "CmdActualizar"))
        Assert.Equal(2, P.Mensajes.Count)
        Assert.Equal("ACTUALIZAD", Valor("Select Estatus From PedidosTaller Where Pedido = 'PT-0001'"))
        Assert.Equal("2", Valor("Select Count(*) From PedidosTallerDet Where Pedido = 'PT-0001'"))
        ' The grid shows the status as "Actualizad".
        Assert.Equal("Actualizad", F.GridPedidos.Rows(Renglon(F.GridPedidos, "ColPedido", "PT-0001")).Cells("Estatus").Value)

        Selecciona(F, "PT-0001")
        ' The run answers the supervisor dialog and then the reason box, in that order.
        P = New Pantalla(Supervisor("SUPERVISOR", "S"), Razon("FALTO UN FILTRO"))
        P.Correr(Sub() Clic(F, "CmdDesActualizar"))
        Assert.StartsWith("El Pedido 'PT-0001'", P.Mensajes.Last())
        Assert.Equal("CAPTURA", Valor("Select Estatus From PedidosTaller Where Pedido = 'PT-0001'"))
        ' The authorization log keeps the supervisor and the reason for the order.
        Assert.Equal("SUPERVISOR|FALTO UN FILTRO", Valor("Select Supervisor || '|' || Razon From logs.Autorizaciones Where Registro = 'PT-0001'"))
        Assert.Equal("CAPTURA", F.GridPedidos.Rows(Renglon(F.GridPedidos, "ColPedido", "PT-0001")).Cells("Estatus").Value)
        F.Close()
    End Sub

    <Fact>
    Public Sub UnaEntregaParcialSeGuardaPeroNoSeActualizaNiSeDesactualizaSinRazonOFacturado()
        Dim F As FrmPedidosServicioTaller = Taller()
        ' Delivers 4 of the line, which leaves 6 pending.
        Entrega(F, "PT-0002", 4)
        Dim P As New Pantalla
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Assert.Equal({"Los Datos han sido Modificados Satisfactoriamente "}, P.Mensajes)
        Assert.Equal("4.0000|6.0000", Valor("Select Recibida || '|' || Pendiente From PedidosTallerDet Where Pedido = 'PT-0002'"))

        Selecciona(F, "PT-0002")
        P = New Pantalla
        ' The order is refused because articles are still pending, and it stays in CAPTURA.
        P.Correr(Sub() Clic(F, "CmdActualizar"))
        Assert.StartsWith("Imposible Actualizar Pedido de Taller de Servicio , Aun existen articulos pendientes", P.Mensajes.Single())
        Assert.Equal("CAPTURA", Valor("Select Estatus From PedidosTaller Where Pedido = 'PT-0002'"))

        Selecciona(F, "PT-0003")
        ' A reason made only of spaces cancels the operation, and PT-0003 stays ACTUALIZAD.
        P = New Pantalla(Supervisor("SUPERVISOR", "S"), Razon("   "))
        P.Correr(Sub() Clic(F, "CmdDesActualizar"))
        Assert.Equal("La operacion solicitada ha sido cancelada ", P.Mensajes.Last())
        Assert.Equal("ACTUALIZAD", Valor("Select Estatus From PedidosTaller Where Pedido = 'PT-0003'"))

        Selecciona(F, "PT-0004")
        P = New Pantalla
        ' PT-0004 already has invoiced articles, so the only message is the refusal and the status
        ' stays ACTUALIZAD.
        P.Correr(Sub() Clic(F, "CmdDesActualizar"))
        Assert.StartsWith("Imposible DesActualizar Pedido de Taller de Servicio , Ya existen articulos facturados", P.Mensajes.Single())
        Assert.Equal("ACTUALIZAD", Valor("Select Estatus From PedidosTaller Where Pedido = 'PT-0004'"))
        F.Close()
    End Sub

End Class
