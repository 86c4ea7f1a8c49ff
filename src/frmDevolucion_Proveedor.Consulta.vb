' Lists, captures, consults and removes inventory movements of type DEVPRO in a two-tab form. On
' load it formats the grid, fills the filter combos, builds the in-memory detail table and opens a
' tab chosen by the shared AccionDevoluciones value. Refresh runs RellenaGrid, which takes its SQL
' and parameters from EstableceSql, reads from the shared Glb_cnnServer connection and colours
' each row by status. Each action button first sets AccionDevoluciones (1 new, 2 modify, 3
' consult, 4 delete) and then toggles buttons and calls ResetTABS. Modify and delete re-read the
' selected movement's status from the database and act only on the statuses they accept.
Partial Public Class frmDevolucion_Proveedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column names here must match the designer's grid columns, because a missing name makes
    ''' Columns(...) return Nothing and the assignment throws. Amount columns are right-aligned and
    ''' codes, dates and status are centred.
    ''' </summary>
    Private Sub FormateaGrid()
        'Columnas de texto
        Grid.Columns("ColTipoMovimiento").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Grid.Columns("ColTipoGenera").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColProveedor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFecha").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColRenglones").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColCantidadArt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColSubtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColDescuento").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColImporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        'tipo de letra
        Grid.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
    End Sub
    ''' <summary>
    ''' Builds the schema of dtDetalleDevolucion, where most item values come in a RecPed and a
    ''' DevPro column for the same line. Load calls it once; a second call would throw, since a
    ''' DataTable rejects duplicate column names.
    ''' </summary>
    Public Sub CrearDtDetalleArticulos()

        dtDetalleDevolucion.Columns.Add("MovimientoRecPed", GetType(String))
        dtDetalleDevolucion.Columns.Add("MovimientoDevPro", GetType(String))
        dtDetalleDevolucion.Columns.Add("articulo", GetType(String))
        dtDetalleDevolucion.Columns.Add("renglon", GetType(Integer))
        dtDetalleDevolucion.Columns.Add("Descripcion", GetType(String))
        dtDetalleDevolucion.Columns.Add("unidadvta", GetType(String))
        dtDetalleDevolucion.Columns.Add("CantRecPed", GetType(Double))
        dtDetalleDevolucion.Columns.Add("CantDevPro", GetType(Double))
        dtDetalleDevolucion.Columns.Add("Costo", GetType(Double))
        dtDetalleDevolucion.Columns.Add("iva", GetType(Double))

        dtDetalleDevolucion.Columns.Add("impuestoRecPed", GetType(Double))
        dtDetalleDevolucion.Columns.Add("impuestoDevPro", GetType(Double))
        dtDetalleDevolucion.Columns.Add("Porcdscto", GetType(Double))
        dtDetalleDevolucion.Columns.Add("dsctoRecPed", GetType(Double))

        dtDetalleDevolucion.Columns.Add("dsctoDevPro", GetType(Double))
        dtDetalleDevolucion.Columns.Add("importeRecPed", GetType(Double))
        dtDetalleDevolucion.Columns.Add("ImporteDevPro", GetType(Double))
        dtDetalleDevolucion.Columns.Add("subtotalRecPed", GetType(Double))
        dtDetalleDevolucion.Columns.Add("subtotalDevPro", GetType(Double))

    End Sub
    ''' <summary>
    ''' Clears both groups of header boxes, the ones suffixed Fact and the capture ones. The totals
    ''' get 0, which becomes the text "0".
    ''' </summary>
    Private Sub Reset()
        ''Refresco
        TxtNombreProveedor.Text = ""
        TxtConceptoRecPed.Text = ""
        TxtProovedor.Text = ""
        ' Rows.Clear keeps the columns from CrearDtDetalleArticulos, so the table can be refilled
        ' without rebuilding its schema.
        dtDetalleDevolucion.Rows.Clear()
        txtFolioRecPed.Text = ""
        TxtConceptoRecPed.Text = ""
        TxtTotArticulosFact.Text = 0
        TxtTotRenglonesFact.Text = 0
        TxtTotSubTotalFact.Text = 0
        TxtTotImpIvaFact.Text = 0
        txtTotDescuentosFact.Text = 0
        txtTotImporteFact.Text = 0
        dpFechaFactura.Text = "01/01/1999"
        txtFolio.Text = ""
        txtSerie.Text = ""
        TxtConcepto.Text = ""
        TxtTotArticulos.Text = 0
        TxtTotRenglones.Text = 0
        TxtTotSubTotal.Text = 0
        TxtTotImpIva.Text = 0
        txtTotDescuentos.Text = 0
        txtTotImporte.Text = 0
        DpFecha.Value = Date.Today


        ''Poner el foco
        TxtProovedor.Focus()

    End Sub
    Private Sub frmDevolucion_Proveedor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ''Privilegios para modificar datos 
        Dim MyUser As String
        ' The profile is trimmed and upper-cased before the comparison, so spacing or case
        ' differences still match.
        MyUser = UCase(Trim(NetVariables.Glb_TipoPerfil))

        If MyUser = "INCLUYENTE" Then
            ' Only that profile passes the form name and the four action buttons to
            ' EvaluarAcciones; other profiles keep the buttons' design-time state.
            VOficina.EvaluarAcciones(Name, cmdNuevo, _
                                             cmdModificar, cmdConsultar, cmdEliminar)
        End If

        FormateaGrid()
        pubRellenarCboSucursales(CboSucursalConsulta, True, New String() {})
        CargaUsuarios(CboUsuarios, True, "usuario")
        If CboUsuarios.Items.Count > 0 Then CboUsuarios.SelectedValue = 0
        CboEstatusConsulta.SelectedIndex = 0
        ' "0" in the branch combo is the value that EstableceSql treats as no branch filter.
        CboSucursalConsulta.SelectedValue = "0"

        ' The detail table gets its columns here, before any Reset or TraerDatosDevolucion can
        ' touch its rows.
        CrearDtDetalleArticulos()
        DpFecha.Value = Pub_Muestra_Fecha(Now.Date, 0)


        ' The current AccionDevoluciones decides which tab opens; iSelectTab is then set to 0,
        ' overriding the 1 that ResetTABS may have written.
        ResetTABS()
        iSelectTab = 0
    End Sub
    ''' <summary>
    ''' Actions 1 to 4 open the capture tab. Otherwise the consult tab opens only when
    ''' AccionDevoluciones is 0, and the tab stays as it is in any other case.
    ''' </summary>
    Public Sub ResetTABS()
        ' Both branches set iSelectTab to 1. With a value outside 0 to 4, such as 5, neither the
        ' tab nor iSelectTab changes.
        If AccionDevoluciones = 1 Or _
            AccionDevoluciones = 2 Or _
               AccionDevoluciones = 3 Or _
                    AccionDevoluciones = 4 Then
            iSelectTab = 1
            SSTab.SelectTab(TabCaptura)
        ElseIf AccionDevoluciones = 0 Then
            iSelectTab = 1
            SSTab.SelectTab(TabConsulta)
        End If
    End Sub
    Private Sub frmPedidosVentas_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Any failing size assignment is skipped and the following lines still run.
        On Error Resume Next

        ' Each height is derived from the form's height. For example, with a form height of 600
        ' and FrameAcciones at 80, SSTab becomes 480 and GridArti becomes 420.
        SSTab.Height = Me.Height - FrameAcciones.Height - 40
        Grid.Height = SSTab.Height - FrameConsultas.Height - 40
        GridArti.Height = SSTab.Height - 60


    End Sub

    ''' <summary>
    ''' These four helpers work in pairs. While a document is open, the list actions are disabled
    ''' and Aceptar/Cancela are enabled, so only one mode's buttons can be used.
    ''' </summary>
    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        cmdRefrescar.Enabled = True
        BtnExportarAExcel.Enabled = True
    End Sub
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
    ''' Only the provider and concept boxes are toggled; consult mode disables them so the document
    ''' is shown read-only.
    ''' </summary>
    Private Sub ActivaControles()
        TxtProovedor.Enabled = True
        TxtConcepto.Enabled = True
    End Sub
    Private Sub DesActivaControles()
        TxtProovedor.Enabled = False
        TxtConcepto.Enabled = False
    End Sub

    Private Sub CmdRefrescar_Click(sender As Object, e As EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub
    ''' <summary>
    ''' Returns the query text and, in the same steps, adds each filter value as a parameter to Cmd.
    ''' Each parameter is added once per call, so a command should get its SQL from this function
    ''' only once.
    ''' </summary>
    Private Function EstableceSql(Cmd As SqlClient.SqlCommand) As String
        Dim sSql As String
        sSql = ""
        sSql = sSql + " Select M.Movimiento,M.id_sucursal,M.Tipo as TipoMovimiento,M.Folio as FolioDevolucion, "
        ' The origin type and folio come from correlated subqueries on Movimiento1. Coalesce turns
        ' a movement with no origin into '', so Trim in RellenaGrid never receives DBNull.
        sSql = sSql + " Coalesce((Select  Tipo From Movtosinvent Where Movimiento =M.Movimiento1),'') as TipoMovimientoOrigen,"
        sSql = sSql + " Coalesce((Select  Folio From Movtosinvent Where Movimiento =M.Movimiento1),'') as FolioOrigen,"
        sSql = sSql + " Coalesce(M.Movimiento1,'') as MovimientoOrigen,M.estatus,M.fecha,M.proveedor ,"
        sSql = sSql + " Coalesce((Select nombre from proveedores where proveedor = M.proveedor and id_empresa=M.id_empresa),'') as NomProveedor,"
        sSql = sSql + " coalesce(M.coment1,'') as Concepto,"
        sSql = sSql + " coalesce(M.renglones,0) as Renglones,"
        sSql = sSql + " coalesce(M.cantart,0) as CantArt ,"
        sSql = sSql + " coalesce(M.costo,0)  as Subtotal,"
        sSql = sSql + " coalesce(M.ivacosto,0) as ImpIva,"
        ' The discount is a constant 0, and the amount is cost plus tax on cost. For example,
        ' costo 100 with ivacosto 16 gives an Importe of 116.
        sSql = sSql + " 0 as Descuento,"
        sSql = sSql + " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe,"
        sSql = sSql + " M.fum,"
        sSql = sSql + " M.id_usuario, "
        sSql = sSql + " O.Entrada_Salida,"
        ' If the detail lines carry more than one distinct Poliza, the column shows '...'. With
        ' exactly one it shows that value, and with none it shows ''.
        sSql = sSql + " Case When Coalesce((Select count(distinct(Poliza)) From movtosinventdet Det Where Det.MOVIMIENTO=M.MOVIMIENTO),0) >1 Then "
        sSql = sSql + " '...' else Coalesce((Select distinct(Poliza) From movtosinventdet Det Where Det.MOVIMIENTO=M.MOVIMIENTO And Det.Poliza is not null),'') end"
        sSql = sSql + " as Poliza"
        sSql = sSql + " From  movtosinvent M"
        ' The inner join drops movements with no matching operation for the same company and
        ' branch. The filter added at the end then keeps only operations whose Entrada_Salida is
        ' 'E'.
        sSql = sSql + " inner join  operacionesinv O on M.tipo=O.Tipo and M.id_empresa=O.id_Empresa and M.id_sucursal=O.id_sucursal "
        sSql = sSql + " Where "
        sSql = sSql + "  M.Id_Empresa = @IdEmpresa "
        Cmd.Parameters.AddWithValue("@IdEmpresa", Glb_Id_Empresa.Trim)
        sSql = sSql + " And M.Tipo = 'DEVPRO'"

        ' A non-blank order number takes precedence. Branch, user, date, provider and movement
        ' filters are then all ignored, and only company, type, order and the 'E' filter apply.
        If txtOcConsulta.Text.Trim.Length > 0 Then
            sSql = sSql + " And M.Pedido1= @Pedido"
            Cmd.Parameters.AddWithValue("@Pedido", txtOcConsulta.Text.Trim)
        Else
            ' A selected value of 0 skips the branch filter; otherwise the combo's Text is what
            ' gets passed as the branch.
            If CboSucursalConsulta.SelectedValue = 0 Then
            Else
                sSql = sSql + " And M.Id_sucursal   = @Sucursal"
                Cmd.Parameters.AddWithValue("@Sucursal", CboSucursalConsulta.Text.Trim)
            End If

            If CboUsuarios.Text.Trim.ToUpper = "TODOS" Then
            Else
                sSql = sSql + " And M.id_usuario   = @Usuario"
                Cmd.Parameters.AddWithValue("@Usuario", CboUsuarios.SelectedValue.ToString.Trim)

            End If

            sSql = sSql + " And M.Fecha >= @FechaIni"
            ' The dates are sent as strings that cover whole days, from 00:00:00 on the start day
            ' to 23:59:59 on the end day.
            Cmd.Parameters.AddWithValue("@FechaIni", Format(DpFechaIni.Value, "yyyy/MM/dd") & " 00:00:00")
            sSql = sSql + " And M.Fecha <= @FechaFin"
            Cmd.Parameters.AddWithValue("@FechaFin", Format(DpFechaFin.Value, "yyyy/MM/dd") & " 23:59:59")
            ' The provider and movement filters are added only when their boxes contain more than
            ' blanks.
            If txtProveedorConsulta.Text.Trim.Length > 0 Then
                sSql = sSql + " And M.Proveedor = @Proveedor"
                Cmd.Parameters.AddWithValue("@Proveedor", txtProveedorConsulta.Text)
            End If
            If txtMovimientoConsulta.Text.Trim.Length > 0 Then
                sSql = sSql + " And M.Movimiento= @Movimiento"
                Cmd.Parameters.AddWithValue("@Movimiento", txtMovimientoConsulta.Text.Trim)
            End If
        End If
        sSql = sSql + " And O.Entrada_Salida = 'E'"
        sSql = sSql + "  Order By M.Fecha ,M.Tipo Asc "

        EstableceSql = sSql
    End Function
    ''' <summary>
    ''' Fills Grid from the query through the shared Glb_cnnServer connection, which has to be open
    ''' already.
    ''' </summary>
    Sub RellenaGrid()

        ' Any error jumps to L0, which restores the cursor, closes the reader and shows the
        ' message.
        On Error GoTo L0
        Dim strSql As String
        strSql = ""
        ' Each run gets a new command, so parameters from an earlier run never add up on the same
        ' command.
        Dim Cmd As New SqlClient.SqlCommand("", Glb_cnnServer)
        strSql = EstableceSql(Cmd)
        Cmd.CommandText = strSql
        Dim MiReader As SqlClient.SqlDataReader = Cmd.ExecuteReader()
        Dim i As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Grid.Rows.Clear()
        Barra.Value = 0
        If MiReader.HasRows Then
            While MiReader.Read()
                Barra.Value = i
                ' Values are added by position, 21 of them, so their order must match the grid's
                ' column order. Amounts become text with two decimals, and dates become
                ' day/month/year text.
                Grid.Rows.Add(Trim(MiReader("id_sucursal")),
                            Trim(MiReader("TipoMovimiento")),
                            Trim(MiReader("Movimiento")),
                            MiReader("FolioDevolucion"),
                            Trim(MiReader("TipoMovimientoOrigen")),
                            Trim(MiReader("MovimientoOrigen")),
                            MiReader("FolioOrigen"),
                            Trim(MiReader("Estatus")),
                            Format(MiReader("Fecha"), "dd/MM/yyyy"),
                            Trim(MiReader("Poliza")),
                            Trim(MiReader("Proveedor")),
                            Trim(MiReader("NomProveedor")),
                            Trim(MiReader("Concepto")),
                            Trim(MiReader("Renglones")),
                            FormatNumber(MiReader("CantArt"), 2),
                            FormatNumber(MiReader("SubTotal"), 2),
                            FormatNumber(MiReader("ImpIva"), 2),
                            FormatNumber(MiReader("Descuento"), 2),
                            FormatNumber(MiReader("Importe"), 2),
                            Format(MiReader("Fum"), "dd/MM/yyyy HH:mm:ss"),
                            Trim(MiReader("id_Usuario")))

                ' Status colouring: CAPTURA turns the status cell light green, NORMAL leaves it
                ' white, and CANCELADO paints the whole row maroon with white text.
                If (Trim(MiReader("Estatus")).ToString().ToUpper() = "CAPTURA") Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.LightGreen
                End If
                If (Trim(MiReader("Estatus")).ToString().ToUpper() = "NORMAL") Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                End If
                If (Trim(MiReader("Estatus")).ToString().ToUpper() = "CANCELADO") Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Maroon
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                End If
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.LightSeaGreen
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.White

                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoGenera").Style.BackColor = Color.LightYellow
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoGenera").Style.ForeColor = Color.DarkBlue
                i = i + 1

                ''Barra
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1
            End While
        End If
        Me.Cursor = Cursors.Default
        ' The title shows how many rows were read, since i counts one per row.
        Me.Text = My.Application.Info.ProductName & " (" & i & ") Documentos Encontrados "
        MiReader.Close()
        MiReader = Nothing
        Exit Sub
L0:
        Me.Cursor = Cursors.Default
        ' The reader can be Nothing here if the error happened before or during ExecuteReader.
        If MiReader IsNot Nothing Then MiReader.Close()
        MiReader = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGrid )")
    End Sub

    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        ' The grid is exported only after the user confirms, and the wait cursor is shown during
        ' the export.
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exportar a Excel") = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Exporta_a_Excel(Grid)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        ' Clearing the form before closing leaves no document data in the shared state.
        Reset()
        Close()
    End Sub
    ''' <summary>
    ''' Action 1 is set before ResetTABS, so that call opens the capture tab with emptied fields.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click

        '1 nuevo 
        ''Activar/Desactivar las acciones 
        AccionDevoluciones = 1
        DesActivaAcciones()
        ActivaOpciones()
        ActivaControles()
        Reset()
        ResetTABS()
        DpFecha.Focus()

        Text = My.Application.Info.ProductName & " ( Nuevo DOCUMENTO )"
    End Sub
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        ' An empty grid is rejected; with rows present, the current cell is used to pick the
        ' document.
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        '2  modificar --
        AccionDevoluciones = 2

        ' Fields are cleared before the checks run, so the previous document's data is gone even
        ' if the status check then stops the edit.
        Reset()

        MovimientoDevPro = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
        Dim sSucursal = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString()
        ' The status is read from the database rather than the grid, so a change made after the
        ' last refresh is still respected.
        EstatusDevPro = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sSucursal, MovimientoDevPro, "Estatus")

        If UCase(Trim(EstatusDevPro)) <> "CAPTURA" Then

            MsgBox("El Documento Seleccionado : " & Trim(MovimientoDevPro) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", _
            MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If

        ' The buttons switch to edit mode only when TraerDatosDevolucion loads the document;
        ' otherwise the list actions stay as they were.
        If TraerDatosDevolucion(MovimientoDevPro) = True Then
            DesActivaAcciones()
            ActivaOpciones()
            ActivaControles()
            ResetTABS()
            Text = My.Application.Info.ProductName & " ( Modificar Documento )"
        Else
            MsgBox("El Documento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", _
            MsgBoxStyle.Critical, "DOCUMENTO no Localizado")
        End If
    End Sub
    ''' <summary>
    ''' Consult makes no status check, so a document in any status can be opened, but its input
    ''' controls are disabled.
    ''' </summary>
    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If

        '3  consultar --
        AccionDevoluciones = 3

        ' ''Activar/Desactivar las acciones 
        MovimientoDevPro = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value
        ' If the load succeeds, the list actions are disabled and Aceptar/Cancela are enabled so
        ' the user can leave the view.
        If TraerDatosDevolucion(MovimientoDevPro) = True Then
            DesActivaControles()
            ActivaOpciones()
            DesActivaAcciones()
            ResetTABS()
            Text = My.Application.Info.ProductName & " ( Consultando DOCUMENTO )"
        Else
            MsgBox("El DOCUMENTO Seleccionado no se localizo, refresca los datos e intenta de nuevo", vbCritical, "DOCUMENTO no Localizado")
        End If

    End Sub
    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        ' Action 4 is recorded before any check, so it stays set even when the user backs out or
        ' the status is refused.
        AccionDevoluciones = 4
        Dim iFila As Integer
        On Error GoTo L0
        ' With no current row, CurrentRow is Nothing and the resulting error is routed to L0.
        iFila = Grid.CurrentRow.Index()
        If iFila < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        Else
            MovimientoDevPro = Grid.Rows(iFila).Cells("ColMovimiento").Value
            Dim TipoMov, Sucursal As String
            TipoMov = Grid.Rows(iFila).Cells("ColTipoMovimiento").Value
            Sucursal = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString()
            ' As in modify, the decision uses the status stored in the database, not the one shown
            ' in the grid.
            EstatusDevPro = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Sucursal, MovimientoDevPro, "Estatus")

            'Estatus= CAPTURA
            If EstatusDevPro.Trim().ToUpper = "CAPTURA" Then
                If MsgBox("Deseas Cancelar el Movimiento : " & Trim(TipoMov.ToUpper) & "-" & Trim(MovimientoDevPro) & " ?", _
                 MsgBoxStyle.YesNo + vbQuestion, "Confirmar") = MsgBoxResult.No Then
                    Exit Sub
                End If

                If SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, Sucursal.Trim(), MovimientoDevPro.Trim()) Then
                    MsgBox("El Movimiento se Cancelo satisfactoriamente ", vbExclamation, "Atencion")
                    RellenaGrid()
                End If

            ElseIf EstatusDevPro.Trim().ToUpper = "CANCELADO" Then
                If MsgBox("Deseas Eliminar el Movimiento : " & Trim(TipoMov.ToUpper) & "-" & Trim(MovimientoDevPro) & " ?", _
                 MsgBoxStyle.YesNo + vbQuestion, "Confirmar") = MsgBoxResult.No Then
                    Exit Sub
                End If
                ' The modal supervisor form sets the shared Supervisor value, and only "SI" lets
                ' the deletion go on.
                frmSupervisor.ShowDialog()
                If Supervisor <> "SI" Then
                    MsgBox("No Tienes Permiso de Realizar Esta Operacion (Reimpresion de Pedido De Cotizacion de Servicio) ", vbCritical, "Permiso Denegado")
                    Exit Sub
                End If

                If SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, Sucursal.Trim(), MovimientoDevPro.Trim()) Then
                    MsgBox("El Movimiento se Elimino satisfactoriamente ", vbExclamation, "Atencion")
                    RellenaGrid()
                End If
            Else
                ' Any other status, such as NORMAL, is refused without calling the procedure.
                MsgBox("El Movimiento no cuenta con un estatus Valido para continuar", vbExclamation, "Estatus Incorrecto")
            End If

        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( Eliminar Movimiento )")
    End Sub

End Class
