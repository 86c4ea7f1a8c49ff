Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' Daily warehouse movements, the kardex of an article (with costs and by customs entry) and the
''' operations by structure, on the history of article 100002 at GDL that db/11-kardex.sql seeds:
''' January leaves 10 at 100; February brings 10 at 120 (average 110) and 20 at 140 (average
''' 125), sends 15 to MTY and has a return to the supplier still in capture.
''' </summary>
<Collection("Pantallas")>
Public Class KardexTests

    ''' <summary>
    ''' Unlike the login in InicioTests, this one has no Salir fallback. Every caller passes valid
    ''' credentials, and Abrir asserts that access was granted.
    ''' </summary>
    Private Shared Function Entrar(ByVal Usuario As String, ByVal Password As String) As Action(Of Form)
        Return Sub(f)
                   Pantalla.Control(Of TextBox)(f, "txtUsuario").Text = Usuario
                   Pantalla.Control(Of TextBox)(f, "txtPassword").Text = Password
                   Pantalla.Control(Of Button)(f, "btnVerificar").PerformClick()
               End Sub
    End Function

    ''' <summary>Logs in as the user and opens the screen from the main window's menu.</summary>
    Private Shared Function Abrir(Of T As Form)(ByVal Usuario As String, ByVal Password As String, ByVal Menu As Func(Of MdiPrincipal, ToolStripMenuItem)) As T
        ' Logs in through Acceder with this handler on the dialog. It then shows the default
        ' MdiPrincipal instance from My.Forms, not a new window. Finally it clicks the chosen menu
        ' item and returns the only child of type T.
        Dim P As New Pantalla(Entrar(Usuario, Password))
        Dim Acceso As Boolean
        P.Correr(Sub() Acceso = Global.calvaTix.My.MyApplication.Acceder())
        Assert.True(Acceso)
        Dim Principal As MdiPrincipal = Global.calvaTix.My.MyProject.Forms.MdiPrincipal
        Principal.Show()
        Menu(Principal).PerformClick()
        Return Principal.MdiChildren.OfType(Of T)().Single()
    End Function

    ''' <summary>Article 100002 at GDL in February 2023, on either kardex screen.</summary>
    Private Shared Sub Parametros(ByVal F As Form)
        ' Controls are looked up by name, so the same helper fills both kardex screens, which
        ' share these names.
        Pantalla.Control(Of ComboBox)(F, "Cbo_Id_Sucursal").Text = "GDL"
        Pantalla.Control(Of TextBox)(F, "txt_Articulo").Text = "100002"
        Pantalla.Control(Of DateTimePicker)(F, "DpFechaIni").Value = New Date(2023, 2, 1)
        Pantalla.Control(Of DateTimePicker)(F, "DpFechaFin").Value = New Date(2023, 2, 28)
    End Sub

    Private Shared Function Columna(ByVal Grid As DataGridView, ByVal Nombre As String) As String()
        ' CStr turns an empty cell's Nothing into "", which is how the separator and total rows
        ' show up in the expected arrays.
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(Nombre).Value)).ToArray()
    End Function

    Private Shared Function N(ByVal Valor As Decimal, ByVal Decimales As Integer) As String
        ' FormatNumber uses the current culture, as the grids do, so expected texts match under
        ' any culture.
        Return FormatNumber(Valor, Decimales)
    End Function

    Private Shared Function Escalar(ByVal Sql As String) As Object
        ' Unparameterised statement on the global connection. Updates also go through here, and
        ' their result is ignored.
        Return New SqlCommand(Sql, Glb_cnnServer).ExecuteScalar()
    End Function

    Private Shared Function Boton(ByVal Forma As Form, ByVal Nombre As String) As Button
        Return Pantalla.Control(Of Button)(Forma, Nombre)
    End Function

    ''' <summary>The daily movements of GDL, 13 and 14 February 2023.</summary>
    Private Shared Function Movimientos() As frmMovtosDiariosAlmacen
        Dim F = Abrir(Of frmMovtosDiariosAlmacen)("ROOT", "A", Function(m) m.MnuMovtosDiariosAlmacen)
        F.CboSucursal.Text = "GDL"
        F.DpFechaIni.Value = New Date(2023, 2, 13)
        F.DpFechaFin.Value = New Date(2023, 2, 14)
        Return F
    End Function

    Private Shared Function Reporte() As FrmReporte
        ' Returns the most recently opened report viewer.
        Return Application.OpenForms.OfType(Of FrmReporte)().Last()
    End Function

    <Fact>
    Public Sub LosMovimientosDeDosDiasSeListanYUnoSeImprimeConSuPoliza()
        Dim F = Movimientos()
        Try
            ' This handler checks the policy viewer: the date of K11-0001 and three lines. Closing
            ' the viewer lets the modal call return.
            Dim P As New Pantalla(Sub(v)
                                      Assert.Equal("Fecha: 13/02/2023", CType(v, frmVerCtbPoliza).LblFecha.Text)
                                      Assert.Equal(3, CType(v, frmVerCtbPoliza).Grid.Rows.Count)
                                      v.Close()
                                  End Sub)
            P.Correr(Sub() Boton(F, "cmdRefrescar").PerformClick())
            Assert.Empty(P.Mensajes)
            ' Two days hold four movements: two receipts, the transfer to MTY and the supplier
            ' return still in capture.
            Assert.Equal({"K11-0001", "K11-0002", "K11-0003", "K11-0004"}, Columna(F.Grid, "ColMovimiento"))
            Assert.Equal({"RECPED", "RECPED", "TRAENV", "DEVPRO"}, Columna(F.Grid, "ColTipoMovimiento"))
            Assert.Equal({"13/02/2023", "14/02/2023", "14/02/2023", "14/02/2023"}, Columna(F.Grid, "ColFecha"))
            Assert.Equal({"ACTUALIZAD", "ACTUALIZAD", "ACTUALIZAD", "CAPTURA"}, Columna(F.Grid, "ColEstatus"))
            Assert.Equal(N(1392, 2), F.Grid.Rows(0).Cells("ColSubtotal").Value)
            Assert.Equal("14/02/2023 16:05:00", F.Grid.Rows(3).Cells("ColFum").Value)

            ' The current row decides which movement the summary report prints.
            F.Grid.CurrentCell = F.Grid.Rows(0).Cells("ColMovimiento")
            P.Correr(Sub() Boton(F, "CmdReporteResumido").PerformClick())
            Dim Visor = Reporte()
            ' The viewer shows the report file name and one data line, for article 100002.
            Assert.Equal("Reporte: rptRecPed.rpt", Pantalla.Control(Of Label)(Visor, "LblReporte").Text)
            Dim Datos = Pantalla.Control(Of DataGridView)(Visor, "GridDatos")
            Assert.Equal(1, Datos.Rows.Count)
            Assert.Equal("100002", Datos.Rows(0).Cells("Articulo").Value)
            Visor.Close()

            F.Grid.CurrentCell = F.Grid.Rows(0).Cells("ColPoliza")
            ' OnCellContentClick is invoked by reflection on the Poliza column of row 0, which
            ' simulates a click on that link cell.
            P.Correr(Sub() F.Grid.GetType().GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.Grid, {New DataGridViewCellEventArgs(F.Grid.Columns("ColPoliza").Index, 0)}))
            Assert.Equal({"Deseas Imprimir El Reporte del MOVIMIENTO : K11-0001"}, P.Mensajes)
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ElMovimientoOElTipoFiltranYSinRenglonesNoSeImprime()
        Dim F = Movimientos()
        Try
            ' Filtering the type to DEVPRO leaves only the return.
            F.cboTipoMovimientoConsulta.SelectedValue = "DEVPRO"
            Dim P As New Pantalla
            P.Correr(Sub() Boton(F, "cmdRefrescar").PerformClick())
            Assert.Equal({"K11-0004"}, Columna(F.Grid, "ColMovimiento"))

            ' A movement number is looked up whatever the dates and type say.
            F.DpFechaIni.Value = New Date(2024, 1, 1)
            F.DpFechaFin.Value = New Date(2024, 1, 1)
            F.txtMovimientoConsulta.Text = "K11-0003"
            P.Correr(Sub() Boton(F, "cmdRefrescar").PerformClick())
            Assert.Equal({"K11-0003"}, Columna(F.Grid, "ColMovimiento"))

            F.txtMovimientoConsulta.Text = ""
            P.Correr(Sub() Boton(F, "cmdRefrescar").PerformClick())
            ' With no movement number and a 2024 range, nothing is listed. The summary report then
            ' has no valid current cell and only shows a message.
            Assert.Empty(Columna(F.Grid, "ColMovimiento"))
            P.Correr(Sub() Boton(F, "CmdReporteResumido").PerformClick())
            Assert.Equal({"Selecciona Una Celda Valida e Intenta de Nuevo La Funcion"}, P.Mensajes)
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TodosLosTiposDeHoyEnMtyListanLosTraspasosSembrados()
        Dim F = Abrir(Of frmMovtosDiariosAlmacen)("ROOT", "A", Function(m) m.MnuMovtosDiariosAlmacen)
        Try
            F.CboSucursal.Text = "MTY"
            Dim P As New Pantalla
            P.Correr(Sub() Boton(F, "cmdRefrescar").PerformClick())
            Assert.Empty(P.Mensajes)
            ' The prefix filter with Distinct keeps the check to the four seeded transfers,
            ' whatever other rows the grid holds.
            Assert.Equal({"C08-E1", "C08-E2", "C08-E3", "C08-E4"}, Columna(F.Grid, "ColMovimiento").Where(Function(m) m.StartsWith("C08-E")).Distinct().OrderBy(Function(m) m))
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ElKardexSigueLaExistenciaYElCostoPromedioDeDosRecepcionesYUnTraspaso()
        Dim F = Abrir(Of frmKardexPorArticulo)("ROOT", "A", Function(m) m.MnuKardexPorArticulo)
        Try
            Parametros(F)
            Dim P As New Pantalla
            P.Correr(Sub() Boton(F, "CmdRefrescar").PerformClick())
            Assert.Empty(P.Mensajes)
            Dim G = F.GridKardex
            ' Trace of the rows. Opening is 10 at 100. K11-0001 adds 10 at 120, giving 20 at
            ' (1000+1200)/20 = 110. K11-0002 adds 20 at 140, giving 40 at 5000/40 = 125. The
            ' transfer takes 15 out, leaving 25. A blank row and a totals row follow. The return
            ' in capture is not listed.
            Assert.Equal({"SALINI", "RECPED", "RECPED", "TRAENV", "", ""}, Columna(G, "ColTipoMovto"))
            Assert.Equal({N(10, 4), N(20, 4), N(40, 4), N(25, 4), "", N(25, 4)}, Columna(G, "ColExistencia"))
            Assert.Equal({N(100, 4), N(110, 4), N(125, 4), N(125, 4), "", ""}, Columna(G, "ColCostoProm"))
            ' The value of the stock: before each movement, and after it.
            Assert.Equal({N(1000, 2), N(1000, 2), N(2200, 2), N(5000, 2), "", ""}, Columna(G, "ColCostoAnt"))
            ' After the transfer the value is 5000 − 15×125 = 3125, which is 25×125.
            Assert.Equal({N(1000, 2), N(2200, 2), N(5000, 2), N(3125, 2), "", ""}, Columna(G, "ColCosto_Act"))
            ' The totals row sums the charges, 1200 + 2800 = 4000, and the credits, 1875.
            Assert.Equal({N(0, 2), N(1200, 2), N(2800, 2), N(0, 2), "", N(4000, 2)}, Columna(G, "ColDebe"))
            Assert.Equal({N(0, 2), N(0, 2), N(0, 2), N(1875, 2), "", N(1875, 2)}, Columna(G, "ColHaber"))
            ' The count covers the three movements, leaving out the opening and trailing rows.
            Assert.Equal(" (3) Movimientos Encontrados ", F.Text)
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SinArticuloOConUnoInexistenteNoHayKardexYUnoSinMovimientosQuedaEnCero()
        Dim F = Abrir(Of frmKardexPorArticulo)("ROOT", "A", Function(m) m.MnuKardexPorArticulo)
        Try
            Parametros(F)
            F.txt_Articulo.Text = ""
            Dim P As New Pantalla
            P.Correr(Sub() Boton(F, "CmdRefrescar").PerformClick())
            F.txt_Articulo.Text = "999999"
            P.Correr(Sub() Boton(F, "CmdRefrescar").PerformClick())
            Assert.Equal({"Debes especificar numero de Articulo para Consultar el Kardex.",
                          "El Numero de Articulo especificado no se localizo en la base de datos, verifica codigo de Articulo para continuar"}, P.Mensajes)
            Assert.Equal(0, F.GridKardex.Rows.Count)

            F.txt_Articulo.Text = "200001"
            P.Correr(Sub() Boton(F, "CmdRefrescar").PerformClick())
            Assert.Equal(2, P.Mensajes.Count)
            ' Article 200001 has no movements, so only the opening, blank and total rows appear,
            ' all at 0. The message count stays at 2.
            Assert.Equal({"SALINI", "", ""}, Columna(F.GridKardex, "ColTipoMovto"))
            Assert.Equal({N(0, 4), "", N(0, 4)}, Columna(F.GridKardex, "ColExistencia"))
            Assert.Equal(" (0) Movimientos Encontrados ", F.Text)
        Finally
            F.Close()
        End Try
    End Sub

    ''' <summary>Double-clicks the average cost of the kardex row of a movement (Mono raises CellDoubleClick).</summary>
    Private Shared Sub Recalcular(ByVal F As frmKardexPorArticulo, ByVal P As Pantalla, ByVal Movimiento As String)
        ' Array.IndexOf gives −1 for a movement that is not listed, and Rows(−1) then throws.
        Dim G = F.GridKardex
        Dim Fila As Integer = Array.IndexOf(Columna(G, "ColMovimiento"), Movimiento)
        G.CurrentCell = G.Rows(Fila).Cells("ColCostoProm")
        ' OnCellDoubleClick is invoked by reflection on the average-cost cell of that row.
        P.Correr(Sub() G.GetType().GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(G, {New DataGridViewCellEventArgs(G.Columns("ColCostoProm").Index, Fila)}))
    End Sub

    <Fact>
    Public Sub LosCostosSeOcultanAQuienNoLosVeYSoloQuienTieneElPermisoRecalculaElCostoPromedio()
        Const Costo As String = "Select CostoProm From MovtosInventDet Where Movimiento = 'K11-0002'"
        Try
            Dim F = Abrir(Of frmKardexPorArticulo)("SURTIDOR", "B", Function(m) m.MnuKardexPorArticulo)
            ' Without the right to see costs, cost columns are hidden for SURTIDOR while
            ' quantities stay visible.
            Assert.False(F.GridKardex.Columns("ColCostoProm").Visible)
            Assert.False(F.GridKardex.Columns("ColDebe").Visible)
            Assert.True(F.GridKardex.Columns("ColExistencia").Visible)
            F.Close()

            ' Seeing the costs does not give the right to recalculate them.
            Escalar("Update Gob_Usuarios Set Alm_Ver_Costos = 'SI' Where Usuario = 'SURTIDOR'")
            ' The cost of K11-0002 is zeroed so that a recalculation shows up as a change.
            Escalar("Update MovtosInventDet Set CostoProm = 0 Where Movimiento = 'K11-0002'")
            Dim P As New Pantalla
            ' For SURTIDOR the double-click does nothing: no message, and the cost stays 0. For
            ' ROOT it asks for confirmation and stores 125. ROOT's screen stays open for the
            ' checks after the loop.
            For Each Usuario In {"SURTIDOR", "ROOT"}
                F = Abrir(Of frmKardexPorArticulo)(Usuario, If(Usuario = "ROOT", "A", "B"), Function(m) m.MnuKardexPorArticulo)
                Parametros(F)
                P.Correr(Sub() Boton(F, "CmdRefrescar").PerformClick())
                Recalcular(F, P, "K11-0002")
                If Usuario = "SURTIDOR" Then
                    Assert.Empty(P.Mensajes)
                    Assert.Equal(0D, CDec(Escalar(Costo)))
                    F.Close()
                End If
            Next
            Assert.Equal({"Deseas Recalcular el CostoPromedio del movimiento [ K11-0002] Sucursal [GDL]", "El Registro se Actualizao Correctamente"}, P.Mensajes)
            Assert.Equal(125D, CDec(Escalar(Costo)))
            ' Row 2 is K11-0002, after the opening row and K11-0001. Its recalculated average is
            ' 125.
            Assert.Equal(N(125, 4), F.GridKardex.Rows(2).Cells("ColCostoProm").Value)
            F.Close()
        Finally
            ' Restores the seeded cost and SURTIDOR's right. Reloading ROOT's data undoes the
            ' SURTIDOR logins for later tests.
            Escalar("Update MovtosInventDet Set CostoProm = 125 Where Movimiento = 'K11-0002'")
            Escalar("Update Gob_Usuarios Set Alm_Ver_Costos = 'NO' Where Usuario = 'SURTIDOR'")
            CargaDatosUsuario("ROOT")
        End Try
    End Sub

    <Fact>
    Public Sub ElKardexDeUnPedimentoSigueSusEntradasYSalidas()
        Dim F = Abrir(Of frmKardexPedimentoArticulo)("ROOT", "A", Function(m) m.MnuKardexPedimentoArticulo)
        Try
            Parametros(F)
            ' The search dialog looks up the customs entry by number and accepts it. The screen
            ' then holds the full entry text.
            Dim P As New Pantalla(Sub(s)
                                      Pantalla.Control(Of TextBox)(s, "txtBuscar").Text = "3000102"
                                      Pantalla.Control(Of Button)(s, "CmdBuscar").PerformClick()
                                      Pantalla.Control(Of Button)(s, "CmdAceptar").PerformClick()
                                  End Sub)
            P.Correr(Sub() Boton(F, "btnBuscarPedimento").PerformClick())
            Assert.Equal("23 19 3001 3000102", F.txtPedimento.Text)
            P.Correr(Sub() Boton(F, "CmdRefrescar").PerformClick())
            Assert.Empty(P.Mensajes)
            ' Within this customs entry the opening is 0. The two receipts bring it to 10 and then
            ' 30, and the transfer takes 10 of its 15 units from this entry, leaving 20.
            Assert.Equal({"", "K11-0001", "K11-0002", "K11-0003", "", ""}, Columna(F.GridKardex, "ColMovimiento"))
            Assert.Equal({N(0, 4), N(10, 4), N(30, 4), N(20, 4), "", N(20, 4)}, Columna(F.GridKardex, "ColExistencia"))
            Assert.Equal({N(0, 4), N(0, 4), N(0, 4), N(10, 4), "", N(10, 4)}, Columna(F.GridKardex, "ColSalidas"))
            ' By month, February 2023 opens with what came before its first day, whatever the range dates say.
            F.ChkMensual.Checked = True
            F.CmbEjercicio.Value = 2023
            F.CmbPeriodo.Text = "FEBRERO"
            F.DpFechaIni.Value = New Date(2023, 2, 28)
            P.Correr(Sub() Boton(F, "CmdRefrescar").PerformClick())
            Assert.Equal({N(0, 4), N(10, 4), N(30, 4), N(20, 4), "", N(20, 4)}, Columna(F.GridKardex, "ColExistencia"))
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LasOperacionesDeUnaDivisionVanAlReporteYUnaFamiliaSinMovimientosSeAvisa()
        Dim F = Abrir(Of frmOperPorEstructura)("ROOT", "A", Function(m) m.MnuOperPorEstructura)
        Try
            F.Cbo_Id_Sucursal.Text = "GDL"
            F.Cbo_Estatus.Text = "TODOS"
            F.DpFechaIni.Value = New Date(2023, 2, 13)
            F.DpFechaFin.Value = New Date(2023, 2, 14)
            ' The structure dialog picks division LUB and accepts. Only the division box is filled
            ' on the form.
            Dim P As New Pantalla(Sub(s)
                                      Pantalla.Control(Of ComboBox)(s, "CboDivision").SelectedValue = "LUB"
                                      Pantalla.Control(Of Button)(s, "CmdAceptar").PerformClick()
                                  End Sub)
            P.Correr(Sub() Boton(F, "CmdFiltroEstructura").PerformClick())
            Assert.Equal({"LUB", "", ""}, {F.TxtDivision.Text, F.TxtDepto.Text, F.TxtFamilia.Text})
            P.Correr(Sub() Boton(F, "Cmd_Reporte").PerformClick())
            Assert.Empty(P.Mensajes)
            Dim Visor = Reporte()
            Dim Datos = Pantalla.Control(Of DataGridView)(Visor, "GridDatos")
            Assert.Equal({"K11-0001", "K11-0002", "K11-0003", "K11-0004"}, Columna(Datos, "Movimiento"))
            Assert.Equal("ACEITE HIDRAULICO", Datos.Rows(0).Cells("NomFamilia").Value)
            Assert.Equal("LUBRICANTES", Datos.Rows(0).Cells("NomDivision").Value)
            ' The third data row is the transfer, whose 15 units appear as an exit.
            Assert.Equal(N(15, 2), Datos.Rows(2).Cells("Salida").Value)
            Visor.Close()

            F.TxtDivision.Text = ""
            ' Family FAI alone has no movements in the range, so no report opens and only a
            ' message is shown.
            F.TxtFamilia.Text = "FAI"
            P.Correr(Sub() Boton(F, "Cmd_Reporte").PerformClick())
            Assert.Equal({"No se encontraron Movimientos en Inventario de acuerdo a los parámetros especificados"}, P.Mensajes)
        Finally
            F.Close()
        End Try
    End Sub

End Class
