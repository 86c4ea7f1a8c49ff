' Lists physical inventory records for the current company in Grid and switches the form between
' new, modify, consult and delete modes. The mode is kept in AccionInvFisico as 1, 2, 3 or 4. Load
' fills the filter and edit combos while iOpcCbos is 0, builds the schema of dtDetalleInvFisico,
' and then loads the stock-origin and snapshot lists. RellenaGrid reads rows from
' ALM_SP_InvFisicos and colours each row by status. Modify and delete re-read the status through
' DameEstatusInvFisico and go on only when it is 0. Button groups are toggled in pairs: toolbar
' actions off and accept/cancel on while a record is open.
Imports System.Data.SqlClient
Partial Public Class frmInvFisicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column names must match the grid's column names exactly, because an unknown name returns no
    ''' column and the property access then fails. Text and date columns are centred, money and
    ''' count columns are right-aligned, and three GridArti columns are tinted light yellow.
    ''' </summary>
    Private Sub FormateaGrid()

        Grid.Columns("ColAccion").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColEjercicio").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColPeriodo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFechaApertura").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFechaCierre").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColTotalCostoSistema").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColTotalCostoFisico").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColNumArticulos").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The font is set only on Grid, so GridArti keeps its own default font.
        Grid.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)

        GridArti.Columns("ColCostoTotalSistema").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("ColCostoTotalFisico").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("ColCostoPromedio").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("ExistenciaFisica").DefaultCellStyle.BackColor = Color.LightYellow
        GridArti.Columns("ColCostoTotalFisico").DefaultCellStyle.BackColor = Color.LightYellow
        GridArti.Columns("Arancel").DefaultCellStyle.BackColor = Color.LightYellow

    End Sub

    ''' <summary>
    ''' Defines the columns of the detail table, where quantities are Decimal and costs are Double.
    ''' It is called once from Load, and a second call would raise a duplicate-column error because
    ''' Reset clears rows but never columns.
    ''' </summary>
    Public Sub CrearDtDetalleArticulos()
        dtDetalleInvFisico.Columns.Add("Articulo", GetType(String))
        dtDetalleInvFisico.Columns.Add("Descripcion", GetType(String))
        dtDetalleInvFisico.Columns.Add("UM", GetType(String))
        dtDetalleInvFisico.Columns.Add("ExistenciaSistema", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("ExistenciaFisica", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("Diferencia", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("ExistenciaActual", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("Faltante", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("Dañado", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("Obsoleto", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("Sobrante", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("CostoPromedio", GetType(Double))
        dtDetalleInvFisico.Columns.Add("CostoTotalSistema", GetType(Double))
        dtDetalleInvFisico.Columns.Add("CostoTotalExistenciaFisica", GetType(Double))
        dtDetalleInvFisico.Columns.Add("AjusteEntradas", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("AjusteSalidas", GetType(Decimal))
        dtDetalleInvFisico.Columns.Add("Arancel", GetType(String))
        dtDetalleInvFisico.Columns.Add("Movimiento", GetType(String))

    End Sub


    ''' <summary>
    ''' Reset clears the date, the flag and the detail rows but keeps the table schema. It runs
    ''' before closing, before a new record and before loading a record to modify.
    ''' </summary>
    Private Sub Reset()
        DpFechaApertura.Value = Date.Today                           'Establece la Fecha Actual     

        ' Sets iOpcEx1 back to 0 so each new capture starts from the same flag value.
        iOpcEx1 = 0

        ' Only the rows are removed, so the columns created by CrearDtDetalleArticulos remain
        ' usable.
        dtDetalleInvFisico.Rows.Clear()                             'Inicializa la Tabla Detalle de Inventarios Fisicos

        resetArticulo()
    End Sub

    ''' <summary>
    ''' Clears the article inputs and restores the status label. cmdNuevo calls it both through
    ''' Reset and directly, and the second call changes nothing.
    ''' </summary>
    Public Sub resetArticulo()
        TxtCodigoArticulo.Text = ""
        TxtNombreArticulo.Text = ""
        lblEtiqueta.Text = "Generando Registro de Inventario Fisico"
    End Sub


    Private Sub frmInvFisicos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The profile test ignores case and surrounding spaces. Only an "INCLUYENTE" profile gets
        ' EvaluarAcciones applied to the four action buttons.
        If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" Then
            Call EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If

        Call FormateaGrid()

        ' iOpcCbos stays 0 while the combos below are filled and selected, and is raised to 1 only
        ' after that block.
        iOpcCbos = 0

        pubRellenarCboSucursales(CboSucursalConsulta, True, Glb_TipoSucursales_Almacen)    'Cargamos las Sucursales
        pubRellenarCboSucursales(cboSucursal, False, Glb_TipoSucursales_Almacen)    'Cargamos las Sucursales

        pubRellenarCboUsuarios(CboResponsableConsulta, True)
        pubRellenarCboUsuarios(CboResponsable, False)

        CargaDivisiones(CboDivisionConsulta, True)
        CargaDepartamentos(CboDeptoConsulta, "", True)
        ' Families are loaded from the division and department already selected, so those two
        ' combos must be filled first.
        CargaFamilias(CboFamiliaConsulta, CboDivisionConsulta.SelectedValue, CboDeptoConsulta.SelectedValue, True)

        ' The responsible filter is set to value 0 only when the combo has entries.
        If CboResponsableConsulta.Items.Count > 0 Then
            CboResponsableConsulta.SelectedValue = 0
        End If

        ' This assumes each branch combo received at least one item, since index 0 on an empty
        ' combo raises an error.
        CboSucursalConsulta.SelectedIndex = 0
        cboSucursal.SelectedIndex = 0

        iOpcCbos = 1


        ' The detail schema is created here, once per form instance, before any record can be
        ' opened.
        CrearDtDetalleArticulos()

        CargaOrigenExistencia()
    End Sub


    ''' <summary>
    ''' Fills two lists from one pass over the snapshot headers, newest first. cboOrigenExistencia
    ''' starts with a fixed entry, id 0, for current warehouse stock and then lists every snapshot.
    ''' cboSnapMasivo lists only the snapshots.
    ''' </summary>
    Public Sub CargaOrigenExistencia()
        Try
            Dim dtOrigen As New DataTable()
            dtOrigen.Columns.Add("id", GetType(Integer))
            dtOrigen.Columns.Add("texto", GetType(String))
            dtOrigen.Rows.Add(0, "Existencia ACTUAL (almacen)")

            ' The period is zero-padded by RIGHT('0'+period,2): 3 becomes '03', and 11 becomes
            ' '011' and is cut to '11'. Style 120 renders the cut-off date as yyyy-mm-dd hh:mi:ss.
            Dim SqlSnaps As String =
            "SELECT id_snapshot, " &
            "'Snapshot '+CONVERT(varchar,id_snapshot)+' - '+CONVERT(varchar,ejercicio)+'/'+RIGHT('0'+CONVERT(varchar,periodo),2)+' - '+RTRIM(tipo)+' - '+CONVERT(varchar,fecha_corte,120) AS texto " &
            "FROM zz_snap_cierre_cab " &
            "ORDER BY id_snapshot DESC"

            Dim dtSnaps As New DataTable()
            dtSnaps.Columns.Add("id", GetType(Integer))
            dtSnaps.Columns.Add("texto", GetType(String))

            ' Runs on the shared Glb_cnnServer, which must already be open. The Using blocks close
            ' the reader so the connection is free for the next command.
            Using cmdSnaps As New SqlClient.SqlCommand(SqlSnaps, Glb_cnnServer)
                Using dr As SqlClient.SqlDataReader = cmdSnaps.ExecuteReader()
                    While dr.Read()
                        dtOrigen.Rows.Add(CInt(dr("id_snapshot")), dr("texto").ToString())
                        dtSnaps.Rows.Add(CInt(dr("id_snapshot")), dr("texto").ToString())
                    End While
                End Using
            End Using

            cboOrigenExistencia.DataSource = dtOrigen
            cboOrigenExistencia.ValueMember = "id"
            cboOrigenExistencia.DisplayMember = "texto"
            ' Value 0 selects the current-stock entry by default.
            cboOrigenExistencia.SelectedValue = 0

            cboSnapMasivo.DataSource = dtSnaps
            cboSnapMasivo.ValueMember = "id"
            cboSnapMasivo.DisplayMember = "texto"
            ' In DataTable expressions only * and % are wildcards, so the underscore in AUTO_3AM
            ' is matched literally. Because rows are ordered by descending id, the first match is
            ' the newest such snapshot.
            Dim drAuto() As DataRow = dtSnaps.Select("texto LIKE '%AUTO_3AM%'")

            If drAuto.Length > 0 Then
                cboSnapMasivo.SelectedValue = CInt(drAuto(0)("id"))
            ElseIf dtSnaps.Rows.Count > 0 Then

                cboSnapMasivo.SelectedIndex = 0
            End If

        Catch ex As Exception
            ' Any failure, such as the query or a bound property, is reported here, and the combos
            ' may be left unbound.
            MsgBox(ex.Message, , "Error ( CargaOrigenExistencia )")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the bulk dialog modally and refreshes the list only when it returns OK. The Using
    ''' block disposes the dialog afterwards.
    ''' </summary>
    Private Sub btnGenerarMasivoSnap_Click(sender As Object, e As EventArgs) Handles btnGenerarMasivoSnap.Click

        Using fMasivo As New frmInvFisicoMasivo
            If fMasivo.ShowDialog(Me) = DialogResult.OK Then
                RellenaGrid()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Heights follow the form. For example, a form height of 700 with FrameAcciones at 60 gives
    ''' SSTab 600, and FrameConsultas at 100 then gives Grid 460. Any assignment that errors is
    ''' skipped and the next one runs.
    ''' </summary>
    Private Sub frmPedidosVentas_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        SSTab.Height = Me.Height - FrameAcciones.Height - 40

        Grid.Height = SSTab.Height - FrameConsultas.Height - 40

        ' GridArti loses both upper frames plus a 30-pixel margin from the tab height.
        GridArti.Height = SSTab.Height - FrameVenta.Height - FrameArticulos.Height - 30

    End Sub

    ''' <summary>
    ''' "Acciones" are the list toolbar buttons. They are switched on together when no record is
    ''' being edited.
    ''' </summary>
    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        cmdRefrescar.Enabled = True

        BtnExportarAExcel.Enabled = True
    End Sub

    ''' <summary>
    ''' "Opciones" are Accept and Cancel, enabled whenever a record is opened in any mode.
    ''' </summary>
    Private Sub ActivaOpciones()
        CmdAceptar.Enabled = True
        CmdCancela.Enabled = True
    End Sub

    Private Sub DesActivaAcciones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdConsultar.Enabled = False
        cmdEliminar.Enabled = False
        cmdRefrescar.Enabled = False
        BtnExportarAExcel.Enabled = False
    End Sub

    Private Sub DesActivaOpciones()
        CmdAceptar.Enabled = False
        CmdCancela.Enabled = False
    End Sub

    ''' <summary>
    ''' In new mode the branch can be chosen but articles are locked. In modify mode the branch is
    ''' fixed and the articles and opening date are editable. Other modes only enable FrameVenta.
    ''' </summary>
    Private Sub ActivaControles()
        FrameVenta.Enabled = True
        If AccionInvFisico = 1 Then
            FrameArticulos.Enabled = False
            cboSucursal.Enabled = True
        ElseIf AccionInvFisico = 2 Then
            DpFechaApertura.Enabled = True
            cboSucursal.Enabled = False
            FrameArticulos.Enabled = True
        End If

    End Sub



    ''' <summary>
    ''' Consult mode disables the whole FrameVenta, so nothing in it can be edited.
    ''' </summary>
    Private Sub DesActivaControles()
        FrameVenta.Enabled = False
    End Sub

    Private Sub CmdRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefrescar.Click
        Call RellenaGrid()
    End Sub


    ''' <summary>
    ''' Builds the list query text. The company is always filtered, while branch, year and month are
    ''' added only when their combos have text, and a branch of "TODAS" adds no branch filter.
    ''' Quotes are doubled in text values. Val keeps the leading number, so a month of "3 - Marzo"
    ''' becomes 3.
    ''' </summary>
    Private Function EstableceSql() As String
        Dim Sql As String = ""
        Dim SelSucursal As String
        Dim SelEjercicio As String
        Dim SelPeriodo As String


        ' An open record with no FechaCierre shows its opening date as the closing date. Cost
        ' totals are sums of CostoPromedio times system or physical stock over the detail rows.
        Sql = Sql & " select F.Movimiento,F.Id_Sucursal,F.Ejercicio,F.Periodo,   " _
                  & " Coalesce(F.Estatus,0) as Estatus ,F.FechaApertura,coalesce(F.FechaCierre,F.FechaApertura) as FechaCierre," _
                  & " (select nombre from NombresUsuarioWeb where id=F.responsable) as Responsable," _
                  & " (select Sum(CostoPromedio * ExistenciaSistema) from invfisicosdet where movimiento= F.movimiento) as CostoTotalSistema," _
                  & " (select Sum(CostoPromedio * ExistenciaFisica) from invfisicosdet where movimiento= F.movimiento) as CostoTotalFisico," _
                  & " (select count(Articulo) from invfisicosdet where movimiento= F.movimiento) as NumArticulos," _
                  & " F.Fum, F.Id_Usuario"
        Sql = Sql & " From invfisicos F"

        Sql = Sql & " Where "
        Sql = Sql & " F.Id_Empresa ='" & Glb_Id_Empresa.Trim.Replace("'", "''") & "' "

        If CboSucursalConsulta.Text.Trim.ToUpper <> "TODAS" And CboSucursalConsulta.Text.Trim.Length > 0 Then
            SelSucursal = CboSucursalConsulta.Text.Trim
            Sql = Sql & " And F.Id_Sucursal ='" & SelSucursal.Replace("'", "''") & "' "
        End If

        If CboEjercicioConsulta.Text.Trim.Length > 0 Then
            SelEjercicio = CboEjercicioConsulta.Text.Trim
            Sql = Sql & " And F.Ejercicio= " & Val(SelEjercicio)
        End If

        If CboMesConsulta.Text.Trim.Length > 0 Then
            SelPeriodo = CboMesConsulta.Text
            Sql = Sql & " And F.Periodo= " & Val(SelPeriodo)
        End If

        EstableceSql = Sql
    End Function

    ''' <summary>
    ''' Fills Grid from ALM_SP_InvFisicos, passing "0" for any filter left empty or set to "TODAS".
    ''' For example, an empty month is sent as "0".
    ''' </summary>
    Sub RellenaGrid()

        On Error GoTo L0

        Dim ClvSucursal As String
        Dim ClvEjercicio As String
        Dim ClvMes As String

        Dim rs As SqlDataReader

        If CboSucursalConsulta.Text.Trim.ToUpper <> "TODAS" And CboSucursalConsulta.Text.Trim.Length > 0 Then
            ClvSucursal = CboSucursalConsulta.Text.Trim
        Else
            ClvSucursal = "0"
        End If

        If CboEjercicioConsulta.Text.Trim.Length > 0 Then
            ClvEjercicio = CboEjercicioConsulta.Text.Trim
        Else
            ClvEjercicio = "0"
        End If

        If CboMesConsulta.Text.Trim.Length > 0 Then
            ClvMes = CboMesConsulta.Text.Trim
        Else
            ClvMes = "0"
        End If

        rs = ALM_SP_InvFisicos(ClvSucursal, ClvEjercicio, ClvMes)

        Dim n As Integer = 0
        Dim iEstatus As String
        Dim iDescripcion As String

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Rows are cleared before reading, so a failed read leaves only the rows added so far.
        Grid.Rows.Clear()

        iEstatus = ""
        iDescripcion = ""
        Barra.Value = 0
        If rs.HasRows = True Then

            While rs.Read()

                ' After k rows both Value and Maximum equal k, because Maximum is raised before
                ' Value is incremented, so Value never exceeds Maximum.
                Barra.Value = n
                ' Status 0 means open, showing the "Cerrar" action and "ABIERTO". Any other status
                ' is treated as closed.
                If rs("Estatus") = 0 Then
                    iEstatus = "Cerrar"
                    iDescripcion = "ABIERTO"
                Else
                    iEstatus = "-----"
                    iDescripcion = "CERRADO"
                End If
                ' The 18 values are positional and must follow the grid's column order.
                ' FormatNumber uses two decimals with digit grouping, so even NumArticulos shows
                ' as, for example, 12.00.
                Grid.Rows.Add(Trim(iEstatus), _
                                  Trim(rs("movimiento")), _
                                  Trim(rs("Id_Sucursal")), _
                                  rs("Ejercicio"), rs("Periodo"), _
                                  Trim(iDescripcion), _
                                  Format(rs("FechaApertura"), "dd/MM/yyyy"), _
                                  Format(rs("FechaCierre"), "dd/MM/yyyy"), _
                                  Trim(rs("Responsable")), _
                                  FormatNumber(rs("CostoTotalSistema"), 2), _
                                  FormatNumber(rs("CostoTotalFisico"), 2), _
                                  FormatNumber(rs("DifCosto"), 2), _
                                  FormatNumber(rs("NumArticulos"), 2), _
                                  FormatNumber(rs("LtosTotalFisico"), 2), _
                                  FormatNumber(rs("LtosTotalSistema"), 2), _
                                  FormatNumber(rs("DifLtos"), 2), _
                                  Format(rs("Fum"), "dd/MM/yyyy HH:mm:ss"), _
                                  Trim(rs("id_Usuario")))

                ' Open rows are yellow with green text and a lime status cell. Closed rows are
                ' white with maroon text and a red status cell.
                If rs("Estatus") = 0 Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Yellow
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Green
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.LimeGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black
                Else
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Maroon
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.White
                End If

                Grid.Rows(Grid.Rows.Count - 1).Cells("ColFechaApertura").Style.BackColor = Color.Lime
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColFechaApertura").Style.ForeColor = Color.Black
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColFechaCierre").Style.BackColor = Color.Olive
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColFechaCierre").Style.ForeColor = Color.White

                n = n + 1
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1

            End While

        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' The title shows how many records were loaded, for example "(0)" when the reader has no
        ' rows.
        Me.Text = My.Application.Info.ProductName() & " (" & n & ") Inventarios Fisicos Encontrados "

        rs.Close()
        rs = Nothing

        Exit Sub
' On any error the cursor is restored and the reader is closed if it was opened. rs is still
' Nothing when the failure happens before the procedure returns.
L0:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
        rs = Nothing
        MsgBox(Err.Description, , "Error ( RellenaGrid )")

    End Sub

    Private Sub BtnExportarAExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExportarAExcel.Click
        ' Exports only after a Yes answer and shows the wait cursor during the export.
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exportar a Excel") = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Call Exporta_a_Excel(Grid)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        ' Clears the detail rows before the form closes.
        Reset()
        Me.Close()
    End Sub

    ''' <summary>
    ''' New mode sets AccionInvFisico before ActivaControles, because that method branches on the
    ''' mode value.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        AccionInvFisico = 1
        DesActivaAcciones()
        ActivaOpciones()
        ActivaControles()

        Reset()

        resetArticulo()
        ResetTABS()

        DpFechaApertura.Focus()

        Me.Text = My.Application.Info.ProductName & " ( Nuevo Registro de Inventarios )"
    End Sub


    ''' <summary>
    ''' Modify needs at least one grid row and takes Movimiento from the row of the current cell.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        AccionInvFisico = 2

        Reset()

        resetArticulo()
        InvMovimiento = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        ' The status is read again from the database rather than from the grid, so a record closed
        ' since the last refresh is refused.
        iEstatusInvFisico = DameEstatusInvFisico(InvMovimiento)


        If iEstatusInvFisico <> 0 Then
            MsgBox("El Registro de Inventario Seleccionado : " & Trim(InvMovimiento) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If

        ' Toolbar and column states change only after the record loads successfully.
        ' ModificarColimnas(False) makes the adjustment columns editable.
        If TraerDatosInvFisico(InvMovimiento) = True Then
            DesActivaAcciones()
            ActivaOpciones()
            ActivaControles()
            ResetTABS()
            ModificarColimnas(False)
            Me.Text = My.Application.Info.ProductName & " ( Modificar Registro de Inventarios )"
        Else
            MsgBox("El Registro de Inventarios Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical, "Registro de Inventarios no Localizado")
        End If

        Exit Sub

    End Sub
    ''' <summary>
    ''' Consult mode skips the status check, so closed records can be opened too. Accept/Cancel stay
    ''' enabled so the user can leave the view.
    ''' </summary>
    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click

        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        AccionInvFisico = 3

        InvMovimiento = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString

        If TraerDatosInvFisico(InvMovimiento) = True Then
            DesActivaControles()
            ActivaOpciones()
            DesActivaAcciones()
            ResetTABS()
            ModificarColimnas(True)
            Me.Text = My.Application.Info.ProductName & " ( Consultando Registro de Invenatario )"
        Else
            MsgBox("El Registro de Invenatario  Seleccionado no se localizo, refresca los datos e intenta de nuevo", MsgBoxStyle.Critical, "Registro de Invenatario  no Localizado")
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Passing True makes the four adjustment columns read-only and False makes them editable.
    ''' </summary>
    Private Function ModificarColimnas(ByVal Accion As Boolean)

        GridArti.Columns("Faltante").ReadOnly = Accion
        GridArti.Columns("Dañado").ReadOnly = Accion
        GridArti.Columns("Obsoleto").ReadOnly = Accion
        GridArti.Columns("Sobrante").ReadOnly = Accion

    End Function

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click

        AccionInvFisico = 4
        On Error GoTo L0

        ' If there is no current row, reading Index raises an error and the handler at L0 reports
        ' it.
        Dim Renglon As Integer = Grid.CurrentRow.Index

        If Renglon < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        InvMovimiento = Grid.Rows(Renglon).Cells("ColMovimiento").Value
        ' Only records with status 0 can be deleted.
        iEstatusInvFisico = DameEstatusInvFisico(InvMovimiento)

        If iEstatusInvFisico <> 0 Then
            MsgBox("El Registro de Inventario Seleccionado : " & Trim(InvMovimiento) & " No Presenta un Estatus de Captura, no es Posible Eliminarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If

        If MsgBox("Deseas Eliminar El Registro de Inventario : " & Trim(InvMovimiento) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = vbNo Then
            Exit Sub
        End If

        ' The three-element array is replaced by the one SP_Elimina_InventFisicos returns.
        Dim nodo(2) As String

        nodo = SP_Elimina_InventFisicos(InvMovimiento.Trim)

        ' A first element other than "0" ends the handler with no message and no refresh.
        If nodo(0).ToString.Trim <> "0" Then
            Exit Sub
        End If

        MsgBox("El Registro de Inventarios  " & InvMovimiento.Trim & " se ha eliminado satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")

        ' On success the list is reloaded so the deleted record disappears.
        RellenaGrid()

        Exit Sub
L0:
        MsgBox(Err.Description, , "Error ( Cancelar Cotizacion )")

    End Sub

End Class
