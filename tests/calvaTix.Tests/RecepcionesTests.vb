Imports System.Data.SqlClient

''' <summary>
''' Purchase receipts (frmRececpionPedidos), adjustment entries (frmEntradaPorAjuste) and returns
''' to supplier (frmDevolucion_Proveedor), opened from MdiPrincipal's Almacén menu as ROOT. Each
''' test takes a purchase order of its own (db/09-recepciones.sql) and puts back at the end the
''' stock, the order and the movements it touched.
''' </summary>
<Collection("Pantallas")>
Public Class RecepcionesTests
    Implements IDisposable

    ''' <summary>
    ''' Set by Abrir to the main window it showed. Dispose closes it when a test opened one, and the
    ''' return test closes it itself and lets Abrir set it again.
    ''' </summary>
    Private Principal As MdiPrincipal
    ''' <summary>
    ''' Stock of company EAGLE, store 01, as it stood before the test; it is filled in the
    ''' constructor. xUnit builds a new instance for each test, so each test puts back the stock it
    ''' found.
    ''' </summary>
    Private ReadOnly Existencias As New DataTable
    ''' <summary>
    ''' Field initializers run before the constructor body, so this keeps the thread's culture from
    ''' before es-MX is set, and Dispose restores it.
    ''' </summary>
    Private ReadOnly Cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    ''' <summary>The screens write and read dates as dd/MM/yyyy, as a Mexican desktop has them.</summary>
    Public Sub New()
        ' Set before any screen opens, so every screen a test opens formats and parses under
        ' es-MX.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        CargaDatosUsuario("ROOT")
        ' Fill opens a closed connection by itself, but Sql's ExecuteScalar does not, so the
        ' helpers below need Glb_cnnServer already open.
        Using Da As New SqlDataAdapter("Select Articulo, Existencia, CostoProm From Existencias Where Id_Empresa = 'EAGLE' And Tienda = '01'", Glb_cnnServer)
            Da.Fill(Existencias)
        End Using
    End Sub

    ''' <summary>
    ''' The main window is closed before any row is touched. Then detail rows, headers, order lines
    ''' and stock are reset, and the culture comes last.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Principal IsNot Nothing Then Principal.Close()
        ' Details are found through their headers, so they must go before the headers below. Every
        ' receipt, adjustment and return movement is removed, not only this test's.
        Sql("Delete From MovtosInventDet Where Movimiento In (Select Movimiento From MovtosInvent Where Tipo In ('RECPED', 'EAJ', 'DEVPRO'))")
        Sql("Delete From MovtosInvent Where Tipo In ('RECPED', 'EAJ', 'DEVPRO')")
        ' Every line of the OC-09 orders goes back to nothing received and all of it pending,
        ' whatever the test posted or unposted.
        Sql("Update PedidosDet Set Recibida = 0, CantPendiente = Pedida Where Pedido Like 'OC-09%'")
        ' Stock rows are wiped and rebuilt from the snapshot, so a row a test created for an
        ' article that had none is dropped too.
        Sql("Delete From Existencias Where Id_Empresa = 'EAGLE' And Tienda = '01'")
        For Each R As DataRow In Existencias.Rows
            ' The names @P0, @P1 and @P2 come from each value's position in Sql's ParamArray.
            Sql("Insert Into Existencias (Id_Empresa, Tienda, Articulo, Existencia, CostoProm) Values ('EAGLE', '01', @P0, @P1, @P2)", R(0), R(1), R(2))
        Next
        Threading.Thread.CurrentThread.CurrentCulture = Cultura
    End Sub

    Private Shared Function Sql(ByVal Texto As String, ByVal ParamArray Valores() As Object) As Object
        Dim Cmd As New SqlCommand(Texto, Glb_cnnServer)
        For i As Integer = 0 To Valores.Length - 1
            Cmd.Parameters.AddWithValue("@P" & i, Valores(i))
        Next
        Return Cmd.ExecuteScalar()
    End Function

    Private Shared Function Existencia(ByVal Articulo As String) As Decimal
        ' The two-argument If turns Nothing (no stock row for the article) into 0D. An article
        ' never stocked in EAGLE/01 therefore reads 0, and Antes + 6 still holds after its first
        ' receipt.
        Return CDec(If(Sql("Select Existencia From Existencias Where Id_Empresa = 'EAGLE' And Tienda = '01' And Articulo = @P0", Articulo), 0D))
    End Function

    Private Shared Function Pendiente(ByVal Pedido As String, ByVal Renglon As Integer) As Decimal
        Return CDec(Sql("Select CantPendiente From PedidosDet Where Pedido = @P0 And Renglon = @P1", Pedido, Renglon))
    End Function

    ''' <summary>
    ''' Finds the button by name anywhere under F through Pantalla.Control, which throws when no
    ''' control has that name.
    ''' </summary>
    Private Shared Sub Clic(ByVal F As Form, ByVal Boton As String)
        Pantalla.Control(Of Button)(F, Boton).PerformClick()
    End Sub

    ''' <summary>
    ''' Uses the My.Forms default instance of MdiPrincipal and keeps it in Principal for Dispose.
    ''' Single throws unless the menu item left exactly one MDI child of type T.
    ''' </summary>
    Private Function Abrir(Of T As Form)(ByVal Menu As Func(Of MdiPrincipal, ToolStripMenuItem)) As T
        Principal = Global.calvaTix.My.MyProject.Forms.MdiPrincipal
        Principal.Show()
        Menu(Principal).PerformClick()
        Return Principal.MdiChildren.OfType(Of T)().Single()
    End Function

    ''' <summary>The step that picks the row of a selection dialog whose first column is Valor.</summary>
    Private Shared Function Elegir(ByVal Valor As String) As Action(Of Form)
        ' Runs as a Pantalla step on the modal dialog. Single throws unless exactly one row has
        ' Valor in its first cell, compared as text.
        Return Sub(D As Form)
                   Dim G = Pantalla.Control(Of DataGridView)(D, "Grid")
                   G.CurrentCell = G.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = Valor).Cells(0)
                   Clic(D, "CmdAceptar")
               End Sub
    End Function

    ''' <summary>A value typed into a cell of the detail grid as a user does: edit, type, leave.</summary>
    Private Shared Sub Teclear(ByVal G As DataGridView, ByVal Renglon As Integer, ByVal Columna As String, ByVal Valor As String)
        ' BeginEdit(True) selects all of the cell's text, so setting EditingControl.Text replaces
        ' it. EndEdit then commits the value and raises the grid's validation and end-edit events,
        ' which is how the screen reacts to a typed value, as when 13 falls back to 0 below.
        G.CurrentCell = G.Rows(Renglon).Cells(Columna)
        G.BeginEdit(True)
        G.EditingControl.Text = Valor
        G.EndEdit()
    End Sub

    ''' <summary>Makes the row of the movement the current one of the list.</summary>
    Private Shared Sub Fila(ByVal F As Form, ByVal Movimiento As String)
        ' Refreshing first lists movements saved since the list loaded. Single throws when the
        ' movement is missing or listed twice.
        Clic(F, "cmdRefrescar")
        Dim G = Pantalla.Control(Of DataGridView)(F, "Grid")
        G.CurrentCell = G.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("ColMovimiento").Value) = Movimiento).Cells("ColMovimiento")
    End Sub

    ''' <summary>A new receipt of the order on the screen, its lines loaded, before Aceptar.</summary>
    Private Shared Sub NuevaRecepcion(ByVal F As Form, ByVal Proveedor As String, ByVal Pedido As String)
        ' frmRececpionPedidos and frmEntradaPorAjuste both pass through here, so they share these
        ' control names.
        Clic(F, "cmdNuevo")
        Pantalla.Control(Of ComboBox)(F, "cboSucursal").Text = "MTY"
        Pantalla.Control(Of TextBox)(F, "TxtProovedor").Text = Proveedor
        ' Call is needed to start a statement with New. Correr returns only after the click
        ' returns, that is, after the order dialog opened by btnBuscaOC has been answered by
        ' Elegir.
        Call New Pantalla(Elegir(Pedido)).Correr(Sub() Clic(F, "btnBuscaOC"))
        Pantalla.Control(Of TextBox)(F, "txtOC").Text = Pedido
    End Sub

    <Fact>
    Public Sub Recepcion_DosLineasDeUnPedido_SeActualizaYSubeLaExistencia()
        Dim F = Abrir(Of frmRececpionPedidos)(Function(M) M.MnuRecepcionPedidos)
        Dim Antes1 = Existencia("100001"), Antes2 = Existencia("100002")
        NuevaRecepcion(F, "000101", "OC-0901")
        ' OC-0901 has two lines. With nothing typed, a line comes in with its whole pending
        ' quantity, as the second line shows below.
        Assert.Equal(2, F.GridArti.Rows.Count)
        Assert.Equal("ACEITES DEL MES", F.TxtConcepto.Text)
        Teclear(F.GridArti, 0, "Recibida", "6")
        Assert.Equal(4D, CDec(F.GridArti.Rows(0).Cells("Pendiente").Value))
        ' With no steps, each message box is answered with Yes and its text is kept; a modal
        ' window that is not a message box is left alone.
        Dim P As New Pantalla
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Assert.Contains(P.Mensajes, Function(m) m.Contains("se Actualizo satisfactoriamente"))
        Assert.Equal("ACTUALIZAD", CStr(Sql("Select Estatus From MovtosInvent Where Movimiento = @P0", F.txtMovimiento.Text)))
        Assert.Equal(Antes1 + 6, Existencia("100001"))
        Assert.Equal(Antes2 + 4, Existencia("100002"))
        Assert.Equal(4D, Pendiente("OC-0901", 1))
        Assert.Equal(0D, Pendiente("OC-0901", 2))
    End Sub

    <Fact>
    Public Sub Recepcion_GuardadaSinActualizar_SeConsultaYSeModificaConSusLineas()
        Dim F = Abrir(Of frmRececpionPedidos)(Function(M) M.MnuRecepcionPedidos)
        NuevaRecepcion(F, "000101", "OC-0901")
        ' The save's message boxes are answered with No instead of Yes, and the receipt is then
        ' expected to be saved but not posted.
        Dim Alta As New Pantalla With {.Respuesta = DialogResult.No}
        Alta.Correr(Sub() Clic(F, "CmdAceptar"))
        Dim Movimiento = F.txtMovimiento.Text
        ' This two-argument Assert.True shows the messages gathered during the save when the line
        ' count is wrong.
        Assert.True(2 = F.GridArti.Rows.Count, String.Join(" | ", Alta.Mensajes))
        Clic(F, "CmdCancela")

        ' Each action starts from the list: Fila refreshes it and picks the movement, then
        ' Consultar or Modificar loads its lines again.
        Fila(F, Movimiento)
        Clic(F, "cmdConsultar")
        Assert.Equal(2, F.GridArti.Rows.Count)
        Clic(F, "CmdCancela")
        Fila(F, Movimiento)
        Clic(F, "cmdModificar")
        Assert.Equal(2, F.GridArti.Rows.Count)
        Call New Pantalla().Correr(Sub() Clic(F, "CmdAceptar"))
        ' Both lines were saved whole: 10 at 100 plus 4 at 500 gives 1000 + 2000 = 3000 for
        ' Cantidad times CostoNeto.
        Assert.Equal(10D * 100 + 4 * 500, CDec(Sql("Select Sum(Cantidad * CostoNeto) From MovtosInventDet Where Movimiento = @P0", Movimiento)))
    End Sub

    <Fact>
    Public Sub Recepcion_MasDeLoPendienteOSinProveedor_SeRechaza()
        Dim F = Abrir(Of frmRececpionPedidos)(Function(M) M.MnuRecepcionPedidos)
        NuevaRecepcion(F, "000102", "OC-0903")
        ' On the screen a quantity above what was offered goes back to 0.
        Teclear(F.GridArti, 0, "Recibida", "13")
        ' OC-0903's first line has 12 pending, so 13 is above it.
        Assert.Equal(0D, CDec(F.GridArti.Rows(0).Cells("Recibida").Value))
        ' The procedure refuses it too.
        Dim Res() As String = Nothing
        ' The procedure is called directly with the screen's own lines, copied, and 13 put into
        ' the first; the Pantalla answers any message box it shows. A Res(2) other than "0"
        ' reports the refusal, and Res(3) holds its text.
        Call New Pantalla().Correr(Sub() Res = ALM_SP_Insertar_MovtosInvent_RecPed({"EAGLE", "MTY", "", Pub_FechayHora_Str(Now, 0), "000102", "RECPED", "X", "", "", Pub_FechayHora_Str(Now, 0), "", "OC-0903", Nothing, Nothing}, Detalle(F, 13)))
        Assert.NotEqual("0", Res(2))
        Assert.Contains("mayor a la pendiente", Res(3))
        ' Without supplier nothing is saved.
        F.TxtProovedor.Text = ""
        Dim P As New Pantalla
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Assert.Contains(P.Mensajes, Function(m) m.Contains("sin haber especificado"))
        ' A count of zero covers every RECPED movement, which holds because Dispose deletes them
        ' all after each test.
        Assert.Equal(0L, CLng(Sql("Select Count(*) From MovtosInvent Where Tipo = 'RECPED'")))
        ' The order is untouched: 12 are still pending on its first line.
        Assert.Equal(12D, Pendiente("OC-0903", 1))
    End Sub

    Private Shared Function Detalle(ByVal F As frmRececpionPedidos, ByVal Recibida As Decimal) As DataTable
        ' Copy takes the schema and the rows, so changing the copy leaves the grid's own table as
        ' it is. Looking up "recibida" by name ignores case when no column has that exact name.
        Dim Dt = CType(F.GridArti.DataSource, DataTable).Copy()
        Dt.Rows(0)("recibida") = Recibida
        Return Dt
    End Function

    <Fact>
    Public Sub Recepcion_Desactualizar_DevuelveExistenciaYPendiente_YCancelarPideSupervisor()
        Dim F = Abrir(Of frmRececpionPedidos)(Function(M) M.MnuRecepcionPedidos)
        Dim Antes = Existencia("200001")
        NuevaRecepcion(F, "000102", "OC-0903")
        Call New Pantalla().Correr(Sub() Clic(F, "CmdAceptar"))
        Dim Movimiento = F.txtMovimiento.Text
        Assert.Equal(Antes + 12, Existencia("200001"))
        Assert.Equal(0D, Pendiente("OC-0903", 1))
        Clic(F, "CmdCancela")

        Fila(F, Movimiento)
        Dim Des As New Pantalla
        ' Unposting returns the status to CAPTURA, the stock to Antes and the pending quantity to
        ' 12.
        Des.Correr(Sub() Clic(F, "btnDesactualizar"))
        Assert.True("CAPTURA" = CStr(Sql("Select Estatus From MovtosInvent Where Movimiento = @P0", Movimiento)), String.Join(" | ", Des.Mensajes))
        Assert.Equal(Antes, Existencia("200001"))
        Assert.Equal(12D, Pendiente("OC-0903", 1))

        ' In capture it is cancelled; once cancelled, deleting it needs a supervisor.
        Fila(F, Movimiento)
        ' A movement in CAPTURA is only cancelled: its row stays, with status CANCELADO.
        Call New Pantalla().Correr(Sub() Clic(F, "cmdEliminar"))
        Assert.Equal("CANCELADO", CStr(Sql("Select Estatus From MovtosInvent Where Movimiento = @P0", Movimiento)))
        Fila(F, Movimiento)
        ' The authorization window is left through CmdCancelar, so the deletion is refused and the
        ' row remains.
        Dim Negado As New Pantalla(Sub(D) Clic(D, "CmdCancelar"))
        Negado.Correr(Sub() Clic(F, "cmdEliminar"))
        Assert.Contains(Negado.Mensajes, Function(m) m.Contains("No Tienes Permiso"))
        Assert.Equal(1L, CLng(Sql("Select Count(*) From MovtosInvent Where Movimiento = @P0", Movimiento)))
        Fila(F, Movimiento)
        ' With the supervisor's user and password typed, deleting the cancelled movement removes
        ' its row.
        Dim Autorizado As New Pantalla(Sub(D)
                                           Pantalla.Control(Of TextBox)(D, "txtUsuario").Text = "SUPERVISOR"
                                           Pantalla.Control(Of TextBox)(D, "txtPassword").Text = "S"
                                           Clic(D, "CmdAceptar")
                                       End Sub)
        Autorizado.Correr(Sub() Clic(F, "cmdEliminar"))
        Assert.Contains(Autorizado.Mensajes, Function(m) m.Contains("se Elimino satisfactoriamente"))
        Assert.Equal(0L, CLng(Sql("Select Count(*) From MovtosInvent Where Movimiento = @P0", Movimiento)))
    End Sub

    <Fact>
    Public Sub EntradaPorAjuste_DosArticulos_SubeLaExistencia()
        ' frmEntradaPorAjuste is filled through the receipt helper. OC-0902's two lines, 6 of
        ' 100001 and 8 of 200001, come in whole.
        Dim F = Abrir(Of frmEntradaPorAjuste)(Function(M) M.MnuEntradaPorAjuste)
        Dim Antes1 = Existencia("100001"), Antes2 = Existencia("200001")
        NuevaRecepcion(F, "000101", "OC-0902")
        Assert.Equal(2, F.GridArti.Rows.Count)
        Dim P As New Pantalla
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Assert.Equal("EAJ", CStr(Sql("Select Tipo From MovtosInvent Where Movimiento = @P0", F.txtMovimiento.Text)))
        Assert.Equal("ACTUALIZAD", CStr(Sql("Select Estatus From MovtosInvent Where Movimiento = @P0", F.txtMovimiento.Text)))
        Assert.Equal(Antes1 + 6, Existencia("100001"))
        Assert.Equal(Antes2 + 8, Existencia("200001"))
    End Sub

    <Fact>
    Public Sub Devolucion_ParteDeUnaRecepcion_SeActualizaYBajaLaExistencia()
        ' A posted receipt of OC-0904: 8 of 100001 and 5 of 200001.
        Dim Rec = Abrir(Of frmRececpionPedidos)(Function(M) M.MnuRecepcionPedidos)
        ' Posted with Yes to every box, so the 8 and the 5 are in stock before the return starts.
        NuevaRecepcion(Rec, "000101", "OC-0904")
        Call New Pantalla().Correr(Sub() Clic(Rec, "CmdAceptar"))
        Dim Recepcion = Rec.txtMovimiento.Text
        ' The receipt's main window is closed; Abrir then shows MdiPrincipal again and sets
        ' Principal. Antes is read after the receipt was posted, so it already includes the 8 and
        ' the 5.
        Principal.Close()
        Dim Antes1 = Existencia("100001"), Antes2 = Existencia("200001")

        Dim F = Abrir(Of frmDevolucion_Proveedor)(Function(M) M.MnuDevolucionProveedor)
        Clic(F, "cmdNuevo")
        F.TxtProovedor.Text = "000101"
        ' The receipt picker opened by btnSelRecPed gets the step that selects this receipt.
        Dim Sel As New Pantalla(Elegir(Recepcion))
        Sel.Correr(Sub() Clic(F, "btnSelRecPed"))
        Assert.Equal(Recepcion, F.txtMovimientoRecPed.Text)
        Assert.True(2 = F.GridArti.Rows.Count, String.Join(" | ", Sel.Mensajes))
        ' The receipt's lines come in no set order: 3 of 100001 and none of 200001 go back.
        Dim Cubetas = F.GridArti.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("CodigoArticulo").Value) = "100001").Index
        Teclear(F.GridArti, Cubetas, "ColDevuelto", "3")
        Teclear(F.GridArti, 1 - Cubetas, "ColDevuelto", "0")
        F.TxtConcepto.Text = "CUBETAS GOLPEADAS"
        Call New Pantalla().Correr(Sub() Clic(F, "CmdAceptar"))
        ' The return is tied to its receipt through Movimiento1, which is how it is found here.
        Dim Devolucion = CStr(Sql("Select Movimiento From MovtosInvent Where Tipo = 'DEVPRO' And Movimiento1 = @P0", Recepcion))
        ' The line with 0 returned is not saved; only 100001's line is.
        Assert.Equal(1L, CLng(Sql("Select Count(*) From MovtosInventDet Where Movimiento = @P0", Devolucion)))

        Fila(F, Devolucion)
        ' Saving left the return unposted. BtnActualizar posts it, taking 3 from 100001's stock
        ' and nothing from 200001's.
        Call New Pantalla().Correr(Sub() Clic(F, "BtnActualizar"))
        Assert.Equal("ACTUALIZAD", CStr(Sql("Select Estatus From MovtosInvent Where Movimiento = @P0", Devolucion)))
        Assert.Equal(Antes1 - 3, Existencia("100001"))
        Assert.Equal(Antes2, Existencia("200001"))

        ' No more than what is left of the receipt can be returned.
        Dim Dt = CType(F.GridArti.DataSource, DataTable).Clone()
        Dt.Rows.Add(Recepcion, "", "100001", 1, "", "", 8, -6)
        Dim Res() As String = Nothing
        Call New Pantalla().Correr(Sub() Res = ALM_SP_Genera_DevPro(Dt, Recepcion, "OTRA", Pub_FechayHora_Str(Now, 0)))
        ' A Res(0) other than "0" is the procedure's refusal.
        Assert.NotEqual("0", Res(0))
    End Sub

End Class
