' Drives the list-and-command side of the inventory adjustment form. It builds a filtered query
' over movtosinvent, fills the grid from it, and loads one movement into the edit controls.
' AccionMovtosInv is shared state: 1 for new, 2 for modify, 3 for view and 4 for delete. Each
' command button sets it before calling ActivaControles or the load routine, because those read
' it. The button groups swap so that, while a document is open, only Accept and Cancel stay
' active. After a cancel or delete, RellenaGrid is called again so the grid shows the database
' state.
Imports System.Data.SqlClient

Partial Public Class frmEntradaPorAjuste
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Re-enables the list commands (new, modify, view, delete, refresh, export), the counterpart
    ''' of DesActivaAcciones.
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
    ''' Enables Accept and Cancel, the only ways out of an open document once the list commands are
    ''' disabled.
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
    ''' The editable fields depend on the mode already stored in AccionMovtosInv. In mode 1, only
    ''' the frame and branch selector are enabled. In mode 2, concept, comments and provider lookup
    ''' are enabled, while OC and branch are locked. Any other mode only enables the frame.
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
    ''' <summary>
    ''' Disabling the whole frame makes every field inside it read-only in one step, which is how
    ''' view mode (3) presents a document.
    ''' </summary>
    Private Sub DesActivaControles()
        FrameVenta.Enabled = False

    End Sub
    Private Sub CmdRefrescar_Click(sender As Object, e As EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub

    ''' <summary>
    ''' Appends each filter's parameter to the caller's command while building the text. The
    ''' returned SQL only works when run on that same cmd object.
    ''' </summary>
    Private Function EstableceSql(ByVal cmd As SqlCommand) As String
        Dim Sql As String
        Dim Consulta As String = ""


        ' Descuento is always returned as 0. Importe is cost plus VAT with nulls treated as 0, so
        ' a row with costo 100 and a null ivacosto gives 100.
        Consulta = Consulta + " Select M.Movimiento,M.id_sucursal,coalesce(M.Pedido1,'') as MovimientoOrigen,coalesce(M.NumeroFactura,'') as FolioOrigen,M.Folio as FolioAlmacen,  "
        Consulta = Consulta + " M.Tipo as MovimientoAlmacen,M.estatus,M.fecha,M.proveedor ,"
        Consulta = Consulta + " coalesce((Select nombre from proveedores where id_empresa=M.Id_Empresa and proveedor = M.proveedor),'') as NomProveedor,"
        Consulta = Consulta + " coalesce(M.coment1,'') as Concepto,"
        Consulta = Consulta + " coalesce(M.coment2,'') as Comentarios,"
        Consulta = Consulta + " coalesce(M.renglones,0) as Renglones,"
        Consulta = Consulta + " coalesce(M.cantart,0) as CantArt ,"
        Consulta = Consulta + " coalesce(M.costo,0)  as Subtotal,"
        Consulta = Consulta + " coalesce(M.ivacosto,0) as ImpIva,"
        Consulta = Consulta + " 0 as Descuento,"
        Consulta = Consulta + " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe,"
        Consulta = Consulta + " M.fum,"
        Consulta = Consulta + " M.id_usuario, "
        ' Count distinct ignores nulls. With two different Poliza values in the detail rows the
        ' column shows '...'. With one, it shows that value. With none, it shows an empty string.
        Consulta = Consulta + " Case When Coalesce((Select count(distinct(Poliza)) From movtosinventdet Det Where Det.MOVIMIENTO=M.MOVIMIENTO),0) >1 Then "
        Consulta = Consulta + " '...' else Coalesce((Select distinct(Poliza) From movtosinventdet Det Where Det.MOVIMIENTO=M.MOVIMIENTO And Det.Poliza Is Not Null),'') end"
        Consulta = Consulta + " as Poliza"
        Consulta = Consulta + " From  movtosinvent M"
        Consulta = Consulta + " Where "
        Consulta = Consulta + "  M.Id_Empresa = @Id_Empresa "
        cmd.Parameters.AddWithValue("@Id_Empresa", NetVariables.Glb_Id_Empresa.Trim)

        ' Every search is limited to type 'EAJ', whatever other filters are chosen.
        Consulta = Consulta + " And M.Tipo = 'EAJ'"

        ' A non-empty OC value overrides every other filter: branch, user, dates, type, provider
        ' and movement are all skipped in that case.
        If txtOcConsulta.Text.Trim.Length > 0 Then
            Consulta = Consulta + " And M.Pedido1= @Pedido1"
            cmd.Parameters.AddWithValue("@Pedido1", txtOcConsulta.Text.Trim)
        Else

            ' A SelectedValue of 0 means no branch filter. The parameter itself takes the combo's
            ' displayed text.
            If CboSucursalConsulta.SelectedValue <> 0 Then
                Consulta = Consulta + " And M.Id_sucursal   = @Id_Sucursal"
                cmd.Parameters.AddWithValue("@Id_Sucursal", CboSucursalConsulta.Text.Trim)
            End If
            If CboUsuarios.Text.Trim.ToUpper <> "TODOS" Then
                Consulta = Consulta + " And M.id_usuario   = @Id_Usuario"
                cmd.Parameters.AddWithValue("@Id_Usuario", CboUsuarios.SelectedValue.ToString.Trim)
            End If

            ' Both date bounds are always applied in this branch. They are formatted by
            ' Pub_FechayHora_Str with mode 1 for the start and mode 2 for the end.
            Consulta = Consulta + " And M.Fecha >= @FechaIni"
            cmd.Parameters.AddWithValue("@FechaIni", Pub_FechayHora_Str(DpFechaIni.Value, 1))
            Consulta = Consulta + " And M.Fecha <= @FechaFin"
            cmd.Parameters.AddWithValue("@FechaFin", Pub_FechayHora_Str(DpFechaFin.Value, 2))

            If cboTipoMovimientoConsulta.Text.Trim.ToUpper <> "TODOS" And cboTipoMovimientoConsulta.Text.Trim.ToUpper <> "TODAS" Then
                Consulta = Consulta + " And M.Tipo = @Tipo"
                cmd.Parameters.AddWithValue("@Tipo", If(cboTipoMovimientoConsulta.SelectedValue, "").ToString)
            End If

            If txtProveedorConsulta.Text.Trim.Length > 0 Then
                Consulta = Consulta + " And M.Proveedor = @Proveedor"
                cmd.Parameters.AddWithValue("@Proveedor", txtProveedorConsulta.Text)
            End If
            If txtMovimientoConsulta.Text.Trim.Length > 0 Then
                Consulta = Consulta + " And M.Movimiento= @Movimiento"
                cmd.Parameters.AddWithValue("@Movimiento", txtMovimientoConsulta.Text.Trim)
            End If

        End If

        ' Rows come back by date, then type, which is the order the grid shows them in.
        Consulta = Consulta + "  Order By M.Fecha ,M.Tipo Asc "


        Sql = Consulta
        Return Sql
    End Function

    ''' <summary>
    ''' Reloads the grid from the current filter controls. It is also the refresh step after a
    ''' cancel or delete. Any error jumps to L0, which restores the cursor, closes the reader if one
    ''' was opened and shows the error text.
    ''' </summary>
    Public Sub RellenaGrid()

        On Error GoTo L0
        Dim i As Integer
        Dim strSQL As String
        strSQL = ""
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand
        ' Runs on the shared Glb_cnnServer connection. The command is created first so
        ' EstableceSql can attach its parameters to it.
        cmd = New SqlCommand("", Glb_cnnServer)
        strSQL = EstableceSql(cmd)
        cmd.CommandText = strSQL

        dr = cmd.ExecuteReader
        i = 0
        Cursor = Cursors.WaitCursor
        ' The grid is cleared only after the query has run, so a query error leaves the previous
        ' rows on screen.
        Grid.Rows.Clear()
        Barra.Value = 0

        If dr.HasRows Then
            Do While dr.Read
                ' The total row count is not known in advance, so the bar's maximum is raised by
                ' one after each row. After the first row Value and Maximum are both 1, after the
                ' second both are 2, and so on.
                Barra.Value = i

                ' The order of these values must match the grid's column order. Dates are shown as
                ' dd/MM/yyyy and amounts with two decimals.
                Grid.Rows.Add(Trim(dr.Item("Id_Sucursal")), Trim(dr.Item("Movimiento")), Trim(dr.Item("MovimientoOrigen")), Trim(dr.Item("FolioOrigen")), Trim(dr.Item("MovimientoAlmacen")),
                               Trim(dr.Item("FolioAlmacen")), Trim(dr.Item("Estatus")), Format(dr.Item("Fecha"), "dd/MM/yyyy"), Trim(dr.Item("Poliza")), Trim(dr.Item("Proveedor")),
                              Trim(dr.Item("NomProveedor")), Trim(dr.Item("Concepto")), Trim(dr.Item("Renglones")), Trim(dr.Item("CantArt")), FormatNumber(dr.Item("SubTotal"), 2),
                              FormatNumber(dr.Item("ImpIva"), 2), FormatNumber(dr.Item("Descuento"), 2), FormatNumber(dr.Item("Importe"), 2), Pub_Muestra_Fecha(dr.Item("Fum"), 0), Trim(dr.Item("id_Usuario")))

                ' The whole row is colored by status after trimming and upper-casing it. Statuses
                ' other than the four listed keep the grid's default colors.
                If Trim(dr.Item("Estatus")).ToString.ToUpper = "CAPTURA" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                ElseIf Trim(dr.Item("Estatus")).ToString.ToUpper = "ACTUALIZAD" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                ElseIf Trim(dr.Item("Estatus")).ToString.ToUpper = "NORMAL" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightYellow
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                ElseIf Trim(dr.Item("estatus")).ToString.ToUpper = "CANCELADO" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Maroon
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                End If

                ' The type cell is first given its default highlight. The origin checks below can
                ' replace that highlight for DEVOLUCION or CANC origins.
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.LightGoldenrodYellow
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.DarkBlue

                If Trim(dr.Item("MovimientoOrigen")).ToString.ToUpper = "DEVOLUCION" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.OrangeRed
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.DarkBlue
                ElseIf Trim(dr.Item("MovimientoOrigen")).ToString.ToUpper = "CANC" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.IndianRed
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.White
                End If

                ' Status cell is reset to white on blue so it stays readable over any of the row
                ' colors set above.
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.DarkBlue


                i = i + 1

                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1
            Loop
        End If

        Cursor = Cursors.Default
        ' The title bar reports the number of rows loaded. Zero rows leaves an empty grid and a
        ' count of 0.
        Me.Text = My.Application.Info.ProductName + " (" & i & ") Documentos Encontrados "

        dr.Close()
        dr = Nothing
        Exit Sub
L0:
        Cursor = Cursors.Default
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        dr = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGrid )")

    End Sub
    ''' <summary>
    ''' Exports whatever the grid currently holds, after a Yes/No confirmation, with the wait cursor
    ''' shown during the export.
    ''' </summary>
    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Exportar a Excel") = vbYes Then
            Cursor = Cursors.WaitCursor
            Exporta_a_Excel(Grid)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Reset()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The mode is set to 1 before ActivaControles, because that routine picks which fields to
    ''' enable from it. The form is then cleared with Reset and ResetTABS.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        AccionMovtosInv = 1
        DesActivaAcciones()
        ActivaOpciones()
        ActivaControles()
        Reset()
        ResetTABS()
        Me.Text = My.Application.Info.ProductName + " ( Nuevo DOCUMENTO )"
        cboSucursal.Focus()
    End Sub


    ''' <summary>
    ''' Only movements whose status is read fresh from the database as CAPTURA can be modified. Any
    ''' other status stops here, before any controls are unlocked.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Dim str As String
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        AccionMovtosInv = 2
        Reset()
        ' The movement and branch are taken from the row holding the current cell, which is not
        ' necessarily a highlighted selection.
        MovimientoInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        str = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, str, MovimientoInv, "Estatus")

        If UCase(Trim(EstatusMovimientoInv)) <> "CAPTURA" Then
            MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If


        ' The controls are unlocked only if the load found the movement. Otherwise the list
        ' commands stay as they were and the user is told to refresh.
        If TraerDatosMovimientoInv(MovimientoInv) Then
            DesActivaAcciones()
            ActivaOpciones()
            ActivaControles()
            ResetTABS()

            Me.Text = My.Application.Info.ProductName + " ( Modificar Movimiento )"
        Else
            MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical, "Movimiento no Localizado")
        End If

    End Sub
    ''' <summary>
    ''' View mode loads the movement like modify does, but with no status check. It disables the
    ''' frame so nothing can be edited and leaves only Accept and Cancel active.
    ''' </summary>
    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        AccionMovtosInv = 3
        MovimientoInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString

        If TraerDatosMovimientoInv(MovimientoInv) Then
            DesActivaControles()
            ActivaOpciones()
            DesActivaAcciones()
            ResetTABS()

            Me.Text = My.Application.Info.ProductName + " ( Consultando DOCUMENTO )"
        Else
            MsgBox("El DOCUMENTO Seleccionado no se localizo, refresca los datos e intenta de nuevo", MsgBoxStyle.Critical, "DOCUMENTO no Localizado")
        End If
    End Sub

    ''' <summary>
    ''' Behaviour depends on the current status from the database. A CAPTURA movement is cancelled
    ''' after a confirmation. A CANCELADO movement needs a confirmation and supervisor approval
    ''' before SP_EliminarMovtoInvent is called. Any other status is refused. Errors anywhere,
    ''' including having no current row, end in the L0 message.
    ''' </summary>
    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Dim str As String
        Dim str1 As String
        Dim str2 As String

        AccionMovtosInv = 4

        On Error GoTo L0

        Dim Indice As Integer
        Dim Seleccion As String
        Dim Tipo As String
        Indice = Grid.CurrentRow.Index
        If Indice < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        Seleccion = Grid.Rows(Indice).Cells("ColMovimiento").Value
        Tipo = Grid.Rows(Indice).Cells("ColTipoMovimiento").Value
        str = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, str, Seleccion, "Estatus")

        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then


            ' Answering No leaves the movement untouched and the grid unchanged.
            If MsgBox("Deseas Cancelar el Movimiento : " & Trim(Tipo.ToUpper) & "-" & Trim(Seleccion) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = vbNo Then Exit Sub

            str1 = MdiPrincipal.CboEmpresas.Text.Trim
            If SP_EliminarMovtoInvent(str1, str.Trim, Seleccion.Trim) Then
                MsgBox("El Movimiento se Cancelo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                RellenaGrid()
            End If

        ElseIf EstatusMovimientoInv.Trim.ToUpper = "CANCELADO" Then


            If MsgBox("Deseas Eliminar el Movimiento : " & Trim(Tipo.ToUpper) & "-" & Trim(Seleccion) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = vbNo Then Exit Sub

            ' The supervisor dialog is expected to set the shared Supervisor value. Only the exact
            ' text "SI" lets the deletion continue.
            frmSupervisor.ShowDialog()
            If Supervisor <> "SI" Then
                MsgBox("No Tienes Permiso de Realizar Esta Operacion (Reimpresion de Pedido De Cotizacion de Servicio) ", MsgBoxStyle.Critical, "Permiso Denegado")
                Exit Sub
            End If

            str2 = MdiPrincipal.CboEmpresas.Text.Trim

            ' The same stored-procedure call is used as in the CAPTURA branch. Only the status
            ' checked beforehand and the success message differ.
            If SP_EliminarMovtoInvent(str2, str.Trim, Seleccion.Trim) Then
                MsgBox("El Movimiento se Elimino satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus Valido para continuar", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
            Exit Sub
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( Eliminar Movimiento )")

    End Sub
    ''' <summary>
    ''' Returns True only when at least one row is found for the movement code. The query filters on
    ''' movimiento alone, not on company or branch. On success it fills the header controls, sets
    ''' iOpcEx1 to 1 and loads the detail grid. Errors close the reader, return False and show the
    ''' message.
    ''' </summary>
    Public Function TraerDatosMovimientoInv(ByVal MovimientoInv As String) As Boolean
        Dim I As Integer
        Dim strSQL As String
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand

        On Error GoTo L0
        iOpcEx1 = 0

        strSQL = ""
        strSQL = ""

        ' Unlike the grid query, MovimientoOrigen here comes from TipoFactura, and Pedido1 is
        ' returned separately as OC.
        strSQL = strSQL + " Select M.Movimiento,M.id_sucursal,coalesce(M.TipoFactura,'') as MovimientoOrigen,coalesce(M.NumeroFactura,'') as FolioOrigen,M.Folio as FolioAlmacen,  "
        strSQL = strSQL + " M.Tipo as MovimientoAlmacen,M.estatus,M.fecha,M.proveedor ,"
        strSQL = strSQL + " coalesce((Select nombre from proveedores where Id_Empresa=M.id_empresa and proveedor = M.proveedor),'') as NomProveedor,"
        strSQL = strSQL + " coalesce(M.Pedido1,'') as OC,"
        strSQL = strSQL + " coalesce(M.coment1,'') as Concepto,"
        strSQL = strSQL + " coalesce(M.coment2,'') as Comentarios,"
        strSQL = strSQL + " coalesce(M.renglones,0) as Renglones,"
        strSQL = strSQL + " coalesce(M.cantart,0) as CantArt ,"
        strSQL = strSQL + " coalesce(M.costo,0)  as Subtotal,"
        strSQL = strSQL + " coalesce(M.ivacosto,0) as ImpIva,"
        strSQL = strSQL + " 0 as Descuento,"
        strSQL = strSQL + " coalesce(M.costo,0) + coalesce(M.ivacosto,0) as Importe,"
        strSQL = strSQL + " M.fum,"
        strSQL = strSQL + " M.id_usuario, "
        strSQL = strSQL + " O.Entrada_Salida "
        strSQL = strSQL + " From  movtosinvent M"
        ' Because of the inner join, a movement with no matching operacionesinv row for its type,
        ' company and branch is not found, and the function returns False.
        strSQL = strSQL + " inner join  operacionesinv O on M.tipo=O.Tipo and M.id_empresa=O.id_Empresa and M.id_sucursal=O.id_sucursal "

        strSQL = strSQL + " Where "
        strSQL = strSQL + " M.movimiento = @Movimiento   "

        cmd = New SqlCommand(strSQL, Glb_cnnServer)
        cmd.Parameters.AddWithValue("@Movimiento", Trim(MovimientoInv))
        dr = cmd.ExecuteReader()
        TraerDatosMovimientoInv = False

        If dr.HasRows Then
            ' If the join yields several rows, each one overwrites the controls, so the last row
            ' read is what stays on screen.
            Do While dr.Read
                txtMovimiento.Text = dr.Item("movimiento")
                txtTipo.Text = dr.Item("MovimientoAlmacen")


                ' The date goes through Pub_Muestra_Fecha with mode 0 before it is assigned to the
                ' picker.
                DpFecha.Value = Pub_Muestra_Fecha(dr.Item("Fecha"), 0)
                cboSucursal.Text = Trim(dr.Item("id_sucursal"))
                txtMovimiento.Text = Trim(dr.Item("Movimiento"))
                txtFolio.Text = Trim(dr.Item("FolioAlmacen"))
                CboDoctoOrigen.Text = Trim(dr.Item("MovimientoOrigen"))

                TxtConcepto.Text = dr.Item("Concepto").ToString.Trim
                txtComentarios.Text = dr.Item("Comentarios").ToString.Trim
                txtOC.Text = dr.Item("OC").ToString.Trim

                TxtProovedor.Text = Trim(dr.Item("Proveedor"))
                TxtNombreProveedor.Text = Trim(dr.Item("NomProveedor"))

                TxtTotRenglones.Text = dr.Item("Renglones")
                TxtTotArticulos.Text = dr.Item("CantArt")
                TxtTotSubTotal.Text = FormatNumber(dr.Item("SubTotal"), 2)
                TxtTotImpIva.Text = FormatNumber(dr.Item("ImpIva"), 2)
                txtTotDescuentos.Text = FormatNumber(dr.Item("Descuento"), 2)
                txtTotImporte.Text = FormatNumber(dr.Item("Importe"), 2)


            Loop
            ' The success flag and iOpcEx1 are set only after the header loop completes. The
            ' detail grid is then filled for the same movement code.
            TraerDatosMovimientoInv = True
            iOpcEx1 = 1

            RellenaGridDetalle(MovimientoInv)

        End If
        ' The reader is closed on both the found and not-found paths so the shared connection can
        ' run the next command.
        dr.Close()
        dr = Nothing

        Exit Function

L0:
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        dr = Nothing
        TraerDatosMovimientoInv = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosMovimientoInv )")

    End Function


End Class
