''' <summary>
''' Shows the inventory movement history (kardex) of one article for a branch, either for one month
''' or for a date range, in a grid with running stock and cost figures. Choosing or typing an
''' article runs txtArticulo_LostFocus, which checks the article exists and loads its details into
''' the header boxes. CmdRefrescar_Click then calls RellenaGridKardex. That method first runs the
''' opening-balance query from EstableceSqlExistencias_Ant to build an opening row, then reads the
''' movements from EstableceSqlKardex, adding one row per movement and finally a totals row.
''' GeneraReporteKardex follows the same two-query order but fills the typed table DtKardex instead
''' of the grid. Double-clicking the average-cost cell of a row can recalculate that movement's
''' costs and then reloads the grid.
''' </summary>
Public Class frmKardexPorArticulo
    Dim Anio As Integer
    Dim Mes As Integer
    Dim dFecha As Date
    Dim NomMes As String
    Dim NomMesAnt As String
    Dim MesAnt As Integer
    Dim Fecha1 As String
    Dim Fecha2 As String

    ''' <summary>
    ''' Typed report table filled only by GeneraReporteKardex; it is cleared at the start of each
    ''' run, so it holds one article's rows at a time.
    ''' </summary>
    Dim DtKardex As New dsAlmacen.rptKardexArticulosDataTable
    ''' <summary>
    ''' Scratch row reused by GeneraReporteKardex: each pass creates a new row from DtKardex, fills
    ''' it and appends it.
    ''' </summary>
    Dim RowTemp As DataRow
    ''' <summary>
    ''' Sets the colors, alignment and font of the grid columns by name, so each of these column
    ''' names must exist in GridKardex or the handler below shows the error.
    ''' </summary>
    Private Sub FormateaGrid()
        On Error GoTo L0

        GridKardex.Columns("ColEntradas").DefaultCellStyle.BackColor = System.Drawing.Color.LightGreen
        GridKardex.Columns("ColSalidas").DefaultCellStyle.BackColor = System.Drawing.Color.LightSalmon
        GridKardex.Columns("ColSep1").DefaultCellStyle.BackColor = System.Drawing.Color.Yellow
        GridKardex.Columns("ColSep2").DefaultCellStyle.BackColor = System.Drawing.Color.Yellow
        GridKardex.Columns("ColSep3").DefaultCellStyle.BackColor = System.Drawing.Color.Yellow
        GridKardex.Columns("ColSep4").DefaultCellStyle.BackColor = System.Drawing.Color.Yellow

        GridKardex.Columns("ColFecha").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        GridKardex.Columns("ColFolio").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        GridKardex.Columns("ColFum").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        GridKardex.Columns("ColAutoNumSuc").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        GridKardex.Columns("ColMovimiento").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter

        GridKardex.Columns("ColExistencia").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColEntradas").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColSalidas").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColCostoProm").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColCostoAnt").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColDebe").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColHaber").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColCosto_Act").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColExAnterior").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColCto_Unit").DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight

        ' Only when the profile is "INCLUYENTE" and the cost-viewing setting is "NO" are the seven
        ' cost and amount columns hidden; quantity columns stay visible for everyone.
        If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" And UCase(Trim(Glb_Alm_Ver_Costos)) = "NO" = True Then
            GridKardex.Columns("ColCostoAnt").Visible = False
            GridKardex.Columns("ColDebe").Visible = False
            GridKardex.Columns("ColHaber").Visible = False
            GridKardex.Columns("ColCosto_Act").Visible = False
            GridKardex.Columns("ColExAnterior").Visible = False
            GridKardex.Columns("ColCto_Unit").Visible = False
            GridKardex.Columns("ColCostoProm").Visible = False
        End If

        GridKardex.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)

        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( FormateaGrid )")

    End Sub

    ''' <summary>
    ''' Columns are formatted before any data is loaded, then the branch combo is filled and the
    ''' period defaults to today.
    ''' </summary>
    Private Sub frmKardexPorArticulo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormateaGrid()

        pubRellenarCboSucursales(Cbo_Id_Sucursal, True, Glb_TipoSucursales_Almacen)

        CmbEjercicio.Value = Year(Today)
        ' SelectedIndex is zero-based, so the current month number minus one picks that month when
        ' the list holds the months in calendar order.
        CmbPeriodo.SelectedIndex = Month(Today) - 1

    End Sub
    ''' <summary>
    ''' Keeps the tab control filling the space below the filter frame; any error from the size
    ''' assignment is ignored by Resume Next.
    ''' </summary>
    Private Sub frmKardexPorArticulo_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        On Error Resume Next
        SSTab.Height = Me.Height - FrameConsultas.Height - 40
    End Sub

    Private Function EstableceSqlExistencias_Ant()
        Dim SqlExist As String

        SqlExist = "  Select Top 1 MI.Fecha,             " &
                                   " MI.Movimiento As Movimiento,  " &
                                   " MID.Articulo,                 " &
                                   " CoalEsce(MID.CostoProm,0) As CostoProm,   " &
                                   " (Select Sum(D.Entrada -D.Salida )         " &
                                   " From MovtosInvent M                       " &
                                   " Inner Join MovtosInventDet D On M.Movimiento = D.Movimiento   " &
                                   " Where M.id_empresa    = @Id_Empresa   " &
                                   " And M.Estatus       = 'Actualizad'        " &
                                   " And D.Id_sucursal= @Id_Sucursal        " &
                                   " And D.Articulo= @Articulo              " &
                                   " And M.Fecha  < @Fecha) As Ex_Ant " &
                                   " From MovtosInvent MI  " &
                                   " Inner Join  MovtosInventDet MID           " &
                                   " On MI.Movimiento = MID.Movimiento      " &
                                   " And MI.id_empresa  = MID.id_empresa       " &
                                   " Where  MI.id_empresa  = @Id_Empresa       " &
                                   " And MI.estatus    = 'Actualizad'          " &
                                   " And MID.Id_sucursal   = @Id_Sucursal " &
                                   " And  MID.Articulo = @Articulo         " &
                                   " And MI.Fecha  < @Fecha " &
                                   " Group By  MI.Fecha , MI.movimiento, MID.Articulo, MID.CostoProm  " &
                                   " Order By MI.Fecha Desc                    "


        Return SqlExist
    End Function

    ''' <summary>
    ''' Only checks that an article code was typed and that ExisteArticulo reports it as found
    ''' before loading the grid.
    ''' </summary>
    Private Sub CmdRefrescar_Click(sender As Object, e As EventArgs) Handles CmdRefrescar.Click

        ' **** Valida que se especifique el Articulo  **********************************************************
        If Trim(txt_Articulo.Text) = "" Then
            MsgBox("Debes especificar numero de Articulo para Consultar el Kardex.", MsgBoxStyle.Critical, "Indica el numero de Articulo para Consultar")
            Exit Sub
        End If
        If ExisteArticulo(Trim(txt_Articulo.Text), "ARTICULO", Nothing) <= 0 Then
            MsgBox("El Numero de Articulo especificado no se localizo en la base de datos, verifica codigo de Articulo para continuar", MsgBoxStyle.Critical, "Articulo no Localizado")
            Exit Sub
        End If

        RellenaGridKardex()

    End Sub
    ''' <summary>
    ''' Rebuilds the whole grid: an opening row, one row per movement with a running stock and
    ''' value, a blank separator and a totals row. Any runtime error jumps to L0, which restores the
    ''' cursor, closes whichever reader is still open and shows the message.
    ''' </summary>
    Private Sub RellenaGridKardex()
        On Error GoTo L0

        Dim SqlKardex As String
        ' The movement query text is built from the company, branch, article, monthly flag, year,
        ' period and both range dates as yyyy/MM/dd strings; it is executed without parameters, so
        ' all selection lives in the returned text.
        SqlKardex = EstableceSqlKardex(Trim(Glb_Id_Empresa), Trim(Cbo_Id_Sucursal.Text), Trim(txt_Articulo.Text), ChkMensual.Checked, CmbEjercicio.Value, CmbPeriodo.Text, Format(DpFechaIni.Value, "yyyy/MM/dd"), Format(DpFechaFin.Value, "yyyy/MM/dd"))

        Dim SqlExistAnt As String

        Dim Dr As SqlClient.SqlDataReader
        Dim DrA As SqlClient.SqlDataReader

        Dim Ctos As Integer = 0

        Cursor = Cursors.WaitCursor

        GridKardex.Rows.Clear()
        Barra.Value = 0
        ' Column totals for the final row: quantities in and out, and the Debe and Haber amounts.
        Dim EntradaT, SalidaT As Decimal
        EntradaT = 0
        SalidaT = 0

        Dim DebeT, HaberT, CostoT As Decimal
        DebeT = 0
        HaberT = 0
        CostoT = 0

        Dim Cmd, CmdA As SqlClient.SqlCommand

        Dim Dia As String
        Dim FechaReporte As String
        Dim dExAnterior, dEntradasAnt, dSalidasAnt, dExistAct As Decimal
        Dim dDebeAnt, dHaberAnt, dCostoAnt, dCostoT As Decimal

        Dim Mes, Año As Integer

        ' Mes and Año identify the month before the selected period and only label the opening
        ' row. For the first month of year Y, Mes comes out as 0, so the next block turns it into
        ' month 12 of year Y-1.
        Mes = NumMes(CmbPeriodo.Text) - 1
        Año = CmbEjercicio.Value

        If Mes = 0 Then
            Año = Año - 1
            Mes = 12
        End If

        If ChkMensual.Checked Then
            ' Monthly mode labels the opening row with the last day of the previous month as
            ' yyyy/MM/dd, with the month padded to two digits.
            Dia = Año & "/" & (String.Format("{0:00}", Mes)) & "/" & UltimoDiaMes(Año, NombreMes(Mes))
        Else
            ' Range mode labels it with the day before the start date, formatted as dd/MM/yyyy.
            Dia = Format(DateAdd(DateInterval.Day, -1, DpFechaIni.Value), "dd/MM/yyyy")
        End If

        SqlExistAnt = EstableceSqlExistencias_Ant()

        Cmd = New SqlClient.SqlCommand(SqlExistAnt, Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Cbo_Id_Sucursal.Text.Trim)
        Cmd.Parameters.AddWithValue("@Articulo", Trim(txt_Articulo.Text))
        ' The cutoff for the opening balance is the first day of the selected month in monthly
        ' mode, or the start date without its time part in range mode.
        Cmd.Parameters.AddWithValue("@Fecha", If(ChkMensual.Checked, New Date(CInt(CmbEjercicio.Value), NumMes(CmbPeriodo.Text), 1), DpFechaIni.Value.Date))
        DrA = Cmd.ExecuteReader

        ' With no earlier movement, dExAnterior, dCostoAnt and dCostoT still hold their Decimal
        ' default of zero, so the opening row shows zero stock and value, and dExistAct also
        ' starts at zero.
        If DrA.HasRows = False Then

            DrA.Close()
            DrA = Nothing

            Cursor = Cursors.Default

            GridKardex.Rows.Add("", Dia, "SALINI", "0", "", "", FormatNumber(dExAnterior, 4), FormatNumber(0, 4), FormatNumber(0, 4), FormatNumber(dExAnterior, 4), "", FormatNumber(dCostoAnt, 4), "", FormatNumber(dCostoT, 2), FormatNumber(0, 2), FormatNumber(0, 2), FormatNumber(dCostoT, 2), "", FormatNumber(dCostoAnt, 4), "", "", "", "", "")
            GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightCyan

        Else

            ' Only the first row is read; the query returns at most one because of Top 1.
            DrA.Read()

            dExAnterior = DrA("Ex_Ant")
            dCostoAnt = DrA("CostoProm")
            ' Opening value is stock times average cost; for example, an Ex_Ant of 10 at a
            ' CostoProm of 5 gives 50.
            dCostoT = dExAnterior * dCostoAnt

            ' dExistAct is the running stock that each movement row below adds to.
            dExistAct = DrA("Ex_Ant")

            GridKardex.Rows.Add("", Dia, "SALINI", "0", "", "", FormatNumber(dExAnterior, 4), FormatNumber(0, 4), FormatNumber(0, 4), FormatNumber(dExAnterior, 4), "", FormatNumber(dCostoAnt, 4), "", FormatNumber(dCostoT, 2), FormatNumber(0, 2), FormatNumber(0, 2), FormatNumber(dCostoT, 2), "", FormatNumber(dCostoAnt, 4), "", "", "", "", "")
            GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightCyan

            DrA.Close()
            DrA = Nothing

        End If

        ' The second reader is opened only after the opening-balance reader is closed in both
        ' branches above, so only one reader is open on the shared connection at a time.
        Cmd = New SqlClient.SqlCommand(SqlKardex, Glb_cnnServer)
        Dr = Cmd.ExecuteReader

        If Dr.HasRows Then

            While Dr.Read

                EntradaT += Dr("Entrada")
                SalidaT += Dr("Salida")

                DebeT += Dr("Debe")
                HaberT += Dr("Haber")

                ' CostoT keeps the value carried before this movement, so each row shows the
                ' previous value next to the new one.
                CostoT = dCostoT

                ' Running stock moves by this row's entry minus exit. Continuing the example, 10
                ' plus an entry of 4 minus an exit of 1 gives 13.
                dExistAct = dExistAct + Valor(Dr("Entrada")) - Valor(Dr("Salida"))
                ' The new value uses this row's average cost, not the opening one. For example, 13
                ' units at a CostoProm of 6 gives 78, while CostoT for the row still shows 50.
                dCostoT = dExistAct * Dr("CostoProm")

                GridKardex.Rows.Add(Trim(Dr("Movimiento")), Format(Dr("fecha"), "dd/MM/yyyy"), Trim(Dr("Tipo")), Trim(Dr("Folio")), Trim(Dr("Referencia")), "", "", FormatNumber(Dr("Entrada"), 4), FormatNumber(Dr("Salida"), 4), FormatNumber(dExistAct, 4), "", FormatNumber(Dr("CostoNeto"), 4), "", FormatNumber(CostoT, 2), FormatNumber(Dr("Debe"), 2), FormatNumber(Dr("Haber"), 2), FormatNumber(dCostoT, 2), "", FormatNumber(Dr("CostoProm"), 4), Trim(Dr("Movimiento1")), Trim(Dr("id_sucursal1")), Trim(Dr("Autonumsuc")), Trim(Dr("Coment1")), Trim(Dr("Folio_Recosteo")), Trim(Dr("NumeroFactura")), Trim(Dr("Estatus")), Format(Dr("Fum"), "dd/MM/yyyy HH:mm:ss"), Trim(Dr("Id_Usuario")))

                ' Rows whose status is neither PROCESADO nor ACTUALIZAD after trimming and
                ' upper-casing are tinted pink.
                If Trim(UCase(Dr("Estatus"))) <> "PROCESADO" And Trim(UCase(Dr("Estatus"))) <> "ACTUALIZAD" Then
                    GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightPink
                End If

                Ctos += 1

                ' Value is set before Maximum is raised to one above it, so the next assignment of
                ' Value never goes past Maximum.
                Barra.Value = Ctos
                Barra.Maximum = Ctos + 1

            End While

        End If

        Dr.Close()
        Dr = Nothing

        Cursor = Cursors.Default

        ' Blank gray row separating the movements from the totals row.
        GridKardex.Rows.Add("", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = System.Drawing.Color.LightGray

        ' The totals row shows the summed quantities and amounts, plus the final running stock
        ' under the existence column.
        GridKardex.Rows.Add("", "", "", "", "", "", "", FormatNumber(EntradaT, 4), FormatNumber(SalidaT, 4), FormatNumber(dExistAct, 4), "", "", "", "", FormatNumber(DebeT, 2), FormatNumber(HaberT, 2), "", "", "", "", "", "", "", "", "", "")
        GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Yellow

        ' Fills the bar at the end, including when no movement was read.
        Barra.Value = Barra.Maximum
        Me.Text = " (" & Ctos & ") Movimientos Encontrados "

        Exit Sub
L0:
        Cursor = Cursors.Default
        If DrA IsNot Nothing AndAlso Not DrA.IsClosed Then DrA.Close()
        If Dr IsNot Nothing AndAlso Not Dr.IsClosed Then Dr.Close()

        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridKardex )")

    End Sub

    ''' <summary>
    ''' Exports whatever the grid currently shows, after a yes/no confirmation, using the shared
    ''' export routine.
    ''' </summary>
    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exportar a Excel") = MsgBoxResult.No Then
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Conexiones.Exporta_a_Excel(Me.GridKardex)
        Cursor = Cursors.Default
    End Sub
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub
    Private Sub txtArticulo_KeyDown(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyEventArgs) _
                                  Handles txt_Articulo.KeyDown

        ' Enter with numeric text pads the code with zeros to six digits, so "42" becomes
        ' "000042", then moves focus to the search button.
        If e.KeyCode = Keys.Enter And IsNumeric(txt_Articulo.Text) = True Then
            'Ejecutar el siguiente código al oprimir la tecla Enter.
            txt_Articulo.Text = Format(CInt(txt_Articulo.Text), "000000")
            BtnBuscArticuloConsulta.Focus()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Validates the typed article when the box loses focus, unless BtnCancelar is set because the
    ''' pointer is over the exit button. Empty text is not checked. The first check only tests
    ''' existence; the second also loads the header boxes.
    ''' </summary>
    Private Sub txtArticulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Articulo.LostFocus

        If (BtnCancelar = False) Then

            ' **** Valida que se especifique el Articulo  ******************************************************
            If Len(Trim(txt_Articulo.Text)) > 0 Then

                If ExisteArticulo(Trim(txt_Articulo.Text), "ARTICULO", Nothing) <= 0 Then
                    MsgBox("El Artículo : " & Trim(txt_Articulo.Text) & " No Existe en la Base de Datos, Verifica Informacion.", MsgBoxStyle.Critical, "Articulo Inexistente")
                    txt_Articulo.SelectionStart = 0
                    txt_Articulo.SelectionLength = Len(txt_Articulo.Text)
                    BtnBuscArticuloConsulta.Focus()
                    Exit Sub
                End If

                ' Both checks report the same message. Here the code is highlighted and focus goes
                ' back to the box, whereas the first failure moves focus to the search button.
                If TraeDatosArticulo(Trim(txt_Articulo.Text)) = False Then
                    MsgBox("El Artículo : " & Trim(txt_Articulo.Text) & " No Existe en la Base de Datos, Verifica Informacion.", MsgBoxStyle.Critical, "Articulo Inexistente")
                    pubResalta(txt_Articulo)
                    txt_Articulo.Focus()
                    Exit Sub
                End If

                ' After a successful lookup, focus moves to the refresh button so the next action
                ' is loading the kardex.
                CmdRefrescar.Focus()
                Exit Sub
            End If

        End If

    End Sub
    ''' <summary>
    ''' Loads the article's status, department, division, family and name into the header boxes. It
    ''' returns True only when the query finds a row, and False when no row is found or an error
    ''' occurs. If several rows match, the loop leaves the last one in the boxes.
    ''' </summary>
    Function TraeDatosArticulo(Articulo As String) As Boolean
        Dim Sql As String
        Dim Cmd As SqlClient.SqlCommand
        Dim Dr As SqlClient.SqlDataReader

        On Error GoTo L0

        Sql = ""
        Sql = Sql & " Select Articulo,  "
        Sql = Sql & " Nombre,           "
        Sql = Sql & " Division,         "
        Sql = Sql & " Depto,            "
        Sql = Sql & " Familia,            "
        Sql = Sql & " Estatus          "
        Sql = Sql & " From alm.Articulos "
        Sql = Sql & " Where Articulo = @Articulo "

        Cmd = New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Articulo", Trim(Articulo))
        Dr = Cmd.ExecuteReader

        ' False is the default result, so the no-row branch can leave with Exit Function and still
        ' report failure.
        TraeDatosArticulo = False

        If Dr.HasRows Then

            While Dr.Read

                TxtEstatus.Text = Trim(Dr("Estatus"))
                TxtDepto.Text = Trim(Dr("Depto"))
                TxtDivision.Text = Trim(Dr("Division"))

                ' Only Familia goes through ToString before Trim.
                txtFamilia.Text = Trim(Dr("Familia").ToString)

                txtNombreArticulo.Text = Trim(Dr("Nombre"))

            End While

            Dr.Close()
            Dr = Nothing

            Return True

        Else

            ' The no-row branch blanks the status, department, division and name boxes.
            TxtEstatus.Text = ""
            TxtDepto.Text = ""
            TxtDivision.Text = ""
            txtNombreArticulo.Text = ""

            Dr.Close()
            Dr = Nothing

            Exit Function

        End If

        Exit Function

L0:
        TraeDatosArticulo = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraeDatosArticulo )")

    End Function
    ''' <summary>
    ''' The three pointer handlers on the exit button toggle BtnCancelar, which
    ''' txtArticulo_LostFocus checks so that moving to the exit button does not trigger article
    ''' validation.
    ''' </summary>
    Private Sub CmdSalir_MouseEnter(sender As System.Object, e As System.EventArgs) Handles CmdSalir.MouseEnter
        BtnCancelar = True
    End Sub

    Private Sub CmdSalir_MouseHover(sender As System.Object, e As System.EventArgs) Handles CmdSalir.MouseHover
        BtnCancelar = True
    End Sub

    Private Sub CmdSalir_MouseLeave(sender As System.Object, e As System.EventArgs) Handles CmdSalir.MouseLeave
        BtnCancelar = False
    End Sub
    ''' <summary>
    ''' Opens the article picker modally, then copies Glb_Articulo into the code box. Calling the
    ''' LostFocus handler directly runs the same validation and detail loading as tabbing out. Any
    ''' error in these steps is ignored.
    ''' </summary>
    Private Sub CmdBuscArticuloConsulta_Click(sender As Object, e As EventArgs) Handles BtnBuscArticuloConsulta.Click
        On Error Resume Next
        My.Forms.FrmSelArtTaldedex.ShowDialog()
        txt_Articulo.Text = Glb_Articulo
        txtNombreArticulo.Text = TraeArticulo(txt_Articulo.Text, "")
        txtArticulo_LostFocus(sender, e)
    End Sub
    ''' <summary>
    ''' A non-numeric year is replaced by the current year when the control loses focus.
    ''' </summary>
    Private Sub CmbEjercicio_LostFocus(sender As System.Object, e As System.EventArgs) Handles CmbEjercicio.LostFocus
        If IsNumeric(CmbEjercicio.Text) = False Then
            CmbEjercicio.Text = Year(Today)
        End If
    End Sub
    ''' <summary>
    ''' Monthly mode shows the year and period selectors and hides the date range, and unchecking it
    ''' does the opposite; RellenaGridKardex and GeneraReporteKardex read the same flag to pick
    ''' which inputs apply.
    ''' </summary>
    Private Sub ChkMensual_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkMensual.CheckedChanged
        If ChkMensual.Checked = True Then
            FrameRangoDeFechas.Visible = False
            FrameRangoMensual.Visible = True
        Else
            FrameRangoDeFechas.Visible = True
            FrameRangoMensual.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Applies the same article checks as the refresh button, then asks a yes/no question.
    ''' </summary>
    Private Sub CmdReporte_Click(sender As System.Object, e As System.EventArgs) Handles CmdReporte.Click
        ' **** Valida que se especifique el Articulo  **********************************************************
        If Trim(txt_Articulo.Text) = "" Then
            MsgBox("Debes especificar numero de Articulo para Consultar el Kardex.", MsgBoxStyle.Critical, "Indica el numero de Articulo para Consultar")
            Exit Sub
        End If
        If ExisteArticulo(Trim(txt_Articulo.Text), "ARTICULO", Nothing) <= 0 Then
            MsgBox("El Numero de Articulo especificado no se localizo en la base de datos, verifica codigo de Articulo para continuar", MsgBoxStyle.Critical, "Articulo no Localizado")
            Exit Sub
        End If
        MsgBox("Deseas Generar El Reporte del Kardex del Articulo : " & Trim(txt_Articulo.Text) & " ? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar la Generacion del Reporte")
    End Sub
    ''' <summary>
    ''' Builds the kardex into DtKardex with the same two-query order as RellenaGridKardex, but with
    ''' these differences. Quantities and amounts are formatted with two decimals. The opening stock
    ''' comes from ExistenciaArticulo. The running Saldo moves by Debe minus Haber instead of being
    ''' stock times cost. It returns True after the movement reader is closed, and False if the
    ''' error handler runs.
    ''' </summary>
    Private Function GeneraReporteKardex() As Boolean
        On Error GoTo L0

        GeneraReporteKardex = False

        Dim SqlKardex As String
        SqlKardex = EstableceSqlKardex(Trim(Glb_Id_Empresa), Trim(Cbo_Id_Sucursal.Text), Trim(txt_Articulo.Text), ChkMensual.Checked, CmbEjercicio.Value, CmbPeriodo.Text, Format(DpFechaIni.Value, "yyyy/MM/dd"), Format(DpFechaFin.Value, "yyyy/MM/dd"))

        GridKardex.Rows.Clear()
        Barra.Value = 0

        Dim Dr As SqlClient.SqlDataReader

        Dim Ctos As Integer = 0
        Dim EntradaTotal As Decimal
        EntradaTotal = 0
        Dim SalidaTotal As Decimal
        SalidaTotal = 0
        Dim DebeTotal As Decimal
        DebeTotal = 0
        Dim HaberTotal As Decimal
        HaberTotal = 0
        Dim SaldoTotal As Decimal
        SaldoTotal = 0
        Dim CostoPromedio As Decimal
        Dim dCostoP As Decimal
        Dim CostoTotal As Decimal
        Dim dExAnterior, dExistAct, dCostoT, dTotales, dUnidades As Decimal

        Dim Cmd As SqlClient.SqlCommand

        Dim Dr1 As SqlClient.SqlDataReader
        Dim Cmd1 As SqlClient.SqlCommand

        Dim SqlExist As String
        ' Mes and Año are strings here, so the arithmetic below relies on implicit conversion and
        ' the date text is built without zero-padding the month.
        Dim Mes, Año As String
        Dim Fecha As String

        Mes = NumMes(CmbPeriodo.Text) - 1
        Año = CmbEjercicio.Value

        If Mes = 0 Then
            Año = Año - 1
            Mes = 12
        End If

        ' The label date in monthly mode is the last day of the previous month; in range mode it
        ' is the day before the start date, as in RellenaGridKardex.
        If ChkMensual.Checked Then
            Fecha = Año & "/" & Mes & "/" & (UltimoDiaMes(Año, NombreMes(Mes)))
        Else
            Fecha = Format(DateAdd(DateInterval.Day, -1, DpFechaIni.Value), "dd/MM/yyyy")
        End If


        Cursor = Cursors.WaitCursor
        SqlExist = EstableceSqlExistencias_Ant()
        DtKardex.Rows.Clear()
        Cmd1 = New SqlClient.SqlCommand(SqlExist, Glb_cnnServer)
        Cmd1.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd1.Parameters.AddWithValue("@Id_Sucursal", Cbo_Id_Sucursal.Text.Trim)
        Cmd1.Parameters.AddWithValue("@Articulo", Trim(txt_Articulo.Text))
        Cmd1.Parameters.AddWithValue("@Fecha", If(ChkMensual.Checked, New Date(CInt(CmbEjercicio.Value), NumMes(CmbPeriodo.Text), 1), DpFechaIni.Value.Date))
        Dr1 = Cmd1.ExecuteReader

        If Dr1.HasRows = False Then

            Dr1.Close()
            Dr1 = Nothing

            Cursor = Cursors.Default

            ' With no earlier movement, the opening report row carries zero in every quantity and
            ' amount column.
            RowTemp = DtKardex.NewRow
            RowTemp.Item("Id_Empresa") = Trim(Cbo_Id_Empresa.Text)
            RowTemp.Item("Id_Sucursal") = Trim(Cbo_Id_Sucursal.Text)
            RowTemp.Item("Fecha") = Trim(Fecha)
            RowTemp.Item("Articulo") = Trim(txt_Articulo.Text)
            RowTemp.Item("Nombre") = Trim(txtNombreArticulo.Text)
            RowTemp.Item("Tipo") = Trim("SALINI")
            RowTemp.Item("Folio") = Trim("")
            RowTemp.Item("Entrada") = "0"
            RowTemp.Item("Salida") = "0"
            RowTemp.Item("Existencia") = "0"
            RowTemp.Item("Costo") = "0"
            RowTemp.Item("Debe") = "0"
            RowTemp.Item("Haber") = "0"
            RowTemp.Item("Saldo") = "0"
            DtKardex.Rows.Add(RowTemp)

        Else

            Dr1.Read()

            ' Opening stock comes from ExistenciaArticulo as of the previous month's last day or
            ' the day before the start date, not from Ex_Ant. Ex_Ant is read only into dUnidades.
            If ChkMensual.Checked Then
                Fecha = Año & "/" & Mes & "/" & (UltimoDiaMes(Año, NombreMes(Mes)))
                dExAnterior = ExistenciaArticulo(Trim(txt_Articulo.Text), Trim(Cbo_Id_Empresa.Text), Trim(Cbo_Id_Sucursal.Text), Fecha, "", "", Nothing)
            Else
                dExAnterior = ExistenciaArticulo(Trim(txt_Articulo.Text), Trim(Cbo_Id_Empresa.Text), Trim(Cbo_Id_Sucursal.Text), Format(DateAdd(DateInterval.Day, -1, DpFechaIni.Value), "yyyy/MM/dd"), "", "", Nothing)
            End If

            dExistAct = dExAnterior
            dCostoP = Dr1("CostoProm")
            ' Opening value and the running balance both start at stock times the latest average
            ' cost. For example, 10 units at 5 give 50.
            dCostoT = dExAnterior * dCostoP
            dTotales = dCostoT

            dUnidades = Dr1("Ex_Ant")

            RowTemp = DtKardex.NewRow
            RowTemp.Item("Id_Empresa") = Trim(Cbo_Id_Empresa.Text)
            RowTemp.Item("Id_Sucursal") = Trim(Cbo_Id_Sucursal.Text)
            RowTemp.Item("Fecha") = Trim(Fecha)
            RowTemp.Item("Articulo") = Trim(txt_Articulo.Text)
            RowTemp.Item("Nombre") = Trim(txtNombreArticulo.Text)
            RowTemp.Item("Tipo") = Trim("SALINI")
            RowTemp.Item("Folio") = Trim("")
            ' The opening stock is written both as an entry and as the existence, with no exit.
            RowTemp.Item("Entrada") = FormatNumber(dExAnterior, 2)
            RowTemp.Item("Salida") = "0"
            RowTemp.Item("Existencia") = FormatNumber(dExAnterior, 2)
            RowTemp.Item("Costo") = FormatNumber(dCostoP, 2)
            RowTemp.Item("Debe") = "0"
            RowTemp.Item("Haber") = "0"
            RowTemp.Item("Saldo") = FormatNumber(dCostoT, 2)
            DtKardex.Rows.Add(RowTemp)

            Dr1.Close()
            Dr1 = Nothing

        End If


        Cmd = New SqlClient.SqlCommand(SqlKardex, Glb_cnnServer)
        Dr = Cmd.ExecuteReader

        If Dr.HasRows Then

            While Dr.Read

                EntradaTotal = EntradaTotal + Dr("Entrada")
                SalidaTotal = SalidaTotal + Dr("Salida")

                DebeTotal = DebeTotal + Dr("Debe")
                HaberTotal = HaberTotal + Dr("Haber")

                ' dCostoT takes the balance before this movement, and dTotales then moves by this
                ' row's Debe minus Haber. For example, 50 with a Debe of 24 and no Haber becomes
                ' 74.
                dCostoT = dTotales

                dExistAct = dExistAct + Valor(Dr("Entrada")) - Valor(Dr("Salida"))
                dTotales = dTotales + Valor(Dr("Debe")) - Valor(Dr("Haber"))

                RowTemp = DtKardex.NewRow
                RowTemp.Item("Id_Empresa") = Trim(Cbo_Id_Empresa.Text)
                RowTemp.Item("Id_Sucursal") = Trim(Cbo_Id_Sucursal.Text)
                RowTemp.Item("Fecha") = Format(Dr("Fecha"), "yyyy/MM/dd")
                RowTemp.Item("Articulo") = Trim(txt_Articulo.Text)
                RowTemp.Item("Nombre") = Trim(txtNombreArticulo.Text)
                RowTemp.Item("Tipo") = Trim(Dr("Tipo"))
                RowTemp.Item("Folio") = Trim(Dr("Folio"))
                RowTemp.Item("Entrada") = FormatNumber(Dr("Entrada"), 2)
                RowTemp.Item("Salida") = FormatNumber(Dr("Salida"), 2)
                RowTemp.Item("Existencia") = FormatNumber(dExistAct, 2)
                ' Every movement row repeats the opening average cost instead of the movement's
                ' own.
                RowTemp.Item("Costo") = FormatNumber(dCostoP, 2)
                RowTemp.Item("Debe") = FormatNumber(Dr("Debe"), 2)
                RowTemp.Item("Haber") = FormatNumber(Dr("Haber"), 2)
                RowTemp.Item("Saldo") = FormatNumber(dTotales, 2)
                DtKardex.Rows.Add(RowTemp)

            End While

        End If

        Dr.Close()
        Dr = Nothing

        Cursor = Cursors.Default

        Return True

        Exit Function
L0:
        Cursor = Cursors.Default
        If Dr1 IsNot Nothing AndAlso Not Dr1.IsClosed Then Dr1.Close()
        If Dr IsNot Nothing AndAlso Not Dr.IsClosed Then Dr.Close()
        GeneraReporteKardex = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporteKardex )")

    End Function

    Private Sub FrameRangoDeFechas_Enter(sender As Object, e As EventArgs) Handles FrameRangoDeFechas.Enter

    End Sub

    Private Sub txt_Articulo_TextChanged(sender As Object, e As EventArgs) Handles txt_Articulo.TextChanged

    End Sub

    Private Sub Label9_Click(sender As Object, e As EventArgs) Handles Label9.Click

    End Sub

    Private Sub txtNombreArticulo_TextChanged(sender As Object, e As EventArgs) Handles txtNombreArticulo.TextChanged

    End Sub

    Private Sub Label55_Click(sender As Object, e As EventArgs) Handles Label55.Click

    End Sub

    Private Sub GridKardex_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridKardex.CellContentClick
    End Sub

    ''' <summary>
    ''' Double-clicking a data cell in the average-cost column lets a user with the
    ''' "ACT_CTO_MOV_KDX" permission recalculate the costs of that row's movement in the selected
    ''' branch. Header clicks are excluded by the RowIndex check.
    ''' </summary>
    Private Sub GridKardex_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridKardex.CellDoubleClick
        If e.RowIndex >= 0 Then
            Dim Movimiento As String = GridKardex.Rows.Item(e.RowIndex).Cells("ColMovimiento").Value
            Dim Id_Sucursal = Cbo_Id_Sucursal.Text

            If GridKardex.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLCOSTOPROM" And GridKardex.CurrentCell.RowIndex <= (GridKardex.Rows.Count - 1) And GridKardex.Rows.Count >= 1 Then
                If ChecaPermisoDeUsuario(Glb_Usuario, "ACT_CTO_MOV_KDX") = True Then

                    If MsgBox("Deseas Recalcular el CostoPromedio del movimiento [ " & Trim(Movimiento) & "] Sucursal [" & Id_Sucursal & "]", vbQuestion + vbYesNo, "Confirmar") = vbNo Then
                        Exit Sub
                    End If

                    Dim Res(3) As String

                    ' The first element of the returned array is read with Val; zero is reported
                    ' as success, and any other value as a failure.
                    Res = ALM_ACTUALIZA_COSTOS_MOVTOSINVENTDET_X_MOVTO(Id_Sucursal, Movimiento)

                    If Val(Res(0)) = 0 Then
                        MsgBox("El Registro se Actualizao Correctamente", MsgBoxStyle.Information, "Actualizacion de Costos por Movimiento")
                        Cursor = Cursors.Default
                        ' After a successful update the grid is rebuilt, so running stock and
                        ' values reflect the recalculated costs.
                        RellenaGridKardex()
                        Exit Sub
                    Else
                        MsgBox("El Registro no pudo actualizarze Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information, "Actualizacion de Costos por Movimiento")
                    End If
                End If
            End If
        End If
    End Sub

End Class
