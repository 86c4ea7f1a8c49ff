''' <summary>
''' Builds an inventory-movement report for a company and date range, optionally narrowed by branch,
''' operation type, status, product structure (division, department, family) and article, and shows
''' it in a report viewer. On load, the company, branch and operation lists are filled. The
''' structure and article buttons open modal selectors and copy the chosen values from globals into
''' the text boxes. The report button assembles a query that includes only the filters whose inputs
''' are set, copies the rows into a typed table, and binds that table to the loaded report. The Sql
''' field is rebuilt from scratch on every report click.
''' </summary>
Public Class frmOperPorEstructura
    Dim Sql As String

    Private Sub Cmd_Reporte_Click() Handles Cmd_Reporte.Click
        Me.Cursor = Cursors.Default

        ' One result row is produced per detail line of a movement, carrying its header data plus
        ' the article's structure codes and names.
        Sql = "Select MID.*,"
        Sql += " MI.id_sucursal1,  "
        Sql += " MI.cve_sucursal1, "
        Sql += " MI.movimiento1,   "
        Sql += " MI.coment1,       "
        Sql += " MI.coment2,       "
        Sql += " A.nombre,         "
        Sql += " A.codigoref,      "
        Sql += " A.division,       "
        Sql += " A.depto,          "
        Sql += " A.familia,        "
        Sql += " Div.Nombre As NomDivision,  "
        Sql += " D.Nombre As NomDepto,     "
        Sql += " F.Nombre As NomFamilia,   "
        Sql += " MI.TCambio        "

        Sql += " From MovtosInvent MI, MovtosInventDet MID,"
        Sql += " Articulos A, Divisiones Div, Deptos D, Familias F"

        ' The joins are inner joins written in the Where clause, so a detail line whose article,
        ' division, department or family has no match is left out.
        Sql += " Where MI.movimiento = MID.movimiento"
        Sql += " And MI.Fecha >= @FechaIni"
        Sql += " And MI.Fecha <= @FechaFin"
        Sql += " And MI.id_empresa = @Id_Empresa"

        ' The word "Todas" means no branch filter; any other text is matched as the branch.
        If Trim(Cbo_Id_Sucursal.Text) <> "Todas" Then
            Sql += " And MI.Id_Sucursal = @Id_Sucursal "
        End If

        Sql += " And A.articulo    = MID.Articulo  "
        Sql += " And Div.division  = A.Division    "
        Sql += " And D.depto       = A.Depto       "
        Sql += " And F.familia     = A.Familia     "

        If Cbo_Operacion.Text <> "Todos" Then

            Sql += " And MI.Tipo = @Tipo"
        End If

        If Cbo_Estatus.Text <> "TODOS" Then
            Sql += " And MI.Estatus = @Estatus"

        End If


        ' A structure level is filtered only when its box holds a non-blank character; a blank box
        ' leaves that level open.
        If Len(Trim(Me.TxtDivision.Text)) >= 1 Then
            Sql += " And A.Division  = @Division    "
        End If

        If Len(Trim(Me.TxtDepto.Text)) >= 1 Then
            Sql += " And A.Depto     = @Depto       "
        End If

        If Len(Trim(Me.TxtFamilia.Text)) >= 1 Then
            Sql += " And A.Familia   = @Familia     "
        End If

        If Trim(Me.Txt_Articulo.Text) <> "" Then
            Sql += " And A.articulo = @Articulo"
        End If

        Sql += " Order By Fecha Asc, Movimiento Asc, Tipo Asc  "

        ' The command never opens Glb_cnnServer, so it must already be open. All parameters are
        ' added even when their condition was left out, and SQL Server ignores the unreferenced
        ' ones.
        Dim cmd As New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        ' The dates are sent as text, the first day from its start and the last one to its end.
        cmd.Parameters.AddWithValue("@FechaIni", Format(DpFechaIni.Value, "yyyy/MM/dd"))
        cmd.Parameters.AddWithValue("@FechaFin", Format(DpFechaFin.Value, "yyyy/MM/dd") & " 23:59:59")
        cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Cbo_id_Empresa.Text))
        cmd.Parameters.AddWithValue("@Id_Sucursal", Cbo_Id_Sucursal.Text)
        cmd.Parameters.AddWithValue("@Tipo", Trim(Cbo_Operacion.Text))
        cmd.Parameters.AddWithValue("@Estatus", Trim(Cbo_Estatus.Text))
        cmd.Parameters.AddWithValue("@Division", Trim(Me.TxtDivision.Text))
        cmd.Parameters.AddWithValue("@Depto", Trim(Me.TxtDepto.Text))
        cmd.Parameters.AddWithValue("@Familia", Trim(Me.TxtFamilia.Text))
        cmd.Parameters.AddWithValue("@Articulo", Trim(Me.Txt_Articulo.Text))
        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader

        ' With no rows, the reader is closed and the user is told, and no viewer is created.
        If dr.HasRows = False Then
            dr.Close()
            dr = Nothing
            Me.Cursor = Cursors.Default
            MsgBox("No se encontraron Movimientos en Inventario de acuerdo a los parámetros especificados", MsgBoxStyle.Information, "Reporte")
            Exit Sub
        End If

        Dim DtOperaciones As New dsAlmacen.rptOperPorEstructuraDataTable
        ' Text columns are trimmed. Quantities and cost become strings with two decimals, so
        ' 1234.5 becomes "1,234.50" under a culture that groups with commas. The Costo column is
        ' filled from CostoNeto.
        Do While dr.Read = True
            Dim RowOperacion As DataRow = DtOperaciones.NewRow
            RowOperacion("Id_Sucursal") = Trim(dr("Id_Sucursal").ToString)
            RowOperacion("Movimiento") = Trim(dr("Movimiento").ToString)
            RowOperacion("Articulo") = Trim(dr("Articulo").ToString)
            RowOperacion("Nombre") = Trim(dr("Nombre").ToString)
            RowOperacion("Division") = Trim(dr("Division").ToString)
            RowOperacion("NomDivision") = Trim(dr("NomDivision").ToString)
            RowOperacion("Depto") = Trim(dr("Depto").ToString)
            RowOperacion("NomDepto") = Trim(dr("NomDepto").ToString)
            RowOperacion("Familia") = Trim(dr("Familia").ToString)
            RowOperacion("NomFamilia") = Trim(dr("NomFamilia").ToString)
            RowOperacion("Cantidad") = FormatNumber(dr("Cantidad"), 2)
            RowOperacion("Entrada") = FormatNumber(dr("Entrada"), 2)
            RowOperacion("Salida") = FormatNumber(dr("Salida"), 2)
            RowOperacion("Costo") = FormatNumber(dr("CostoNeto"), 2)
            DtOperaciones.Rows.Add(RowOperacion)
        Loop
        dr.Close()
        dr = Nothing
        Me.Cursor = Cursors.Default
        Me.Cursor = Cursors.Default

        ' The rows go to the report, with the company and the period in its heading.
        Dim FrmVisor As New FrmReporte
        ' The layout file is loaded from the report folder into Reporte each time, before its
        ' formulas and data are set.
        NombreReporteCrystal = "rptOperPorEstructura.rpt"
        Reporte.Load(GlbRutaAccesoReportes & "\" & NombreReporteCrystal)
        ' The heading reads GLb_NombreEmpresa right after DatosEmpresa is called for the chosen
        ' company. Formula text is wrapped in single quotes so the report treats it as a string
        ' literal.
        Call DatosEmpresa(Trim(Cbo_id_Empresa.Text))
        Reporte.DataDefinition.FormulaFields.Item("Empresa").Text = "'" & Trim(GLb_NombreEmpresa) & "'"
        Reporte.DataDefinition.FormulaFields.Item("Periodo").Text = "'" & Format(DpFechaIni.Value, "dd/MM/yyyy") & " - " & Format(DpFechaFin.Value, "dd/MM/yyyy") & "'"
        Reporte.SetDataSource(DtOperaciones)
        FrmVisor.Visor.ReportSource = Reporte
        FrmVisor.WindowState = FormWindowState.Maximized
        FrmVisor.Show()
    End Sub

    Private Sub CmdFiltroEstructura_Click(sender As Object, e As EventArgs) Handles CmdFiltroEstructura.Click

        ' The selector is modal, so the boxes are filled from the globals only after it closes.
        frmSelEst.ShowDialog()

        Me.TxtDivision.Text = Glb_DivisionArt
        Me.TxtDepto.Text = Glb_DeptoArt
        Me.TxtFamilia.Text = Glb_FamiliaArt
    End Sub

    Private Sub Cmd_BuscaArt_Click(sender As Object, e As EventArgs) Handles Cmd_BuscaArt.Click
        ' If an error is raised, execution continues with the next statement, so the lookup and
        ' focus still run.
        On Error Resume Next

        frmSelArticulo.ShowDialog()
        Me.Txt_Articulo.Text = Glb_Articulo
        Me.Txt_NombreArticulo.Text = TraeArticulo(Me.Txt_Articulo.Text, "")
        Me.Txt_Articulo.Focus()
    End Sub

    Private Sub Txt_Articulo_LostFocus(sender As Object, e As EventArgs) Handles Txt_Articulo.LostFocus
        On Error Resume Next
        ' Only a truly empty box skips the lookup; a box of spaces passes this check and is looked
        ' up as an empty string after trimming.
        If Len(Me.Txt_Articulo.Text) <= 0 Then
            Me.Txt_NombreArticulo.Text = ""
            Exit Sub
        End If

        Me.Txt_NombreArticulo.Text = TraeArticulo(Trim(Me.Txt_Articulo.Text), "")
    End Sub

    Private Sub Cmd_Salir_Click(sender As Object, e As EventArgs) Handles Cmd_Salir.Click
        Me.Close()
    End Sub

    Private Sub frmOperPorEstructura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Companies are filled first because the branch list is built for the selected company
        ' text.
        pubRellenarCboEmpresas(Cbo_id_Empresa, False)
        ' The global default is applied only when the list has more than one item.
        If Cbo_id_Empresa.Items.Count > 1 Then

            Cbo_id_Empresa.Text = Glb_Id_Empresa
        End If

        pubRellenarCboSucursales(Cbo_Id_Sucursal, Trim(Cbo_id_Empresa.Text), {Glb_GrupoUsuario, True})
        VOficina.pubRellenarOperacionesInvOFI(Cbo_Operacion, True, "", "")
        If Cbo_Id_Sucursal.Items.Count > 1 Then
            Cbo_Id_Sucursal.Text = Glb_Id_Sucursal
        End If

    End Sub

End Class
