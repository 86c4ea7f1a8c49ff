Imports System.Data.SqlClient
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The supply screens: stock against target, purchase-order tracking and sales orders in back
''' order, opened from MdiPrincipal's menu after logging in as ROOT.
''' </summary>
<Collection("Pantallas")>
Public Class AbastoTests
    Implements IDisposable

    Private ReadOnly Principal As MdiPrincipal

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test logs in again and
    ''' gets its own main window. The login has to succeed before MdiPrincipal is created, and a
    ''' failed login stops the test at the assertion.
    ''' </summary>
    Public Sub New()
        ' This handler receives the login dialog when Acceder shows it. It fills user and password
        ' and clicks verify, so the modal dialog closes without a person.
        Dim P As New Pantalla(Sub(f)
                                  Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = "ROOT"
                                  Pantalla.Control(Of TextBox)(f, "txtPassword").Text = "A"
                                  Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
                              End Sub)
        Dim Acceso As Boolean
        ' Acceder runs inside Correr so the handler above can answer its dialog; the lambda writes
        ' its result into Acceso.
        P.Correr(Sub() Acceso = Global.calvaTix.My.MyApplication.Acceder())
        Assert.True(Acceso)
        Principal = New MdiPrincipal
        Principal.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls Dispose after each test, so the main window and any MDI children still open
        ' are closed before the next test builds its own.
        Principal.Close()
    End Sub

    ''' <summary>
    ''' Opens a screen the way the menu does. Single throws if the click opened no child of type T
    ''' or if one is already open, so each test opens a given screen only once.
    ''' </summary>
    Private Function Abrir(Of T As Form)(ByVal Menu As ToolStripMenuItem) As T
        Menu.PerformClick()
        Return Principal.MdiChildren.OfType(Of T).Single()
    End Function

    Private Shared Sub Clic(ByVal Forma As Form, ByVal Boton As String)
        Pantalla.Control(Of Button)(Forma, Boton).PerformClick()
    End Sub

    ''' <summary>A click or double click (Evento "CellClick", "CellDoubleClick") on a row, as the grid raises it.</summary>
    Private Shared Sub Celda(ByVal Grid As DataGridView, ByVal Evento As String, ByVal Renglon As Integer)
        ' Calls the grid's protected OnCellClick or OnCellDoubleClick by reflection, with column 0
        ' and the given row, so the form's own handlers run as if the user had clicked.
        GetType(DataGridView).GetMethod("On" & Evento, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DataGridViewCellEventArgs)}, Nothing) _
            .Invoke(Grid, {New DataGridViewCellEventArgs(0, Renglon)})
    End Sub

    Private Shared Function Columna(ByVal Grid As DataGridView, ByVal Nombre As String) As String()
        ' Convert.ToString turns a null or DBNull cell into "", which is why totals rows show as
        ' "" in the expected arrays.
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(Nombre).Value)).ToArray()
    End Function

    ''' <summary>The first sheet of the workbook that the Excel stand-in saved, by the path it told the user.</summary>
    Private Shared Function Hoja(ByVal Mensajes As List(Of String)) As Excel.Worksheet
        ' Takes the last message box and uses its last non-empty line as the saved file's path, so
        ' the message has to end with the path on a line of its own.
        Dim Ruta As String = Mensajes.Last().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last()
        Dim App As New Excel.Application
        ' The workbook is opened read-only without updating links, and the first sheet is
        ' returned.
        Return App.Workbooks.Open(Ruta, False, True).Worksheets(1)
    End Function

    ' ---- stock against target ----

    ''' <summary>The query of the screen for the week of Saturday 5 July 2025.</summary>
    Private Shared Function Niveles(ByVal A As String, ByVal B As String, ByVal Sucursal As String) As DataTable
        ' The procedure name travels under the "nameProcedure" key and every other entry is a
        ' parameter. A "-" in a class parameter leaves that ABC class out; @TipoC is always "-"
        ' here.
        Return New GeneralNivelesInventario().GetConsultaSP(New Dictionary(Of String, Object) From {
            {"nameProcedure", "dbo.spr_reporteInventariosMinimo"}, {"@SemanaSeleccionada", #7/5/2025#},
            {"@TipoA", A}, {"@TipoB", B}, {"@TipoC", "-"}, {"@Sucursal", Sucursal}})
    End Function

    <Fact>
    Public Sub ExistenciasDeDosSucursalesBajoYSobreElObjetivoYLosSkuDeUna()
        Dim F As FrmExistenciasvsObjetivo = Abrir(Of FrmExistenciasvsObjetivo)(Principal.MnuExistenciasvsObjetivo)
        ' The form moves the chosen day to the Saturday that closes its week, which is also the
        ' week Niveles queries.
        F.dtp_Semana.Value = #7/2/2025#
        Assert.Equal(#7/5/2025#, F.dtp_Semana.Value.Date)
        F.chk_A.Checked = True
        Clic(F, "btnBuscar")
        ' With class A only, two branches come back, each with its critical percentage, and the
        ' chart gets one point per branch.
        Assert.Equal({"GDL", "MTY"}, Columna(F.dgv_Sucursales, "Sucursal"))
        Assert.Equal({300D, 50D}, Columna(F.dgv_Sucursales, "% Critico").Select(Function(v) CDec(v)).ToArray())
        Assert.Equal(2, F.chart_DashBorad.Series("Existencias").Points.Count)

        ' Double-clicking the second branch row drills into its SKUs. The same grid and chart are
        ' rebound, so columns such as "SKU" and "Existencias" replace the branch columns.
        Celda(F.dgv_Sucursales, "CellDoubleClick", 1)
        Assert.Equal({"100001", "100002"}, Columna(F.dgv_Sucursales, "SKU"))
        Assert.Equal(5D, CDec(F.dgv_Sucursales.Rows(0).Cells("Existencias").Value))
        Assert.Equal("100001", F.chart_DashBorad.Series("Inv Critico").Points(0).AxisLabel)
        Assert.Equal(10.0, F.chart_DashBorad.Series("Inv Critico").Points(0).YValues(0))
        F.Close()
    End Sub

    <Fact>
    Public Sub LaClaseAbcFiltraYSinClaseNoHayRenglones()
        ' With all three classes left out, the procedure returns no rows.
        Assert.Equal(0, Niveles("-", "-", "NA").Rows.Count)
        Dim SoloB As DataTable = Niveles("-", "B", "NA")
        Assert.Equal("GDL", SoloB.Rows.Cast(Of DataRow).Single()("Sucursal"))
        ' Class B alone leaves a single GDL row at 60 % critical.
        Assert.Equal(60D, CDec(SoloB.Rows(0)("% Critico")))
    End Sub

    <Fact>
    Public Sub ExportarTodoDaUnaTablaDeExcelPorSucursalYSku()
        Dim Forma As New Form
        ' AllowUserToAddRows is turned off so the export sees only the query's rows and no blank
        ' new row.
        Dim Grid As New DataGridView With {.AllowUserToAddRows = False}
        ' The form supplies the BindingContext. Without it, setting DataSource on a grid produces
        ' no rows.
        Forma.Controls.Add(Grid)
        Forma.Show()
        Grid.DataSource = Niveles("A", "-", "T")
        Dim P As New Pantalla
        ' Correr records the message box in which the export reports where it saved the workbook.
        P.Correr(Sub() Call New GeneralNivelesInventario().ExportarGridAExcelConFormaTabla(Grid))
        Forma.Close()
        Dim Libro As Excel.Worksheet = Hoja(P.Mensajes)
        Assert.Equal({"Sucursal", "SKU"}, {Libro.Cells(1, 1).Value, Libro.Cells(1, 2).Value})
        ' Rows 2 to 5 hold the four class-A rows grouped by branch. The empty row 6 below proves
        ' there are no more.
        Assert.Equal({"GDL", "GDL", "MTY", "MTY"}, Enumerable.Range(2, 4).Select(Function(r) CStr(Libro.Cells(r, 1).Value)).ToArray())
        Assert.Null(Libro.Cells(6, 1).Value)
    End Sub

    ' ---- purchase-order tracking ----

    Private Function Seguimiento() As FrmSeguimiento_Pedidos
        Dim F As FrmSeguimiento_Pedidos = Abrir(Of FrmSeguimiento_Pedidos)(Principal.MnuSeguimientoPedidos)
        ' A window from 60 days ago up to today, so requests created relative to today fall inside
        ' it.
        F.dtp_Inicio.Value = Date.Today.AddDays(-60)
        F.dtp_Fin.Value = Date.Today
        Return F
    End Function

    <Fact>
    Public Sub DosPedidosEnTransitoConSuDetalleSuAvanceYSuExportacion()
        Dim F As FrmSeguimiento_Pedidos = Seguimiento()
        ' The detail panel stays collapsed until an order row is clicked.
        Assert.True(F.splC_Grids.Panel2Collapsed)
        F.cmbEstatus.SelectedValue = "EN TRANSITO"
        Clic(F, "CmdRefrescar")
        Assert.Equal({"R-1001", "R-1002"}, Columna(F.dgv_TPedidos, "Id Rastreo"))

        ' R-1001: 15 days planned from its reception, 10 gone; R-1002 has no arrival date yet.
        Celda(F.dgv_TPedidos, "CellClick", 0)
        ' Clicking a row opens the detail panel, fills it with that order's articles and sets the
        ' arrival progress bar.
        Assert.False(F.splC_Grids.Panel2Collapsed)
        Assert.Equal({"100001", "100002"}, Columna(F.dgv_detalle, "Articulo"))
        Assert.Equal({15, 10}, {F.pgbar_llegada.Maximum, F.pgbar_llegada.Value})
        Celda(F.dgv_TPedidos, "CellClick", 1)
        Assert.Equal({"200001"}, Columna(F.dgv_detalle, "Articulo"))
        ' Without an arrival date the bar stays at 0.
        Assert.Equal(0, F.pgbar_llegada.Value)

        Dim P As New Pantalla
        ' The export reports the saved path in a message box, which Hoja then reads.
        P.Correr(Sub() Clic(F, "ExportarSeleccion"))
        Dim Libro As Excel.Worksheet = Hoja(P.Mensajes)
        Assert.Equal({"Id Rastreo", "Estatus"}, {Libro.Cells(1, 1).Value, Libro.Cells(1, 2).Value})
        Assert.Equal({"R-1001", "R-1002"}, {Libro.Cells(2, 1).Value, Libro.Cells(3, 1).Value})
    End Sub

    <Fact>
    Public Sub LosFiltrosDeRastreoYProveedorYElPedidoEliminadoEnRojo()
        Dim F As FrmSeguimiento_Pedidos = Seguimiento()
        Clic(F, "CmdRefrescar")
        ' Without filters all five orders are listed. The fifth, a deleted one, is painted red
        ' while the others are not.
        Assert.Equal({"R-1001", "R-1002", "R-1003", "R-1004", "R-1005"}, Columna(F.dgv_TPedidos, "Id Rastreo"))
        Assert.Equal(Drawing.Color.Red, F.dgv_TPedidos.Rows(4).DefaultCellStyle.BackColor)
        Assert.NotEqual(Drawing.Color.Red, F.dgv_TPedidos.Rows(0).DefaultCellStyle.BackColor)

        ' The supplier is typed as a number: 102 is supplier 000102.
        F.txtProveedorConsulta.Text = "102"
        Clic(F, "CmdRefrescar")
        ' Only orders of supplier 000102 remain.
        Assert.Equal({"R-1002", "R-1005"}, Columna(F.dgv_TPedidos, "Id Rastreo"))

        ' The supplier filter is cleared so only the unknown tracking id filters, and it matches
        ' nothing.
        F.txtProveedorConsulta.Text = ""
        F.txtRastreo.Text = "R-9999"
        Clic(F, "CmdRefrescar")
        Assert.Equal(0, F.dgv_TPedidos.Rows.Count)
    End Sub

    ' ---- sales orders in back order ----

    ''' <summary>Opens the comment of a grid row, writes Texto (when given) and saves; returns the comment it showed.</summary>
    Private Shared Function Comentario(ByVal F As frmPedidosVtaEnBackOrder, ByVal Renglon As Integer, ByVal Texto As String) As String
        ' The handler reads the comment dialog's current text first, so callers get what the row
        ' had before any change.
        Dim Leido As String = Nothing
        Dim P As New Pantalla(Sub(m)
                                  Leido = Pantalla.Control(Of TextBox)(m, "txtComentarios").Text
                                  ' Only Nothing closes the dialog without saving. An empty string
                                  ' is not Nothing, so "" is written and saved.
                                  If Texto Is Nothing Then m.Close() : Return
                                  Pantalla.Control(Of TextBox)(m, "txtComentarios").Text = Texto
                                  Pantalla.Control(Of Button)(m, "btnGuardar").PerformClick()
                              End Sub)
        ' Double-clicking the row is what opens the comment dialog.
        P.Correr(Sub() Celda(F.Grid, "CellDoubleClick", Renglon))
        Return Leido
    End Function

    <Fact>
    Public Sub UnBackOrderConSuComentarioGuardadoYLeido()
        Dim F As frmPedidosVtaEnBackOrder = Abrir(Of frmPedidosVtaEnBackOrder)(Principal.MnuPedidosVtaBackOrder)
        ' It opens on the first company, region, zone and branch (MTY), in back order.
        Assert.Equal({"MTY"}, F.lbSucursales.SelectedItems.Cast(Of String).ToArray())
        Clic(F, "cmdRefrescar")
        ' The third row is the totals row, which has no movement.
        Assert.Equal({"PV-MTY-0001", "PV-MTY-0002", ""}, Columna(F.Grid, "ColMovimiento"))
        ' The total is compared through FormatNumber with two decimals, so the check follows the
        ' current culture's number format.
        Assert.Equal(FormatNumber(6, 2), F.Grid.Rows(2).Cells("ColCantidad").Value)

        Comentario(F, 0, "Surte el proveedor el lunes")
        ' After saving, the grid row shows the new comment straight away.
        Assert.Equal("Surte el proveedor el lunes", F.Grid.Rows(0).Cells("colCOmentarios").Value)
        ' Reopening with Nothing only reads, which proves the comment was stored.
        Assert.Equal("Surte el proveedor el lunes", Comentario(F, 0, Nothing))
    End Sub

    <Fact>
    Public Sub SinClienteTrasEscribirUnoYBorrarloSeListanTodos()
        Dim F As frmPedidosVtaEnBackOrder = Abrir(Of frmPedidosVtaEnBackOrder)(Principal.MnuPedidosVtaBackOrder)
        ' The test raises LostFocus on the customer box after each change, as leaving the box
        ' would, before refreshing.
        Dim PierdeFoco = GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance)
        F.txtCliente.Text = "2"
        PierdeFoco.Invoke(F.txtCliente, {EventArgs.Empty})
        Clic(F, "cmdRefrescar")
        ' Customer 2 has only PV-MTY-0002, followed by the totals row.
        Assert.Equal({"PV-MTY-0002", ""}, Columna(F.Grid, "ColMovimiento"))
        F.txtCliente.Text = ""
        PierdeFoco.Invoke(F.txtCliente, {EventArgs.Empty})
        Clic(F, "cmdRefrescar")
        ' Once the box is emptied, both MTY orders are listed again.
        Assert.Equal({"PV-MTY-0001", "PV-MTY-0002", ""}, Columna(F.Grid, "ColMovimiento"))
    End Sub

    <Fact>
    Public Sub UnComentarioVacioSeQuitaYSinSucursalOSinRenglonesNoHayBackOrder()
        ' Deleting first means a rerun leaves exactly one seeded comment for the GDL order.
        Using Cmd As New SqlCommand("Delete From alm.Coments_BackOrders Where Pedido = 'PV-GDL-0001';" &
                                    " Insert Into alm.Coments_BackOrders (Pedido, Articulo, Comentario) Values ('PV-GDL-0001', '100001', 'Entrega parcial')", Glb_cnnServer)
            Cmd.ExecuteNonQuery()
        End Using
        Dim F As frmPedidosVtaEnBackOrder = Abrir(Of frmPedidosVtaEnBackOrder)(Principal.MnuPedidosVtaBackOrder)
        ' Checking every region, zone and branch adds GDL, whose order sorts first.
        F.ChkRegiones.Checked = True
        F.ChkZonas.Checked = True
        F.ChkSucursales.Checked = True
        Clic(F, "cmdRefrescar")
        Assert.Equal({"PV-GDL-0001", "PV-MTY-0001", "PV-MTY-0002", ""}, Columna(F.Grid, "ColMovimiento"))
        ' Saving an empty comment returns the old text. Afterwards the grid shows "" and the table
        ' row is gone.
        Assert.Equal("Entrega parcial", Comentario(F, 0, ""))
        Assert.Equal("", F.Grid.Rows(0).Cells("colCOmentarios").Value)
        Using Cmd As New SqlCommand("Select Count(*) From alm.Coments_BackOrders Where Pedido = 'PV-GDL-0001'", Glb_cnnServer)
            Assert.Equal(0, CInt(Cmd.ExecuteScalar()))
        End Using

        ' A customer with no order: only the totals row.
        F.txtCliente.Text = "000009"
        Clic(F, "cmdRefrescar")
        ' A customer without orders leaves only the totals row, at zero.
        Assert.Equal({FormatNumber(0, 2)}, Columna(F.Grid, "ColCantidad"))
        ' The window title carries the record count and ends with a space.
        Assert.EndsWith("(0) Registros Encontrados ", F.Text)

        ' No branch: the query does not run.
        F.ChkSucursales.Checked = False
        Dim P As New Pantalla
        P.Correr(Sub() Clic(F, "cmdRefrescar"))
        ' The check stops the refresh with this single message and runs no query.
        Assert.Equal({"Debes especificar al menos una Sucursal"}, P.Mensajes)
    End Sub

End Class
