#Region "Imports"
Imports System.Data.SqlClient
Imports System.Convert
Imports Guifreaks.NavigationBar
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
#End Region

''' <summary>
''' Kardex screen for one article within one customs entry (pedimento) and branch. It shows an
''' opening balance row, then each inventory movement with a running stock figure, then a totals
''' row. It also validates the article, fills its descriptive fields, exports the grid, and lets
''' authorised users recalculate a movement's average cost.
''' </summary>
Public Class frmKardexPedimentoArticulo
#Region "Declaraciones"
    Dim Anio As Integer
    Dim Mes As Integer
    Dim dFecha As Date
    Dim NomMes As String
    Dim NomMesAnt As String
    Dim MesAnt As Integer
    Dim Fecha1 As String
    Dim Fecha2 As String

    Dim DtKardex As New dsAlmacen.rptKardexArticulosDataTable
    Dim RowTemp As DataRow
#End Region

#Region "Diseño"
    ''' <summary>
    ''' Colours and aligns the grid columns by name. If a named column is missing from the grid, the
    ''' lookup fails, L0 reports the error, and the remaining formatting steps are skipped.
    ''' </summary>
    Private Sub FormateaGrid()
        On Error GoTo L0
        GridKardex.Columns("ColEntradas").DefaultCellStyle.BackColor = Color.LightGreen
        GridKardex.Columns("ColSalidas").DefaultCellStyle.BackColor = Color.LightSalmon
        GridKardex.Columns("ColSep1").DefaultCellStyle.BackColor = Color.Yellow
        GridKardex.Columns("ColSep2").DefaultCellStyle.BackColor = Color.Yellow

        GridKardex.Columns("ColFecha").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridKardex.Columns("ColFolio").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridKardex.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridKardex.Columns("ColAutoNumSuc").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridKardex.Columns("ColMovimiento").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        GridKardex.Columns("ColExistencia").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColEntradas").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridKardex.Columns("ColSalidas").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridKardex.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error ( FormateaGrid )")
    End Sub

    ''' <summary>
    ''' Formats the grid first so later rows inherit the column styles. It then fills the branch
    ''' list and defaults the period to today's year and month. SelectedIndex uses month minus one,
    ''' so the period combo's items must be in calendar order, January first.
    ''' </summary>
    Private Sub frmKardexPedimentoArticulo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormateaGrid()
        pubRellenarCboSucursales(Cbo_Id_Sucursal, True, Glb_TipoSucursales_Almacen)
        CmbEjercicio.Value = Year(Date.Today)
        CmbPeriodo.SelectedIndex = Month(Date.Today) - 1
    End Sub

    Private Sub frmKardexPedimentoArticulo_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        ' Keeps the tab area filling the space below the query frame. Resume Next swallows the
        ' error a negative height would raise when the form is made very small.
        SSTab.Height = Me.Height - FrameConsultas.Height - 40
    End Sub
#End Region

#Region "Consultas"
    ''' <summary>
    ''' Builds the query for the opening balance. The subquery sums Entrada minus Salida over every
    ''' updated movement dated before the cutoff, for the given company, branch, pedimento and
    ''' article. The outer Top 1 returns no row when there is no movement before the cutoff, and
    ''' callers read that as a zero opening balance.
    ''' </summary>
    Private Function EstableceSqlExistencias_Ant() As Object
        Dim Sql As Object
        Dim FechaCorte As String = Format(DpFechaIni.Value, "yyyy/MM/dd")
        ' In monthly mode the cutoff is the first day of the chosen period, so only earlier months
        ' count. Month 3 is padded to "03", giving year/03/01. In range mode the cutoff is the
        ' start date itself.
        If ChkMensual.Checked Then FechaCorte = CInt(CmbEjercicio.Value) & "/" & String.Format("{0:00}", CInt(NumMes(CmbPeriodo.Text))) & "/01"
        Sql = "  Select Top 1 MI.Fecha,             " &
          " MI.Movimiento As Movimiento,  " &
          " MID.Articulo,                 " &
          " (Select Sum(D.Entrada -D.Salida )         " &
          " From MovtosInvent M                       " &
          " Inner Join MovtosInventDetPedimento D On M.Movimiento = D.Movimiento   " &
          " Where M.id_empresa    = @Id_Empresa   " &
          " And M.Estatus       = 'Actualizad'        " &
          " And D.Id_sucursal= @Id_Sucursal" &
          " And D.Pedimento= @Pedimento" &
          " And D.Articulo= @Articulo              " &
          " And M.Fecha  < '" & FechaCorte & " 00:00:00') As Ex_Ant " &
          " From MovtosInvent MI  " &
          " Inner Join  MovtosInventDetPedimento MID           " &
          " On MI.Movimiento = MID.Movimiento      " &
          " And MI.id_empresa  = MID.id_empresa       " &
          " Where  MI.id_empresa  = @Id_Empresa       " &
          " And MI.estatus    = 'Actualizad'          " &
          " And MID.Id_sucursal   = @Id_Sucursal " &
          " And MID.Pedimento= @Pedimento" &
          " And  MID.Articulo = @Articulo         " &
          " And MI.Fecha  < '" & FechaCorte & " 00:00:00' " &
          " Group By  MI.Fecha , MI.movimiento, MID.Articulo " &
          " Order By MI.Fecha Desc                    "
        Return Sql
    End Function

    ''' <summary>
    ''' Supplies the four named parameters the opening-balance query expects. The values are trimmed
    ''' so padded control text still matches. The parameter names must stay in step with
    ''' EstableceSqlExistencias_Ant.
    ''' </summary>
    Private Sub AsignaParametrosExistencias_Ant(ByVal Cmd As SqlClient.SqlCommand)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(Cbo_Id_Sucursal.Text))
        Cmd.Parameters.AddWithValue("@Pedimento", Trim(txtPedimento.Text))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(txt_Articulo.Text))
    End Sub

    Private Sub CmdRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRefrescar.Click
        ' Both checks run before any query so the grid is never rebuilt for an empty or unknown
        ' article. A count of zero or less from ExisteArticulo means the article was not found.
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

    Private Sub RellenaGridKardex()
        On Error GoTo L0
        ' The movement query comes from VOficina. It receives both the monthly flag with year and
        ' period and the formatted date range, and it picks the period itself.
        Dim Sql As String = VOficina.EstableceSqlKardexPedimento(Trim(Glb_Id_Empresa), Trim(Cbo_Id_Sucursal.Text), Trim(txtPedimento.Text), Trim(txt_Articulo.Text), ChkMensual.Checked, CmbEjercicio.Value, CmbPeriodo.Text,
            Format(DpFechaIni.Value, "yyyy/MM/dd"), Format(DpFechaFin.Value, "yyyy/MM/dd"))
        Dim Contador As Integer = 0
        Dim Existencia As Decimal
        Me.Cursor = Cursors.WaitCursor
        GridKardex.Rows.Clear()
        Barra.Value = 0
        Dim TotEntradas As Decimal = 0
        Dim TotSalidas As Decimal = 0
        Dim SqlExistencias As String
        Dim dFecha As String

        ' The opening row is labelled with the end of the month before the chosen period. For the
        ' first month, NumMes minus one gives 0, so the year steps back by one and the month
        ' becomes 12.
        Dim iMes As Integer = NumMes(CmbPeriodo.Text) - 1
        Dim iAnio As Integer = CmbEjercicio.Value
        If iMes = 0 Then
            iAnio = iAnio - 1
            iMes = 12
        End If

        If ChkMensual.Checked Then
            ' Monthly mode dates the opening row on the last day of the previous month.
            ' UltimoDiaMes takes the month by name.
            dFecha = iAnio & "/" & String.Format("{0:00}", iMes) & "/" & UltimoDiaMes(iAnio, NombreMes(iMes))
        Else
            ' Range mode dates the opening row on the day before the start date.
            dFecha = Format(DateAdd(DateInterval.Day, -1, DpFechaIni.Value), "dd/MM/yyyy")
        End If

        SqlExistencias = EstableceSqlExistencias_Ant()
        ' Both readers in this method share the global connection. That is why each reader is
        ' closed before the next command runs, since a connection normally allows only one open
        ' reader at a time.
        Dim CmdEx As New SqlClient.SqlCommand(SqlExistencias, Glb_cnnServer)
        AsignaParametrosExistencias_Ant(CmdEx)
        Dim DrEx As SqlClient.SqlDataReader
        DrEx = CmdEx.ExecuteReader

        ' With no earlier movement, Existencia still holds its default of zero. The SALINI row
        ' therefore shows a zero opening stock, and the running balance starts from zero.
        If DrEx.HasRows = False Then
            DrEx.Close()
            DrEx = Nothing
            Me.Cursor = Cursors.Default
            GridKardex.Rows.Add("", dFecha, "SALINI", "0", "", "", FormatNumber(Existencia, 4), FormatNumber(0, 4), FormatNumber(0, 4), FormatNumber(Existencia, 4), "", "", "", "", "", "", "", "", "")
            GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightCyan
        Else
            ' Only one row is read, because the Top 1 query returns at most one. Its Ex_Ant total
            ' becomes the starting value of the running balance.
            DrEx.Read()
            Existencia = DrEx("Ex_Ant")
            Dim Existencia_Ant As Decimal = DrEx("Ex_Ant")
            GridKardex.Rows.Add("", dFecha, "SALINI", "0", "", "", FormatNumber(Existencia, 4), FormatNumber(0, 4), FormatNumber(0, 4), FormatNumber(Existencia, 4), "", "", "", "", "", "", "", "", "")
            GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightCyan
            DrEx.Close()
            DrEx = Nothing
        End If

        ' The movements are read after the opening row is added, so the grid lists the opening
        ' balance first and the movements in query order below it.
        Dim cmd As New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            Do While dr.Read
                TotEntradas = TotEntradas + dr("Entrada")
                TotSalidas = TotSalidas + dr("Salida")
                ' Running stock is carried from row to row. For example, an opening 10 plus an
                ' entry of 5 and an exit of 2 shows 13 on that row.
                Existencia = Existencia + Valor(dr.Item("Entrada")) - Valor(dr.Item("Salida"))

                GridKardex.Rows.Add(Trim(dr("Movimiento")),
                                    Format(dr("fecha"), "dd/MM/yyyy"),
                                    Trim(dr("Tipo")),
                                    Trim(dr("Folio")),
                                    Trim(dr("Referencia")),
                                    "", "",
                                    FormatNumber(dr("Entrada"), 4),
                                    FormatNumber(dr("Salida"), 4), FormatNumber(Existencia, 4),
                                    "",
                                    Trim(dr("Movimiento1")),
                                    Trim(dr("id_sucursal1")),
                                    Trim(dr("Autonumsuc")),
                                    Trim(dr("Coment1")),
                                    Trim(dr("NumeroFactura")),
                                    Trim(dr("Estatus")), Format(dr("Fum"), "dd/MM/yyyy HH:mm:ss"), Trim(dr.Item("Id_Usuario")))

                ' The status test trims and upper-cases the value. Any movement that is neither
                ' PROCESADO nor ACTUALIZAD is tinted pink so it stands out from the posted ones.
                If Trim(UCase(dr("Estatus"))) <> "PROCESADO" And Trim(UCase(dr("Estatus"))) <> "ACTUALIZAD" Then
                    GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightPink
                End If
                Contador = Contador + 1
                ' Maximum is kept one above the count, so the next iteration's Value assignment
                ' stays within range. A ProgressBar raises an error when Value exceeds Maximum.
                Barra.Value = Contador
                Barra.Maximum = Contador + 1
            Loop
        End If

        dr.Close()
        dr = Nothing

        Me.Cursor = Cursors.Default
        ' A grey blank separator row is followed by a yellow totals row. The totals row's stock
        ' column is the last running balance, which equals the opening stock plus total entries
        ' minus total exits.
        GridKardex.Rows.Add("", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
        GridKardex.Rows.Add("", "", "", "", "", "", "", FormatNumber(TotEntradas, 4), FormatNumber(TotSalidas, 4), FormatNumber(Existencia, 4), "", "", "", "", "", "", "", "", "")
        GridKardex.Rows(GridKardex.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Yellow
        Barra.Value = Barra.Maximum
        Me.Text = " (" & Contador & ") Movimientos Encontrados "
        Exit Sub
L0:
        Me.Cursor = Cursors.Default
        ' dr is still Nothing if the error happened before the movement query ran. The check
        ' avoids a second error while the handler cleans up.
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridKardex )")
    End Sub

#End Region

#Region "Botones"
    Private Sub BtnExportarAExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExportarAExcel.Click
        ' Exports the grid exactly as it is shown, including the opening, separator and totals
        ' rows, and only after the user confirms.
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exportar a Excel") = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Call Exporta_a_Excel(GridKardex)
            Me.Cursor = Cursors.Default
        End If
    End Sub


    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub
#End Region

#Region "Articulos"

    Private Sub txtArticulo_KeyDown(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Articulo.KeyDown
        ' On Enter, a numeric code is zero-padded to six digits, so 123 becomes 000123, and focus
        ' moves on to the search button. Non-numeric text is left as typed.
        If e.KeyCode = Keys.Enter And IsNumeric(txt_Articulo.Text) Then
            txt_Articulo.Text = String.Format("{0:000000}", CInt(txt_Articulo.Text))
            BtnBuscArticuloConsulta.Focus()
        End If
    End Sub

    Private Sub txtArticulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Articulo.LostFocus
        ' BtnCancelar becomes True while the mouse is over the exit button. That way, leaving the
        ' text box to close the form skips article validation and its message boxes.
        If BtnCancelar = False Then
            If Len(Trim(txt_Articulo.Text)) > 0 Then
                If ExisteArticulo(Trim(txt_Articulo.Text), "ARTICULO", Nothing) <= 0 Then
                    MsgBox("El Artículo : " & Trim(txt_Articulo.Text) & " No Existe en la Base de Datos, Verifica Informacion.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Articulo Inexistente")
                    txt_Articulo.SelectionStart = 0
                    txt_Articulo.SelectionLength = Len(txt_Articulo.Text)
                    BtnBuscArticuloConsulta.Focus()
                    Exit Sub
                Else
                    ' Only after the article is confirmed to exist are its descriptive fields
                    ' loaded. Focus then moves to the refresh button, ready for the query.
                    If TraeDatosArticulo(Trim(txt_Articulo.Text)) = True Then
                        CmdRefrescar.Focus()
                    Else
                        MsgBox("El Artículo : " & Trim(txt_Articulo.Text) & " No Existe en la Base de Datos, Verifica Informacion.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Articulo Inexistente")
                        pubResalta(txt_Articulo)
                        txt_Articulo.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads status, department, division, family and name for the article in the current company.
    ''' It returns True when a row is found. If several rows match, the loop leaves the last row's
    ''' values in the fields.
    ''' </summary>
    Public Function TraeDatosArticulo(ByVal Articulo As String) As Boolean
        On Error GoTo L0
        Dim TraeArticulos As String = ""
        TraeArticulos = TraeArticulos & " Select Articulo,  "
        TraeArticulos = TraeArticulos & " Nombre,           "
        TraeArticulos = TraeArticulos & " Division,         "
        TraeArticulos = TraeArticulos & " Depto,            "
        TraeArticulos = TraeArticulos & " Familia,            "
        TraeArticulos = TraeArticulos & " Estatus          "
        TraeArticulos = TraeArticulos & " From Articulos "
        TraeArticulos = TraeArticulos & " Where Id_Empresa = @Id_Empresa"
        TraeArticulos = TraeArticulos & " and Articulo = @Articulo "
        Dim cmd As New SqlClient.SqlCommand(TraeArticulos, Glb_cnnServer)
        cmd.Parameters.AddWithValue("@Id_Empresa", Glb_Id_Empresa & "")
        cmd.Parameters.AddWithValue("@Articulo", Trim(Articulo))
        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader
        ' Defaults the result to False so the not-found branch and the error handler both return
        ' False.
        TraeDatosArticulo = False
        If dr.HasRows = True Then
            Do While dr.Read
                TxtEstatus.Text = Trim(dr("Estatus"))
                TxtDepto.Text = Trim(dr("Depto"))
                TxtDivision.Text = Trim(dr("Division"))
                txtFamilia.Text = Trim(dr("Familia"))
                txtNombreArticulo.Text = Trim(dr("Nombre"))
            Loop
            dr.Close()
            dr = Nothing
            Return True
        Else
            ' When the article is not found, the descriptive fields are blanked before the method
            ' returns False.
            TxtEstatus.Text = ""
            TxtDepto.Text = ""
            TxtDivision.Text = ""
            txtNombreArticulo.Text = ""
            dr.Close()
            dr = Nothing
            Return TraeDatosArticulo
        End If
' The normal paths return before this label, so only an error reaches the handler. dr may be
' Nothing here if the failure came before the reader was opened.
L0:
        TraeDatosArticulo = False
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraeDatosArticulo )")
        Return TraeDatosArticulo
    End Function

    ''' <summary>
    ''' These three handlers keep BtnCancelar True only while the pointer is over the exit button.
    ''' The LostFocus validation reads that flag.
    ''' </summary>
    Private Sub CmdSalir_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSalir.MouseEnter
        BtnCancelar = True
    End Sub

    Private Sub CmdSalir_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSalir.MouseHover
        BtnCancelar = True
    End Sub

    Private Sub CmdSalir_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSalir.MouseLeave
        BtnCancelar = False
    End Sub

    Private Sub CmdBuscArticuloConsulta_Click(sender As Object, e As EventArgs) Handles BtnBuscArticuloConsulta.Click
        On Error Resume Next
        ' The selection dialog returns the chosen code through Glb_Articulo. The LostFocus handler
        ' is then called directly to reuse its validation and field loading. Resume Next lets the
        ' method continue past any failure in these steps.
        FrmSelArtTaldedex.ShowDialog()
        txt_Articulo.Text = Glb_Articulo
        txtNombreArticulo.Text = TraeArticulo(txt_Articulo.Text, "")
        Call txtArticulo_LostFocus(sender, e)
    End Sub
#End Region

#Region "Kardex"

    Private Sub CmbEjercicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEjercicio.LostFocus
        ' A non-numeric year is replaced by the current year, so later date arithmetic on the year
        ' always gets a number.
        If Not IsNumeric(CmbEjercicio.Text) Then
            CmbEjercicio.Text = Year(Date.Today)
        End If
    End Sub

    Private Sub ChkMensual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMensual.CheckedChanged
        ' Monthly mode and date-range mode are exclusive: exactly one of the two input frames is
        ' visible at a time.
        FrameRangoDeFechas.Visible = Not ChkMensual.Checked
        FrameRangoMensual.Visible = ChkMensual.Checked
    End Sub

    Private Sub CmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReporte.Click
        ' Runs the same two article checks as the refresh button before asking for confirmation.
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
    ''' Fills DtKardex with an opening row followed by one row per movement, including running
    ''' stock, cost and a money balance. It returns True only when movements were found and
    ''' processed.
    ''' </summary>
    Private Function GeneraReporteKardex() As Boolean
        On Error GoTo L0
        GeneraReporteKardex = False
        Dim Sql As String
        Sql = VOficina.EstableceSqlKardex(Trim(Glb_Id_Empresa), Trim(Cbo_Id_Sucursal.Text), Trim(txt_Articulo.Text), ChkMensual.Checked, CmbEjercicio.Value, CmbPeriodo.Text,
                                    Format(DpFechaIni.Value, "yyyy/MM/dd"), Format(DpFechaFin.Value, "yyyy/MM/dd"))
        GridKardex.Rows.Clear()
        Barra.Value = 0
        Dim TotEntradas As Decimal = 0
        Dim TotSalidas As Decimal = 0
        Dim Existencia As Decimal
        Dim ExistenciaInicial As Decimal
        Dim Costo_Ant As Decimal
        Dim ImpTot_Ant As Decimal
        Dim ImpTot As Decimal
        Dim TotDebe As Decimal = 0
        Dim TotHaber As Decimal = 0
        Dim SqlExistencias As String
        Dim dFecha As String
        Dim MesActual As String
        Dim dAnio As String

        MesActual = NumMes(CmbPeriodo.Text)
        dAnio = CmbEjercicio.Value

        Dim MesPrevio As Integer = MesActual - 1
        If MesActual = 1 Then
            dAnio = dAnio - 1
            MesPrevio = 12
        End If

        If ChkMensual.Checked Then
            ' The previous month is concatenated without zero padding here, so month 3 is written
            ' as 3, unlike the padded form used in RellenaGridKardex.
            dFecha = dAnio & "/" & MesPrevio & "/" & UltimoDiaMes(dAnio, NombreMes(MesPrevio))
        Else
            dFecha = Format(DateAdd(DateInterval.Day, -1, DpFechaIni.Value), "dd/MM/yyyy")
        End If

        Me.Cursor = Cursors.WaitCursor
        SqlExistencias = EstableceSqlExistencias_Ant()
        ' The shared table is cleared before use, so each run starts from an empty report table.
        DtKardex.Rows.Clear()

        Dim CmdEx As New SqlClient.SqlCommand(SqlExistencias, Glb_cnnServer)
        AsignaParametrosExistencias_Ant(CmdEx)
        Dim DrEx As SqlClient.SqlDataReader
        DrEx = CmdEx.ExecuteReader

        If DrEx.HasRows = False Then
            DrEx.Close()
            DrEx = Nothing
            Me.Cursor = Cursors.Default

            ' With no earlier movement, the opening row carries zeros in every quantity and amount
            ' column.
            RowTemp = DtKardex.NewRow
            RowTemp("Id_Sucursal") = Trim(Cbo_Id_Sucursal.Text)
            RowTemp("Fecha") = Trim(dFecha)
            RowTemp("Articulo") = Trim(txt_Articulo.Text)
            RowTemp("Nombre") = Trim(txtNombreArticulo.Text)
            RowTemp("Tipo") = Trim("SALINI")
            RowTemp("Folio") = Trim("")
            RowTemp("Entrada") = "0"
            RowTemp("Salida") = "0"
            RowTemp("Existencia") = "0"
            RowTemp("Costo") = "0"
            RowTemp("Debe") = "0"
            RowTemp("Haber") = "0"
            RowTemp("Saldo") = "0"
            DtKardex.Rows.Add(RowTemp)
        Else
            DrEx.Read()
            If ChkMensual.Checked Then
                dFecha = dAnio & "/" & MesPrevio & "/" & UltimoDiaMes(dAnio, NombreMes(MesPrevio))
                ' When earlier movements exist, the opening stock comes from ExistenciaArticulo as
                ' of the day before the period. That is the last day of the previous month in
                ' monthly mode, or the day before the start date in range mode.
                ExistenciaInicial = ExistenciaArticulo(Trim(txt_Articulo.Text), Trim(Glb_Id_Empresa), Trim(Cbo_Id_Sucursal.Text), dFecha, "", "", Nothing)
            Else
                ExistenciaInicial = ExistenciaArticulo(Trim(txt_Articulo.Text), Trim(Glb_Id_Empresa), Trim(Cbo_Id_Sucursal.Text), Format(DateAdd(DateInterval.Day, -1, DpFechaIni.Value), "yyyy/MM/dd"), "", "", Nothing)
            End If
            Existencia = ExistenciaInicial
            Costo_Ant = DrEx("ImpCtoProm_ant")
            ' The opening money balance is the opening stock times the previous average cost. For
            ' example, 10 units at 2.50 gives 25.00.
            ImpTot = ExistenciaInicial * Costo_Ant
            ImpTot_Ant = DrEx("ImpTot_ant")
            Dim UniExi_ant As Decimal = DrEx("UniExi_ant")
            RowTemp = DtKardex.NewRow
            RowTemp("Id_Sucursal") = Trim(Cbo_Id_Sucursal.Text)
            RowTemp("Fecha") = Trim(dFecha)
            RowTemp("Articulo") = Trim(txt_Articulo.Text)
            RowTemp("Nombre") = Trim(txtNombreArticulo.Text)
            RowTemp("Tipo") = Trim("SALINI")
            RowTemp("Folio") = Trim("")
            RowTemp("Entrada") = FormatNumber(Existencia, 2)
            RowTemp("Salida") = "0"
            RowTemp("Existencia") = FormatNumber(Existencia, 2)
            RowTemp("Costo") = FormatNumber(Costo_Ant, 2)
            RowTemp("Debe") = "0"
            RowTemp("Haber") = "0"
            RowTemp("Saldo") = FormatNumber(ImpTot, 2)
            DtKardex.Rows.Add(RowTemp)
            DrEx.Close()
            DrEx = Nothing
        End If

        Dim cmd As New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader
        ' With no movements, the method returns False and leaves only the opening row in DtKardex.
        If dr.HasRows = False Then
            dr.Close()
            Me.Cursor = Cursors.Default
            Return GeneraReporteKardex
        End If
        Do While dr.Read
            TotEntradas = TotEntradas + dr("Entrada")
            TotSalidas = TotSalidas + dr("Salida")
            TotDebe = TotDebe + dr("Debe")
            TotHaber = TotHaber + dr("Haber")


            ' ImpTot_Ant carries the money balance forward, and each row adds Debe minus Haber.
            ' For example, a balance of 100 with Debe 30 and Haber 10 becomes 120.
            ImpTot = ImpTot_Ant
            ' Stock runs forward the same way as in the grid, while the Costo column keeps the
            ' opening average cost on every row.
            Existencia = Existencia + Valor(dr.Item("Entrada")) - Valor(dr.Item("Salida"))
            ImpTot_Ant = ImpTot + Valor(dr.Item("Debe")) - Valor(dr.Item("Haber"))
            RowTemp = DtKardex.NewRow
            RowTemp("Id_Sucursal") = Trim(Cbo_Id_Sucursal.Text)
            RowTemp("Fecha") = Format(dr("Fecha"), "yyyy/MM/dd")
            RowTemp("Articulo") = Trim(txt_Articulo.Text)
            RowTemp("Nombre") = Trim(txtNombreArticulo.Text)
            RowTemp("Tipo") = Trim(dr("Tipo"))
            RowTemp("Folio") = Trim(dr("Folio"))
            RowTemp("Entrada") = FormatNumber(dr("Entrada"), 2)
            RowTemp("Salida") = FormatNumber(dr("Salida"), 2)
            RowTemp("Existencia") = FormatNumber(Existencia, 2)
            RowTemp("Costo") = FormatNumber(Costo_Ant, 2)
            RowTemp("Debe") = FormatNumber(dr("Debe"), 2)
            RowTemp("Haber") = FormatNumber(dr("Haber"), 2)
            RowTemp("Saldo") = FormatNumber(ImpTot_Ant, 2)
            DtKardex.Rows.Add(RowTemp)
        Loop

        dr.Close()
        dr = Nothing

        Me.Cursor = Cursors.Default
        Return True
L0:
        Me.Cursor = Cursors.Default
        GeneraReporteKardex = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporteKardex )")
        Return GeneraReporteKardex
    End Function

#End Region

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

    Private Sub GridKardex_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridKardex.CellContentDoubleClick
        ' A negative RowIndex means the header was double-clicked, so header clicks are ignored.
        If e.RowIndex >= 0 Then
            Dim Movimiento As String = GridKardex.Rows(e.RowIndex).Cells("ColMovimiento").Value
            Dim IdSucursal As String = Cbo_Id_Sucursal.Text

            ' Only a double-click in the average-cost column starts a recalculation. Every other
            ' column does nothing.
            If GridKardex.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLCOSTOPROM" And GridKardex.CurrentCell.RowIndex <= GridKardex.Rows.Count - 1 And GridKardex.Rows.Count >= 1 Then
                Dim IdNvoCosto(3) As String

                ' Recalculation requires the user to hold the ACT_CTO_MOV_KDX permission and to
                ' confirm the movement and branch shown.
                If ChecaPermisoDeUsuario(Glb_Usuario, "ACT_CTO_MOV_KDX") Then
                    If MsgBox("Deseas Recalcular el CostoPromedio del movimiento [ " & Trim(Movimiento) & "] Sucursal [" & IdSucursal & "]", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") <> vbNo Then

                        ' The routine returns a string array. A first element with numeric value
                        ' zero is taken as success.
                        IdNvoCosto = ALM_ACTUALIZA_COSTOS_MOVTOSINVENTDET_X_MOVTO(IdSucursal, Movimiento)
                        If Val(IdNvoCosto(0)) = 0 Then
                            MsgBox("El Registro se Actualizao Correctamente", MsgBoxStyle.Information, "Actualizacion de Costos por Movimiento")
                            Me.Cursor = Cursors.Default
                            ' The grid is rebuilt after a successful update so the recalculated
                            ' cost shows on the affected movement.
                            RellenaGridKardex()
                        Else
                            MsgBox("El Registro no pudo actualizarze Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information, "Actualizacion de Costos por Movimiento")
                        End If

                    End If

                End If
            End If
        End If
    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click

    End Sub

    Private Sub btnBuscarPedimento_Click(sender As Object, e As EventArgs) Handles btnBuscarPedimento.Click
        ' The selection dialog returns the chosen pedimento through Glb_SelPedimento. An empty or
        ' blank result leaves the current pedimento unchanged.
        frmSelPedimento.ShowDialog()
        If Len(Trim(Glb_SelPedimento)) > 0 Then
            txtPedimento.Text = Glb_SelPedimento
        End If
    End Sub
End Class
