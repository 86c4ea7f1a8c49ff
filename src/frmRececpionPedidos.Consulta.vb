' Lists the order-receipt inventory movements (type RECPED in movtosinvent) and drives the new,
' modify, view and cancel/delete actions on them. RellenaGrid hands one SqlCommand to
' EstableceSql, which appends WHERE clauses from the query controls and adds their parameters to
' that same command, then reads the rows into Grid with status colours. Each action button sets
' the shared AccionMovtosInv (1 new, 2 modify, 3 view, 4 delete) before ActivaControles reads it.
' The action buttons and the Aceptar/Cancelar pair are switched on and off in opposite sets.
' Modify and delete re-read the stored status through DameValorMovtoAlmacen instead of trusting
' the grid.
Partial Public Class frmRececpionPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the capture header to a blank state: text fields empty, counters 0, money totals
    ''' shown as currency zero, iPlazo and iOpcEx1 zeroed, and both detail tables emptied so no
    ''' previous rows carry into the next document. The date is assigned as a dd/MM/yyyy string and
    ''' converted implicitly to the picker's date. Nuevo, Modificar and Salir all call it.
    ''' </summary>
    Private Sub Reset()
        DpFecha.Value = Format(Date.Today, "dd/MM/yyyy")
        TxtNombreProveedor.Text = ""
        TxtConcepto.Text = ""
        TxtProovedor.Text = ""
        txtOC.Text = ""
        TxtTotArticulos.Text = 0
        TxtTotRenglones.Text = 0
        txtTotImporte.Text = FormatCurrency(0, 2)
        TxtTotImpIva.Text = FormatCurrency(0, 2)
        txtTotDescuentos.Text = FormatCurrency(0, 2)
        TxtTotSubTotal.Text = FormatCurrency(0, 2)
        txtFolioOrigen.Text = ""
        CboDoctoOrigen.Text = ""
        txtMovimiento.Text = ""
        txtFolio.Text = ""
        TxtProovedor.Focus()
        iPlazo = 0
        iOpcEx1 = 0

        dtDetalleMovtosInv.Rows.Clear()
        dtDetalleMovtosInvTempo.Rows.Clear()

    End Sub
    Private Sub frmEntradas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Button permissions are evaluated only for the INCLUYENTE profile; for any other profile
        ' the four buttons keep their designer state.
        If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" Then
            VOficina.EvaluarAcciones(Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If

        FormateaGrid()
        ' iOpcCbos stays 0 while the combos are filled and given their defaults, and becomes 1
        ' only after the last default is set.
        iOpcCbos = 0

        ' All three pickers show day/month/year, matching the format Reset uses when it writes
        ' DpFecha.
        DpFecha.Format = DateTimePickerFormat.Custom
        DpFechaIni.Format = DateTimePickerFormat.Custom
        DpFechaFin.Format = DateTimePickerFormat.Custom
        DpFecha.CustomFormat = "dd/MM/yyyy"
        DpFechaIni.CustomFormat = "dd/MM/yyyy"
        DpFechaFin.CustomFormat = "dd/MM/yyyy"

        Call pubRellenarCboSucursales(CboSucursalConsulta, True, Glb_TipoSucursales_Clientes)
        Call pubRellenarCboSucursales(cboSucursal, False, Glb_TipoSucursales_Clientes)
        Call CargaTipoMovimientosAlmacen(cboTipoMovimientoConsulta, MdiPrincipal.CboEmpresas.Text, CboSucursalConsulta.Text, "E", True, "")
        Call CargaUsuarios(CboUsuarios, True, "usuario")

        ' SelectedValue is assigned only when the user list has items.
        If CboUsuarios.Items.Count > 0 Then
            CboUsuarios.SelectedValue = 0
        End If
        CboEstatusConsulta.SelectedIndex = 0
        CboSucursalConsulta.SelectedIndex = 0
        cboSucursal.SelectedIndex = 0
        ' The movement-type default is set as the string "0".
        cboTipoMovimientoConsulta.SelectedValue = "0"
        iOpcCbos = 1

        ' The detail table is created last, after every combo is ready.
        Call CrearDtDetalleArticulos()

    End Sub
    ''' <summary>
    ''' Stacks the tab control and grids vertically from the form height. Example: form 600,
    ''' FrameAcciones 80 gives SSTab 480; with FrameConsultas 100, Grid becomes 340. Because of On
    ''' Error Resume Next, an error on one assignment is skipped and the next line still runs.
    ''' </summary>
    Private Sub frmEntradas_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        SSTab.Height = Me.Height - FrameAcciones.Height - 40
        Grid.Height = SSTab.Height - FrameConsultas.Height - 40
        GridArti.Height = SSTab.Height - FrameVenta.Height - 30
    End Sub
    ''' <summary>
    ''' Enables the list-level buttons; DesActivaAcciones disables the same six, so the two must be
    ''' kept in step when a button is added.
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
    ''' Aceptar and Cancelar are enabled whenever a document is opened (new, modify or view) and
    ''' disabled by DesActivaOpciones.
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
    ''' Depends on AccionMovtosInv being set first. New (1) unlocks only the branch combo. Modify
    ''' (2) keeps the branch and order number locked and unlocks concept, comments and supplier. Any
    ''' other value only enables the frame.
    ''' </summary>
    Private Sub ActivaControles()
        FrameVenta.Enabled = True
        If AccionMovtosInv = 1 Then
            cboSucursal.Enabled = True
        ElseIf AccionMovtosInv = 2 Then
            TxtConcepto.Enabled = True
            txtComentarios.Enabled = True
            txtOC.Enabled = False
            cboSucursal.Enabled = False
            BtnBuscarProveedor.Enabled = True
            TxtProovedor.Enabled = True

            TxtProovedor.Enabled = True
            BtnBuscarProveedor.Enabled = True
        End If
    End Sub
    Private Sub DesActivaControles()
        FrameVenta.Enabled = False
    End Sub
    Private Sub CmdRefrescar_Click(sender As Object, e As EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub
    ''' <summary>
    ''' Returns the query text and, as a side effect, adds a parameter to cmd for every placeholder
    ''' it writes, so the caller must run the returned text on this same command.
    ''' </summary>
    Private Function EstableceSql(cmd As SqlClient.SqlCommand) As String
        Dim sSql As String = ""

        sSql = sSql & " Select M.Movimiento,M.id_sucursal,coalesce(M.Pedido1,'') as MovimientoOrigen,coalesce(M.NumeroFactura,'') as FolioOrigen,M.Folio as FolioAlmacen,  "
        sSql = sSql & " M.Tipo as MovimientoAlmacen,M.estatus,M.fecha,M.proveedor ,"
        sSql = sSql & " coalesce((Select nombre from proveedores where id_empresa=M.Id_Empresa and proveedor = M.proveedor),'') as NomProveedor,"
        sSql = sSql & " coalesce(M.coment1,'') as Concepto,"
        sSql = sSql & " coalesce(M.coment2,'') as Comentarios,"

        sSql = sSql & " coalesce(M.renglones,0) as Renglones,"
        sSql = sSql & " coalesce(M.cantart,0) as CantArt ,"
        sSql = sSql & " coalesce(M.costo,0)  as Subtotal,"
        sSql = sSql & " coalesce(M.ivacosto,0) as ImpIva,"
        sSql = sSql & " 0 as Descuento,"
        sSql = sSql & " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe,"
        sSql = sSql & " M.fum,"
        sSql = sSql & " M.id_usuario, "

        ' Policy column: if the movement's detail lines carry more than one distinct policy it
        ' shows '...', otherwise the single non-null policy or ''. Example: details with A, A and
        ' NULL give a distinct count of 1 and show A; all NULL gives 0 and shows ''.
        sSql = sSql & " Case When Coalesce((Select count(distinct(Poliza)) From movtosinventdet Det Where Det.MOVIMIENTO=M.MOVIMIENTO),0) >1 Then "
        sSql = sSql & " '...' else Coalesce((Select distinct(Poliza) From movtosinventdet Det Where Det.MOVIMIENTO=M.MOVIMIENTO And Det.Poliza Is Not Null),'') end"
        sSql = sSql & " as Poliza"

        sSql = sSql & " From  movtosinvent M"
        sSql = sSql & " Where "

        sSql = sSql & "  M.Id_Empresa = @IdEmpresa "
        cmd.Parameters.AddWithValue("@IdEmpresa", Glb_Id_Empresa.Trim())
        ' The document type is always restricted to RECPED, whatever else is selected.
        sSql = sSql & " And M.Tipo = 'RECPED'"
        ' When an order number is typed, it replaces every other filter: only company, type and
        ' order number apply.
        If txtOcConsulta.Text.Trim.Length > 0 Then
            sSql = sSql & " And M.Pedido1= @Pedido"
            cmd.Parameters.AddWithValue("@Pedido", txtOcConsulta.Text.Trim)
        Else
            ' The branch test uses SelectedValue, but the parameter is filled from the combo's
            ' visible text.
            If CboSucursalConsulta.SelectedValue <> 0 Then
                sSql = sSql & " And M.Id_sucursal   = @Sucursal"
                cmd.Parameters.AddWithValue("@Sucursal", CboSucursalConsulta.Text.Trim)
            End If
            If CboUsuarios.Text.Trim.ToUpper <> "TODOS" Then
                sSql = sSql & " And M.id_usuario   = @Usuario"
                cmd.Parameters.AddWithValue("@Usuario", CboUsuarios.SelectedValue.ToString.Trim)
            End If
            ' Both date bounds are inclusive and are converted to strings by Pub_FechayHora_Str,
            ' with option 1 for the start and 2 for the end.
            sSql = sSql & " And M.Fecha >= @FechaIni"
            cmd.Parameters.AddWithValue("@FechaIni", Pub_FechayHora_Str(DpFechaIni.Value, 1))
            sSql = sSql & " And M.Fecha <= @FechaFin"
            cmd.Parameters.AddWithValue("@FechaFin", Pub_FechayHora_Str(DpFechaFin.Value, 2))

            If cboTipoMovimientoConsulta.Text.Trim.ToUpper <> "TODOS" And cboTipoMovimientoConsulta.Text.Trim.ToUpper <> "TODAS" Then
                sSql = sSql & " And M.Tipo = @Tipo"
                cmd.Parameters.AddWithValue("@Tipo", Convert.ToString(cboTipoMovimientoConsulta.SelectedValue))
            End If
            If txtProveedorConsulta.Text.Trim.Length > 0 Then
                sSql = sSql & " And M.Proveedor = @Proveedor"
                cmd.Parameters.AddWithValue("@Proveedor", txtProveedorConsulta.Text)
            End If
            If txtMovimientoConsulta.Text.Trim.Length > 0 Then
                sSql = sSql & " And M.Movimiento= @Movimiento"
                cmd.Parameters.AddWithValue("@Movimiento", txtMovimientoConsulta.Text.Trim)
            End If
        End If

        ' Rows come back oldest first, then by type.
        sSql = sSql & "  Order By M.Fecha ,M.Tipo Asc "

        Return sSql
    End Function
    ''' <summary>
    ''' Rebuilds Grid from the current filters: one row per movement, with the first cell 0 and the
    ''' remaining twenty cells in the query's column order, followed by row colours and a document
    ''' count in the title. Any error jumps to L0, which restores the cursor and shows the message.
    ''' </summary>
    Public Sub RellenaGrid()
        On Error GoTo L0

        Dim sql As String = ""
        ' The command is created with empty text because EstableceSql needs the command object to
        ' add parameters; the real text is set afterwards.
        Dim cmd As New SqlClient.SqlCommand(sql, Glb_cnnServer())
        sql = EstableceSql(cmd)
        cmd.CommandText = sql

        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()

        Dim iCont As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Grid.Rows.Clear()
        Barra.Value = 0
        If dr.HasRows Then
            While dr.Read
                ' The progress bar has no row total, so each row raises Maximum to Value + 1
                ' before incrementing. Example: first row Value 0 becomes Max 1 and Value 1; the
                ' second row gives Max 2 and Value 2. The bar therefore stays full while Value
                ' never passes Maximum.
                Barra.Value = iCont
                Grid.Rows.Add(0,
                              Trim(dr.Item("Id_Sucursal")),
                              Trim(dr.Item("Movimiento")),
                              Trim(dr.Item("MovimientoOrigen")),
                              Trim(dr.Item("FolioOrigen")),
                              Trim(dr.Item("MovimientoAlmacen")),
                              Trim(dr.Item("FolioAlmacen")),
                              Trim(dr.Item("Estatus")),
                              Format(dr.Item("Fecha"), "dd/MM/yyyy"),
                              Trim(dr.Item("Poliza")),
                              Trim(dr.Item("Proveedor")),
                              Trim(dr.Item("NomProveedor")),
                              Trim(dr.Item("Concepto")),
                              Trim(dr.Item("Renglones")),
                              Trim(dr.Item("CantArt")),
                              FormatNumber(dr.Item("SubTotal"), 2),
                              FormatNumber(dr.Item("ImpIva"), 2),
                              FormatNumber(dr.Item("Descuento"), 2),
                              FormatNumber(dr.Item("Importe"), 2),
                              Pub_Muestra_Fecha(CDate(dr.Item("Fum")), 0),
                              Trim(dr.Item("id_Usuario")))

                ' Whole-row colour follows the upper-cased status: CAPTURA grey, ACTUALIZAD green,
                ' NORMAL yellow, CANCELADO maroon with white text; any other status keeps the grid
                ' default.
                If Trim(dr.Item("Estatus")).ToString.ToUpper = "CAPTURA" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                ElseIf Trim(dr.Item("Estatus")).ToString.ToUpper = "ACTUALIZAD" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                ElseIf Trim(dr.Item("Estatus")).ToString.ToUpper = "NORMAL" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightYellow
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                ElseIf Trim(dr.Item("Estatus")).ToString.ToUpper = "CANCELADO" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Maroon
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                End If


                ' The type cell gets its own default colours, then is recoloured when the origin
                ' movement (Pedido1) is DEVOLUCION or CANC.
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.LightGoldenrodYellow
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.DarkBlue
                If Trim(dr.Item("MovimientoOrigen")).ToString.ToUpper = "DEVOLUCION" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.OrangeRed
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.DarkBlue
                ElseIf Trim(dr.Item("MovimientoOrigen")).ToString.ToUpper = "CANC" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.IndianRed
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.White
                End If

                ' The status cell is forced to white on dark blue after the row colour, so it
                ' stays readable on every row colour, including maroon.
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.DarkBlue


                iCont = iCont + 1
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1
            End While
        End If
        Me.Cursor = Cursors.Default
        ' The title reports how many rows were loaded; on an empty result it shows 0.
        Me.Text = My.Application.Info.ProductName & " (" & iCont & ") Documentos Encontrados "

        dr.Close()
        dr = Nothing

        Exit Sub
' Error path: restores the cursor and shows the error text titled with this method's name.
L0:
        Me.Cursor = Cursors.Default

        dr = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGrid )")
    End Sub

    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        ' Exporta el contenido del grid a Microsoft Excel
        Dim iOpc As MsgBoxResult

        ' Export runs only when the user answers Yes.
        iOpc = MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Exportar a Excel")
        If iOpc = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Exporta_a_Excel(Grid)
            Me.Cursor = Cursors.Default
        Else
            Exit Sub
        End If

    End Sub
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        ' Clears the header and detail tables before closing.
        Reset()
        Me.Close()
    End Sub
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        ' The action code is set before ActivaControles, which branches on it to unlock only the
        ' branch combo.
        AccionMovtosInv = 1

        DesActivaAcciones()
        ActivaOpciones()
        ActivaControles()
        Reset()
        ResetTABS()

        Me.Text = My.Application.Info.ProductName & " ( Nuevo DOCUMENTO )"
        cboSucursal.Focus()
    End Sub
    ''' <summary>
    ''' Only a movement whose stored status is CAPTURA can be edited. Reset runs before the status
    ''' check, so the header is cleared even when the edit is refused.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Dim SucursalInv As String
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        AccionMovtosInv = 2

        Call Reset()
        ' The movement and branch are taken from the row holding the current cell.
        MovimientoInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        SucursalInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString

        ' The status is re-read from the database, so a change made since the last refresh is
        ' still caught.
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, SucursalInv, MovimientoInv, "Estatus")
        If UCase(Trim(EstatusMovimientoInv)) <> "CAPTURA" Then
            MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If

        ' Buttons and title switch to edit mode only when TraerDatosMovimientoInv reports the
        ' movement was loaded.
        If TraerDatosMovimientoInv(MovimientoInv) = True Then 'Buscamos el Movimiento a Modificar.
            DesActivaAcciones()
            ActivaOpciones()
            ActivaControles()
            ResetTABS()
            Me.Text = My.Application.Info.ProductName & " ( Modificar Movimiento )"
        Else
            MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical, "Movimiento no Localizado")
        End If

    End Sub
    ''' <summary>
    ''' Opens the selected movement read-only: no status check is made, the capture frame is
    ''' disabled, and only Aceptar and Cancelar stay usable.
    ''' </summary>
    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        AccionMovtosInv = 3
        MovimientoInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString

        If TraerDatosMovimientoInv(MovimientoInv) = True Then
            DesActivaControles()
            ActivaOpciones()
            DesActivaAcciones()
            ResetTABS()
            Me.Text = My.Application.Info.ProductName & " ( Consultando DOCUMENTO )"
        Else
            MsgBox("El DOCUMENTO Seleccionado no se localizo, refresca los datos e intenta de nuevo", MsgBoxStyle.Critical, "DOCUMENTO no Localizado")
        End If


    End Sub

    ''' <summary>
    ''' Action depends on the stored status. CAPTURA asks to cancel. CANCELADO asks to delete and
    ''' also needs supervisor approval. Any other status is refused. Both paths call
    ''' SP_EliminarMovtoInvent with the same arguments; only the messages differ. A successful call
    ''' reloads the grid.
    ''' </summary>
    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        AccionMovtosInv = 4
        Dim SucursalInv As String
        Dim iOpc As MsgBoxResult
        Dim iReg As Integer
        Dim sMovto As String
        Dim sTipoMovto As String
        On Error GoTo L0
        ' When the grid has no current row, CurrentRow is Nothing and this line raises an error,
        ' which is handled at L0.
        iReg = Grid.CurrentRow.Index
        If iReg < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        sMovto = Grid.Rows(iReg).Cells("ColMovimiento").Value
        sTipoMovto = Grid.Rows(iReg).Cells("ColTipoMovimiento").Value
        SucursalInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, SucursalInv, sMovto, "Estatus")

        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
            iOpc = MsgBox("Deseas Cancelar el Movimiento : " & Trim(sTipoMovto.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar")
            If iOpc = MsgBoxResult.No Then
                Exit Sub
            End If

            ' A False result ends the handler without a message here and without refreshing the
            ' grid.
            If SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, SucursalInv.Trim, sMovto.Trim) = False Then 'Cancelacion de un Movimiento
                Exit Sub
            Else
                MsgBox("El Movimiento se Cancelo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                RellenaGrid()
            End If
        ElseIf EstatusMovimientoInv.Trim.ToUpper = "CANCELADO" Then 'Eliminacion de un Movimiento
            iOpc = MsgBox("Deseas Eliminar el Movimiento : " & Trim(sTipoMovto.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar")
            If iOpc = MsgBoxResult.No Then
                Exit Sub
            End If
            ' The supervisor dialog is modal; the global Supervisor is read only after it closes,
            ' and only "SI" allows the deletion.
            Call frmSupervisor.ShowDialog()
            If Supervisor <> "SI" Then
                MsgBox("No Tienes Permiso de Realizar Esta Operacion (Reimpresion de Pedido De Cotizacion de Servicio) ", MsgBoxStyle.Critical, "Permiso Denegado")
            Else
                If SP_EliminarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, SucursalInv.Trim, sMovto.Trim) = False Then
                    Exit Sub
                Else
                    MsgBox("El Movimiento se Elimino satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                    RellenaGrid()
                End If
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus Valido para continuar", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
        End If
        Exit Sub
' Any runtime error in the handler, including having no selected row, is shown with this title.
L0:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( Eliminar Movimiento )")
    End Sub


End Class
