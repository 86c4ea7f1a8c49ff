Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports OfficeOpenXml

''' <summary>
''' Physical counts (frmInvFisicos, frmInvFisicoMasivo), opened from MdiPrincipal's menu as ROOT.
''' Each test uses a period of its own and deletes its counts at the end.
''' </summary>
<Collection("Pantallas")>
Public Class InvFisicosTests

    ''' <summary>
    ''' This is the main window that Abrir creates and Cerrar closes, so each test holds at most one
    ''' open.
    ''' </summary>
    Private Principal As MdiPrincipal

    ''' <summary>
    ''' Loads ROOT's data and restores the seed stock of store '01'. Then it opens the count screen
    ''' through the menu and returns its only child of that type; Single throws if the menu opened
    ''' none or more than one.
    ''' </summary>
    Private Function Abrir() As frmInvFisicos
        CargaDatosUsuario("ROOT")
        ' The seed stock of the counted articles, whatever other screens' tests moved.
        Sql("Update Existencias Set Existencia = Case When Tienda = '01' And Articulo = '100001' Then 50 When Tienda = '01' And Articulo = '100002' Then 10 " &
            "When Tienda = '01' And Articulo = '200001' Then 30 Else Existencia End Where Tienda = '01'")
        Principal = New MdiPrincipal
        Principal.Show()
        Principal.MnuInvFisicos.PerformClick()
        Return Principal.MdiChildren.OfType(Of frmInvFisicos)().Single()
    End Function

    ''' <summary>
    ''' Teardown for one year and period. Details are deleted before headers because the subquery
    ''' finds the details through the headers' Movimiento: with the headers gone first, their
    ''' details could no longer be matched. The four adjustment columns that imports write into
    ''' Existencias are then zeroed for the three articles.
    ''' </summary>
    Private Sub Cerrar(ByVal Ejercicio As Integer, ByVal Periodo As Integer)
        If Principal IsNot Nothing Then Principal.Close()
        Sql("Delete From InvFisicosDet Where Movimiento In (Select Movimiento From InvFisicos Where Ejercicio = @P0 And Periodo = @P1)", Ejercicio, Periodo)
        Sql("Delete From InvFisicos Where Ejercicio = @P0 And Periodo = @P1", Ejercicio, Periodo)
        Sql("Update Existencias Set Faltante = 0, Dañado = 0, Obsoleto = 0, Sobrante = 0 Where Articulo In ('100001', '100002', '200001')")
    End Sub

    Private Shared Function Sql(ByVal Texto As String, ByVal ParamArray Valores() As Object) As Object
        Dim Cmd As New SqlCommand(Texto, Glb_cnnServer)
        For i As Integer = 0 To Valores.Length - 1
            Cmd.Parameters.AddWithValue("@P" & i, Valores(i))
        Next
        Return Cmd.ExecuteScalar()
    End Function

    Private Shared Sub Clic(ByVal F As Form, ByVal Boton As String)
        Pantalla.Control(Of Button)(F, Boton).PerformClick()
    End Sub

    ''' <summary>A new count through the screen: Nuevo, the header, Aceptar. Gives its movement.</summary>
    Private Shared Function Nuevo(ByVal F As frmInvFisicos, ByVal P As Pantalla, ByVal Sucursal As String, ByVal Ejercicio As String, ByVal Mes As String, ByVal Origen As Integer) As String
        Clic(F, "cmdNuevo")
        F.cboSucursal.Text = Sucursal
        F.CboEjercicio.Text = Ejercicio
        F.CboMes.Text = Mes
        ' The origin decides where the system stock comes from. With 0, the first test sees the
        ' seeded 50 for 100001; with 2, it sees 22.
        F.cboOrigenExistencia.SelectedValue = Origen
        ' Aceptar runs inside Correr because saving raises a message that Pantalla records in
        ' Mensajes.
        P.Correr(Sub() Clic(F, "CmdAceptar"))
        Return F.txtMovimiento.Text
    End Function

    ''' <summary>The line of an article of the count on the screen.</summary>
    Private Shared Function Linea(ByVal F As frmInvFisicos, ByVal Articulo As String) As DataGridViewCellCollection
        ' Single throws if the article is missing from the count or appears twice.
        Return F.GridArti.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("Articulo").Value) = Articulo).Cells
    End Function

    ''' <summary>Refreshes the list and makes the row of the movement the current one; gives its index.</summary>
    Private Shared Function Fila(ByVal F As frmInvFisicos, ByVal Movimiento As String) As Integer
        ' Refreshing first makes a movement inserted straight through SP_InsertaInvFisico appear
        ' in the list. Setting CurrentCell makes the screen's buttons act on that row.
        Clic(F, "cmdRefrescar")
        Dim R As DataGridViewRow = F.Grid.Rows.Cast(Of DataGridViewRow)().Single(Function(x) CStr(x.Cells("ColMovimiento").Value) = Movimiento)
        F.Grid.CurrentCell = R.Cells("ColMovimiento")
        Return R.Index
    End Function

    ''' <summary>Opens the screen on a new count of 2030 from the live stock, in capture (Modificar). Gives its movement.</summary>
    Private Function EnCaptura(ByRef F As frmInvFisicos, ByVal Sucursal As String, ByVal Mes As String) As String
        F = Abrir()
        ' The header is created directly through the insert routine, not the screen. The first
        ' element of the result is the new movement number.
        Dim Movimiento As String = SP_InsertaInvFisico({"EAGLE", Sucursal, "2030", Mes, "1", Nothing})(0)
        Fila(F, Movimiento)
        ' Modificar puts the selected count into capture, which Capturar, grid edits and Importar
        ' need.
        Clic(F, "cmdModificar")
        Return Movimiento
    End Function

    ''' <summary>
    ''' Types an article and its counted quantity, then clicks the add button inside Correr, so any
    ''' refusal lands in P.Mensajes.
    ''' </summary>
    Private Shared Sub Capturar(ByVal F As frmInvFisicos, ByVal P As Pantalla, ByVal Articulo As String, ByVal Cantidad As String)
        F.TxtCodigoArticulo.Text = Articulo
        F.txtExFisica.Text = Cantidad
        P.Correr(Sub() Clic(F, "cmdAgregaaArt"))
    End Sub

    <Fact>
    Public Sub UnConteoSeCreaDeLaExistenciaActualODeUnSnapshot()
        Try
            Dim F As frmInvFisicos = Abrir()
            Dim P As New Pantalla
            Dim Mty As String = Nuevo(F, P, "MTY", "2030", "01", 0)
            ' Sorting makes the check independent of the grid's row order.
            Assert.Equal({"100001", "100002", "200001"}, F.GridArti.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Articulo").Value)).OrderBy(Function(a) a))
            Assert.Equal(50D, CDec(Linea(F, "100001")("ExistenciaSistema").Value))
            ' Cancelling resets the header so the second Nuevo starts a new count.
            Clic(F, "CmdCancela")
            Dim Gdl As String = Nuevo(F, P, "GDL", "2030", "01", 2)
            Assert.Equal(22D, CDec(Linea(F, "100001")("ExistenciaSistema").Value))
            ' The snapshot values 22 units at a total cost of 18700, which is 850 per unit.
            Assert.Equal(18700D, CDec(Linea(F, "100001")("ColCostoTotalSistema").Value))
            Assert.Equal({"El Registro de Inventarios " & Mty & "   Ha Sido Dado De Alta Correctamente",
                          "El Registro de Inventarios " & Gdl & "   Ha Sido Dado De Alta Correctamente"}, P.Mensajes)
            ' Both counts are saved open (Estatus 0) with Responsable 1.
            Assert.Equal(2, CInt(Sql("Select Count(*) From InvFisicos Where Ejercicio = @P0 And Periodo = @P1 And Responsable = 1 And Estatus = 0", 2030, 1)))
        Finally
            Cerrar(2030, 1)
        End Try
    End Sub

    <Fact>
    Public Sub UnConteoSinEjercicioOYaExistenteNoSeCrea()
        Try
            Dim F As frmInvFisicos = Abrir()
            Dim P As New Pantalla
            ' Three attempts follow: an empty year is refused (message 0), the valid one is
            ' created (message 1), and the same branch, year and month after Cancel is refused
            ' (message 2). Only one header for period 2 remains.
            Nuevo(F, P, "MTY", "", "02", 0)
            Nuevo(F, P, "MTY", "2030", "02", 0)
            Clic(F, "CmdCancela")
            Nuevo(F, P, "MTY", "2030", "02", 0)
            Assert.Equal("Debes especificar el Ejercicio del Inventario", P.Mensajes(0))
            Assert.Equal("El Registro de Inventarios no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", P.Mensajes(2))
            Assert.Equal(1, CInt(Sql("Select Count(*) From InvFisicos Where Ejercicio = @P0 And Periodo = @P1", 2030, 2)))
        Finally
            Cerrar(2030, 2)
        End Try
    End Sub

    <Fact>
    Public Sub LaCapturaPorArticuloGuardaElConteoYMuestraLasDiferencias()
        Try
            Dim F As frmInvFisicos = Nothing
            Dim Movimiento As String = EnCaptura(F, "MTY", "03")
            Dim P As New Pantalla
            Capturar(F, P, "100001", "48")
            Capturar(F, P, "100002", "12")
            Assert.Empty(P.Mensajes)
            ' Diferencia is system minus counted: 50 − 48 = 2 and 10 − 12 = −2.
            Assert.Equal(2D, CDec(Linea(F, "100001")("Diferencia").Value))
            Assert.Equal(-2D, CDec(Linea(F, "100002")("Diferencia").Value))
            ' The count is edited straight in the grid cell, without the add button. Aceptar then
            ' stores 30 − 29 = 1 as AjusteSalidas.
            Linea(F, "200001")("ExistenciaFisica").Value = 29D
            P.Correr(Sub() Clic(F, "CmdAceptar"))
            Assert.Equal({"Se actualizo la información  Satisfactoriamente"}, P.Mensajes)
            Assert.Equal(1D, CDec(Sql("Select AjusteSalidas From InvFisicosDet Where Movimiento = @P0 And Articulo = @P1", Movimiento, "200001")))
            ' The list shows the litres of the oils: 50 and 10 in the system, 48 and 12 counted.
            Dim R As DataGridViewRow = F.Grid.Rows(Fila(F, Movimiento))
            ' The oils hold 19 and 208 litres per unit: in the system 50×19 + 10×208 = 3030,
            ' counted 48×19 + 12×208 = 3408. Both are formatted to 2 decimals, like the grid text.
            Assert.Equal(FormatNumber(50 * 19 + 10 * 208, 2), R.Cells("ColLtsSistema").Value)
            Assert.Equal(FormatNumber(48 * 19 + 12 * 208, 2), R.Cells("ColLtsFisico").Value)
        Finally
            Cerrar(2030, 3)
        End Try
    End Sub

    <Fact>
    Public Sub UnArticuloQueNoExisteNoSeCaptura()
        Try
            Dim F As frmInvFisicos = Nothing
            Dim Movimiento As String = EnCaptura(F, "GDL", "04")
            Dim P As New Pantalla
            Capturar(F, P, "999999", "5")
            ' An empty code gets its own message. The single-row assertion checks that neither
            ' attempt added a line.
            Capturar(F, P, "", "5")
            Assert.Equal({"El Registro del Articulo No Pudo Registrarse Correctamente , El articulo 999999 no existe",
                          "Debes especificar el Articulo a Agregar"}, P.Mensajes)
            Assert.Equal(1, F.GridArti.Rows.Count)
        Finally
            Cerrar(2030, 4)
        End Try
    End Sub

    ''' <summary>Imports the sheet named after the count from a workbook that the test writes.</summary>
    Private Function Importar(ByVal F As frmInvFisicos, ByVal Hoja As String, ByVal Filas As Object()()) As Pantalla
        ' The GUID keeps each workbook's name unique across tests and runs. The file is deleted
        ' once the import returns.
        Dim Archivo As String = Path.Combine(Path.GetTempPath(), "invfisico13_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Using Paquete As New ExcelPackage(New FileInfo(Archivo))
            ' The sheet name is what the screen looks for; the success cases pass the movement
            ' number.
            Dim H As ExcelWorksheet = Paquete.Workbook.Worksheets.Add(Hoja)
            For i As Integer = 0 To Filas.Length - 1
                For c As Integer = 0 To Filas(i).Length - 1
                    ' Worksheet cells are 1-based, so array row i, column c goes to cell (i+1,
                    ' c+1). No header row is written.
                    H.Cells(i + 1, c + 1).Value = Filas(i)(c)
                Next
            Next
            Paquete.Save()
        End Using
        ' This handler drives the file dialog that the import opens. It types the path into the
        ' first editable combo box and clicks the first button whose text is Open.
        Dim P As New Pantalla(Sub(d)
                                  d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Archivo
                                  d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                              End Sub)
        P.Correr(Sub() Clic(F, "BtnImportarExcel"))
        ' The file is deleted only after Correr returns, so it exists for the whole import.
        File.Delete(Archivo)
        Return P
    End Function

    <Fact>
    Public Sub UnLibroDeExcelCargaElConteoDeLaHojaDelMovimiento()
        Try
            Dim F As frmInvFisicos = Nothing
            Dim Movimiento As String = EnCaptura(F, "MTY", "05")
            ' The columns are article, description, unit, system, counted, difference and system
            ' again, then adjustments. The assertions below show the eighth column landing in
            ' Faltante and the ninth in Dañado.
            Dim P As Pantalla = Importar(F, Movimiento, {
                New Object() {"100001", "ACEITE", "CUBETA", 50, 47, 3, 50, 3, 0, 0, 0},
                New Object() {"100002", "HIDRAULICO", "TAMBOR", 10, 10, 0, 10, 0, 1, 0, 0},
                New Object() {"200001", "FILTRO", "PIEZA", 30, 31, -1, 30, 0, 0, 0, 1}})
            Assert.Equal({"La Importacin del Inventario Fisico se ha Cargado Satisfactoriamente"}, P.Mensajes)
            Assert.Equal(47D, CDec(Linea(F, "100001")("ExistenciaFisica").Value))
            Assert.Equal(31D, CDec(Sql("Select ExistenciaFisica From InvFisicosDet Where Movimiento = @P0 And Articulo = @P1", Movimiento, "200001")))
            ' The import writes the adjustments into Existencias of store '01', which is why
            ' Cerrar zeroes those columns.
            Assert.Equal(3D, CDec(Sql("Select Faltante From Existencias Where Tienda = '01' And Articulo = @P0", "100001")))
            Assert.Equal(1D, CDec(Sql("Select Dañado From Existencias Where Tienda = '01' And Articulo = @P0", "100002")))
        Finally
            Cerrar(2030, 5)
        End Try
    End Sub

    <Fact>
    Public Sub UnLibroSinLaHojaDelMovimientoOUnArticuloFueraDelConteoNoCambianElConteo()
        Try
            Dim F As frmInvFisicos = Nothing
            Dim Movimiento As String = EnCaptura(F, "GDL", "06")
            ' The sheet has the wrong name, so nothing is imported and the message names the sheet
            ' the screen expected.
            Dim P As Pantalla = Importar(F, "Hoja1", {New Object() {"100001", "ACEITE", "CUBETA", 20, 15}})
            Assert.Equal({"La hoja  " & Movimiento & " para el inventaro actual no existe en el Archivo de Excel"}, P.Mensajes)
            Assert.Equal(0D, CDec(Linea(F, "100001")("ExistenciaFisica").Value))
            ' The counted line's row stops at the counted quantity: its empty cells import as nothing.
            P = Importar(F, Movimiento, {New Object() {"200001", "FILTRO", "PIEZA", 0, 7, -7, 0, 0, 0, 0, 0}, New Object() {"100001", "ACEITE", "CUBETA", 20, 19}})
            Assert.Equal({"La Importacin del Inventario Fisico se ha Cargado Satisfactoriamente"}, P.Mensajes)
            ' The row for 200001 is not in GDL's count, so it is skipped, and the detail keeps its
            ' single line, updated to 19.
            Assert.Equal(1, CInt(Sql("Select Count(*) From InvFisicosDet Where Movimiento = @P0", Movimiento)))
            Assert.Equal(19D, CDec(Sql("Select ExistenciaFisica From InvFisicosDet Where Movimiento = @P0 And Articulo = @P1", Movimiento, "100001")))
        Finally
            Cerrar(2030, 6)
        End Try
    End Sub

    <Fact>
    Public Sub UnConteoAbiertoSeCierraYSeEliminaYUnoCerradoYaNo()
        Try
            Dim F As frmInvFisicos = Abrir()
            Dim Cerrado As String = SP_InsertaInvFisico({"EAGLE", "MTY", "2030", "07", "1", Nothing})(0)
            Dim Abierto As String = SP_InsertaInvFisico({"EAGLE", "GDL", "2030", "07", "1", Nothing})(0)
            Dim P As New Pantalla
            ' Invokes the grid's protected OnCellContentClick by reflection for column 0 of the
            ' given row. This reproduces a click on the action cell's content, which PerformClick
            ' cannot do.
            Dim ClicAccion = Sub(i As Integer) GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.Grid, {New DataGridViewCellEventArgs(0, i)})
            Dim Renglon As Integer = Fila(F, Cerrado)
            ' The action on an open count closes it, setting Estatus to 1.
            P.Correr(Sub() ClicAccion(Renglon))
            Assert.Equal(1, CInt(Sql("Select Estatus From InvFisicos Where Movimiento = @P0", Cerrado)))
            ' The index is taken again because Fila refreshes the list, which now shows the count
            ' as CERRADO.
            Renglon = Fila(F, Cerrado)
            Assert.Equal("CERRADO", F.Grid.Rows(Renglon).Cells("ColEstatus").Value)
            ' On the closed count, closing, deleting and modifying are each refused with their own
            ' message.
            P.Correr(Sub() ClicAccion(Renglon))
            P.Correr(Sub() Clic(F, "cmdEliminar"))
            P.Correr(Sub() Clic(F, "cmdModificar"))
            Fila(F, Abierto)
            ' The confirmation is answered so that deletion goes ahead, as the last expected
            ' message shows. The deletion also removes the count's detail lines.
            P.Correr(Sub() Clic(F, "cmdEliminar"))
            Assert.Equal({"El Estatus del registro de Inventario Fisico ha sido Cerrado satisfactoriamemnte ",
                          "El Registro de Inventario Seleccionado : " & Cerrado & " No Presenta un Estatus Abierto de Captura, no es Posible Cerrarlo",
                          "El Registro de Inventario Seleccionado : " & Cerrado & " No Presenta un Estatus de Captura, no es Posible Eliminarlo",
                          "El Registro de Inventario Seleccionado : " & Cerrado & " No Presenta un Estatus de Captura, no es Posible Modificarlo",
                          "Deseas Eliminar El Registro de Inventario : " & Abierto & " ?",
                          "El Registro de Inventarios  " & Abierto & " se ha eliminado satisfactoriamente "}, P.Mensajes)
            Assert.Equal({Cerrado}, F.Grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("ColMovimiento").Value)).Where(Function(m) m = Cerrado Or m = Abierto))
            Assert.Equal(0, CInt(Sql("Select Count(*) From InvFisicosDet Where Movimiento = @P0", Abierto)))
        Finally
            Cerrar(2030, 7)
        End Try
    End Sub

    <Fact>
    Public Sub ElMasivoGeneraLasSucursalesQueNoTienenConteoDelPeriodoDelSnapshot()
        Try
            Dim F As frmInvFisicos = Abrir()
            Dim Contexto As String = ""
            ' This is the handler for the mass dialog. It picks snapshot 1 and keeps the context
            ' label before generating. It clicks Generar, and clicks Cancelar if the dialog is
            ' still visible so the modal returns. The same handler serves both button presses.
            Dim Generar = Sub(d As Form)
                              Dim M As frmInvFisicoMasivo = CType(d, frmInvFisicoMasivo)
                              M.cboSnapshot.SelectedValue = 1
                              Contexto = M.lblCtx.Text
                              M.btnGenerar.PerformClick()
                              If M.Visible Then M.btnCancelar.PerformClick()
                          End Sub
            Dim P As New Pantalla(Generar, Generar)
            P.Correr(Sub() F.btnGenerarMasivoSnap.PerformClick())
            ' This collects the branches of the 2025-11 counts. The branch is read from the column
            ' named DataGridViewTextBoxColumn1.
            Dim Sucursales As List(Of String) = F.Grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CInt(r.Cells("ColEjercicio").Value) = 2025 And CInt(r.Cells("ColPeriodo").Value) = 11).Select(Function(r) CStr(r.Cells("DataGridViewTextBoxColumn1").Value)).ToList()
            Assert.Equal({"GDL", "MTY"}, Sucursales.OrderBy(Function(s) s))
            Assert.Equal(2, CInt(Sql("Select Count(*) From InvFisicosDet D Inner Join InvFisicos F On F.Movimiento = D.Movimiento Where F.Ejercicio = @P0 And F.Periodo = @P1 And F.Id_Sucursal = 'MTY'", 2025, 11)))
            ' The total system cost of the generated lines across both branches is 45300.
            Assert.Equal(45300D, CDec(Sql("Select Sum(D.CostoTotalSistema) From InvFisicosDet D Inner Join InvFisicos F On F.Movimiento = D.Movimiento Where F.Ejercicio = @P0 And F.Periodo = @P1", 2025, 11)))
            P.Correr(Sub() F.btnGenerarMasivoSnap.PerformClick())
            ' On the second run the context reports that both branches already have the period, so
            ' no header is added and 0 are generated.
            Assert.Contains("ya existe (2 sucursales)", Contexto)
            Assert.Equal(2, CInt(Sql("Select Count(*) From InvFisicos Where Ejercicio = @P0 And Periodo = @P1", 2025, 11)))
            Assert.Equal("Se generaron 0 inventarios fisicos del periodo 2025-11 (2 sucursales ya lo tenian).", P.Mensajes.Last())
            ' The first run's summary is the second recorded message.
            Assert.StartsWith("Se generaron 2 inventarios fisicos del periodo 2025-11", P.Mensajes(1))
        Finally
            Cerrar(2025, 11)
        End Try
    End Sub

End Class
