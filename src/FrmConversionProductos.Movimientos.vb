' Drives a Windows Forms screen for inventory conversion movements: it lists movements in Grid,
' loads one movement's header and its paired exit/entry detail lines, and creates, modifies, views
' or deletes movements through helper functions such as ALM_SP_Insertar_MovtosInvent and
' SP_EliminarMovtoSinInv. The form-level field AccionMovtosInv carries the current mode between
' button handlers (1 new, 2 modify, 3 view, 4 delete, 0 idle), and CmdAceptar decides what to save
' from it. TraerDatosMovimientoSinInv fills the header controls and then calls RellenaGridDetalle,
' which refills the form-level DataTable dtDetalleMovtoConverInv bound to GridArti. A modification
' sends that same table back. The queries built here run on Glb_cnnServer, and the loading
' routines use On Error handlers that close the reader and show the error text.
#Region "Imports"
Imports System
Imports System.Data.SqlClient
#End Region

Partial Public Class FrmConversionProductos
    Inherits System.Windows.Forms.Form

#Region "Rellena Grid"
    ''' <summary>
    ''' Reloads the main grid from the query EstableceSql returns, adding one row per record and
    ''' colouring it by its Estatus value; the form title then shows how many records were read.
    ''' Rows.Add fills cells by position, so the order of values must match Grid's column order.
    ''' </summary>
    Public Sub RellenaGrid()
        On Error GoTo 2950
        Dim Sql As String = ""
        Sql = EstableceSql()
        Dim sqlComm1 As New SqlCommand(Sql, Glb_cnnServer)
        ' The reader is opened before the wait cursor is set; if ExecuteReader fails, the error
        ' handler runs with RecordReader still Nothing, which its IsNot Nothing check allows for.
        Dim RecordReader As SqlDataReader = sqlComm1.ExecuteReader()
        Dim contador As Integer = 0

        Cursor = Cursors.WaitCursor
        ' The grid is cleared even when the query returns nothing, so an empty result leaves an
        ' empty grid and a count of 0 in the title.
        Grid.Rows.Clear()
        Barra.Value = 0
        If RecordReader.HasRows Then
            While RecordReader.Read()
                Barra.Value = contador

                ' Fecha is shown as day/month/year and Fum with the time to the second; the other
                ' values are converted to trimmed text by Trim.
                Grid.Rows.Add(Trim(RecordReader.Item("Id_Sucursal")), Trim(RecordReader.Item("Movimiento")), Trim(RecordReader.Item("TipoMovimiento")), Trim(RecordReader.Item("Folio")), Trim(RecordReader.Item("Estatus")), Format(RecordReader.Item("Fecha"), "dd/MM/yyyy"), Trim(RecordReader.Item("Concepto")), Trim(RecordReader.Item("CantidadSalida")), Trim(RecordReader.Item("CantidadEntrada")), Format(RecordReader.Item("Fum"), "dd/MM/yyyy HH:mm:ss"), Trim(RecordReader.Item("id_Usuario")))
                ' The status is trimmed and upper-cased before comparing, so only the exact texts
                ' CAPTURA, ACTUALIZAD and CANCELADO get special colours and any other status keeps
                ' the grid's default style. Each branch styles the row just added, found as the
                ' last row.
                If Trim(RecordReader.Item("Estatus")).ToString().ToUpper() = "CAPTURA" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.DarkBlue

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal").Style.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolio").Style.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolio").Style.ForeColor = Color.DarkBlue


                ElseIf Trim(RecordReader.Item("Estatus")).ToString().ToUpper() = "ACTUALIZAD" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.DarkBlue

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolio").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolio").Style.ForeColor = Color.DarkBlue

                ElseIf Trim(RecordReader.Item("Estatus")).ToString().ToUpper() = "CANCELADO" Then
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.White

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal").Style.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursal").Style.ForeColor = Color.White

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.White

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolio").Style.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolio").Style.ForeColor = Color.White
                End If

                ' These lines run for every row after the status branches, so ColEstatus always
                ' ends with a white background and dark blue text, replacing whatever the branch
                ' above gave that cell.
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.DarkBlue

                ' The bar's maximum grows with each row, so Value never exceeds it; e.g. after the
                ' third row contador is 3, Maximum becomes 3 and Value 3, so the bar stays full
                ' instead of showing a fraction of a known total.
                contador += 1
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1
            End While
        End If
        Cursor = Cursors.Default
        Me.Text = My.Application.Info.ProductName & " (" & contador & ") Documentos Encontrados "
        ' The reader is closed on both the normal and the error path before the connection is used
        ' for another command.
        RecordReader.Close()
        RecordReader = Nothing
        Exit Sub
2950:
        Cursor = Cursors.Default
        If RecordReader IsNot Nothing AndAlso Not RecordReader.IsClosed Then RecordReader.Close()
        RecordReader = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGrid )")
    End Sub
#End Region
    ''' <summary>
    ''' Exports only after a Yes answer; the wait cursor stays on until Exporta_a_Excel returns.
    ''' </summary>
    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Exportar a Excel") = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor
            Exporta_a_Excel(Grid)
            Cursor = Cursors.Default
        End If
    End Sub
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Reset()
        Me.Close()
    End Sub
#Region "Movimientos del formulario"
    ''' <summary>
    ''' Starts a new movement: mode 1 makes CmdAceptar insert a header. The origin branch combo gets
    ''' focus because CmdAceptar refuses to save without it.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        iTipoOpc = 1
        AccionMovtosInv = 1 '''' Almacena el proceso a realizar
        DesActivaAcciones()
        ActivaOpciones()
        ActivaControles()
        Reset()

        ResetTABS()

        Me.Text = My.Application.Info.ProductName & " ( Nuevo DOCUMENTO )"
        cboOrigen.Focus()

    End Sub
    ''' <summary>
    ''' Opens the selected movement for editing. Only a movement whose stored status is CAPTURA can
    ''' be modified, and the status is read from the database through DameValorMovtoAlmacen, not
    ''' from the grid cell.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click

        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If

        ' The mode is set to 2 and the form reset before the status and lookup checks, so a
        ' rejected attempt leaves AccionMovtosInv at 2 with cleared fields.
        AccionMovtosInv = 2 ''' Almacena la accion que se realizara  

        iTipoOpc = 1
        Reset()
        resetArticulo()
        ' Movement id and branch are read from the row holding the current cell; MovimientoSinInv
        ' is a form-level field, not a local.
        MovimientoSinInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        Dim SucursalSinInv As String = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString

        ' The company comes from Glb_Id_Empresa here, whereas cmdEliminar takes it from the
        ' company combo on the main MDI form.
        EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, SucursalSinInv, MovimientoSinInv, "Estatus")

        If UCase(Trim(EstatusMovimientoInv)) <> "CAPTURA" Then
            MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoSinInv) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If

        ' TraerDatosMovimientoSinInv also loads the detail lines; controls are enabled only when
        ' it finds the movement.
        If TraerDatosMovimientoSinInv(MovimientoSinInv) Then
            DesActivaAcciones()
            ActivaOpciones()
            ActivaControles()
            ResetTABS()

            Me.Text = My.Application.Info.ProductName & " ( Modificar Movimiento )"
        Else
            MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical, "Movimiento no Localizado")
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Read-only view: mode 3 with DesActivaControles instead of ActivaControles and no status
    ''' check, so a movement of any status can be viewed. Unlike the modify path it does not call
    ''' Reset first.
    ''' </summary>
    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If

        AccionMovtosInv = 3

        MovimientoSinInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString

        If TraerDatosMovimientoSinInv(MovimientoSinInv) Then
            DesActivaControles()
            ActivaOpciones()
            DesActivaAcciones()
            ResetTABS()

            Me.Text = My.Application.Info.ProductName & " ( Consultando DOCUMENTO )"
        Else
            MsgBox("El DOCUMENTO Seleccionado no se localizo, refresca los datos e intenta de nuevo", MsgBoxStyle.Critical, "DOCUMENTO no Localizado")
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Deletes the selected movement after confirmation, and only when its stored status is
    ''' CAPTURA. Mode 4 is set before any check runs.
    ''' </summary>
    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        AccionMovtosInv = 4
        On Error GoTo 2950

        Dim SucursalDestino As String
        Dim MOVplano As String
        Dim DocumentoSinInv As String
        ' Grid.CurrentRow is read after On Error is active, so a missing current row goes to the
        ' error handler instead of reaching the Index check below.
        Dim iRenglonEliminar As Integer = Grid.CurrentRow.Index

        If iRenglonEliminar < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If


        MOVplano = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        SucursalDestino = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString
        ' The type cell is converted implicitly to String and used only in the confirmation text.
        DocumentoSinInv = Grid.Rows(iRenglonEliminar).Cells("ColTipoMovimiento").Value

        ' The company is taken from the text of the company combo on the main MDI form.
        EstatusMovimientoInv = DameValorMovtoAlmacen(My.Forms.MdiPrincipal.CboEmpresas.Text.Trim(), SucursalDestino, MOVplano, "Estatus")

        ' Confirmation is asked before the status is checked, so the user may confirm and still
        ' get the wrong-status message.
        If MsgBox("Deseas Elmiminar  el Movimiento : " & Trim(DocumentoSinInv.ToUpper) & "-" & Trim(MOVplano) & " ?", MsgBoxStyle.Question + vbYesNo, "Confirmar") = vbNo Then
            Exit Sub
        End If

        If EstatusMovimientoInv.Trim().ToUpper() = "CAPTURA" Then
            '''Elimina Movimiento
            If SP_EliminarMovtoSinInv(My.Forms.MdiPrincipal.CboEmpresas.Text.Trim(), SucursalDestino.Trim, MOVplano.Trim) = False Then
                Exit Sub
            End If

            MsgBox("El Movimiento se Elimino satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
            ' The list is reloaded so the deleted movement disappears from Grid.
            RellenaGrid()
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
        End If


        Exit Sub
2950:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( Eliminar Movimiento )")
    End Sub
#End Region
#Region "Funciones y Procedimientos"
    ''' <summary>
    ''' Loads the header of one CONVER movement into the form controls and returns True when it is
    ''' found, then fills the detail lines. iOpcEx1 is 0 while loading and becomes 1 only once a
    ''' header was found.
    ''' </summary>
    Function TraerDatosMovimientoSinInv(ByVal MovimientoSinInv As String) As Boolean
        On Error GoTo 2950

        iOpcEx1 = 0

        Dim Sql As String = ""
        Sql = ""
        Sql = " Select M.Movimiento,M.id_sucursal , M.Tipo as TipoMovimiento,M.Folio , M.estatus,"
        Sql &= " M.fecha, coalesce(M.coment1,'') as Concepto,  coalesce(M.renglones,0) as Renglones,  "
        ' Exit and entry totals are summed from the detail table per movement; coalesce turns a
        ' movement with no detail lines into 0 instead of NULL.
        Sql &= " coalesce((Select sum (D.Salida) From MovtosInventdet d Where d.movimiento= M.movimiento),0) as CantidadSalida,"
        Sql &= " coalesce((Select sum (D.Entrada) From MovtosInventdet d Where d.movimiento= M.movimiento),0) as CantidadEntrada,"
        Sql &= " M.fum, M.id_usuario"
        Sql &= " From  MovtosInvent  M "
        ' Only type CONVER matches, so an id belonging to another type returns no rows and the
        ' function returns False.
        Sql &= " Where   M.Tipo ='CONVER'  "
        Sql &= " and M.movimiento = @Movimiento   "

        Dim sqlComm As New SqlCommand(Sql, Glb_cnnServer)
        sqlComm.Parameters.AddWithValue("@Movimiento", Trim(MovimientoSinInv))
        Dim RecordReader As SqlDataReader
        RecordReader = sqlComm.ExecuteReader()
        TraerDatosMovimientoSinInv = False
        If RecordReader.HasRows Then
            ' If more than one row matched, the controls end up holding the values of the last
            ' one.
            While RecordReader.Read()
                '''''''''''''ENCABEZADO'''''''''''
                iTipoOpc = 1
                txtTipo.Text = RecordReader.Item("TipoMovimiento")
                DpFecha.Value = Pub_Muestra_Fecha(RecordReader.Item("Fecha"), 0)
                txtMovimiento.Text = Trim(RecordReader.Item("Movimiento"))
                txtFolio.Text = Trim(RecordReader.Item("Folio"))
                cboOrigen.Text = Trim(RecordReader.Item("id_sucursal"))
                TxtConcepto.Text = RecordReader.Item("Concepto").ToString.Trim()
                TxtTotRenglones.Text = RecordReader.Item("Renglones")

                txtSalida.Text = RecordReader.Item("CantidadSalida")
                txtEntrada.Text = RecordReader.Item("CantidadEntrada")
            End While
            TraerDatosMovimientoSinInv = True

            iOpcEx1 = 1
            ' Detail lines load only when the header exists, so a missing movement leaves the
            ' detail table as it was.
            RellenaGridDetalle(txtMovimiento.Text.Trim)
        End If

        RecordReader.Close()
        RecordReader = Nothing
        Exit Function

2950:
        If RecordReader IsNot Nothing AndAlso Not RecordReader.IsClosed Then RecordReader.Close()
        RecordReader = Nothing
        ' On failure the function returns False, which callers treat like "not found" and follow
        ' with their own not-found message.
        TraerDatosMovimientoSinInv = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosMovimientoSinInv )")
    End Function
    Public Sub RellenaGridDetalle(ByVal Movimiento As String)
        On Error GoTo 2950
        Dim Sql As String
        Sql = ""
        Sql = "SELECT S.movimiento,S.renglon as RenglonS,"
        Sql &= " S.articulo ArticuloS,S.cantidad CantidadS,S.Costoneto CostoS,"
        Sql &= " E.renglon RenglonE,"
        Sql &= " E.articulo ArticuloE,E.cantidad CantidadE,E.Costoneto CostoE"
        Sql &= " FROM MovtosinventDet S"
        Sql &= " LEFT join MovtosinventDet E on S.Movimiento =E.Movimiento "
        Sql &= " and S.renglon = E.renglon1 and S.renglon1=e.renglon"
        Sql &= " WHERE S.id_empresa = @Empresa AND S.movimiento = @Movimiento "
        ' Because the WHERE clause also requires E.entrada > 0, an exit line with no matching
        ' entry line is filtered out, so the LEFT join yields only matched pairs.
        Sql &= " and S.Salida >0 and E.entrada >0"

        Dim sqlComm1 As New SqlCommand(Sql, Glb_cnnServer)
        ' The company filter comes from the company combo on the main MDI form.
        sqlComm1.Parameters.AddWithValue("@Empresa", My.Forms.MdiPrincipal.CboEmpresas.Text.Trim())
        sqlComm1.Parameters.AddWithValue("@Movimiento", Movimiento)
        Dim RecordReader As SqlDataReader = sqlComm1.ExecuteReader()
        Dim contador As Integer = 0

        Cursor = Cursors.WaitCursor
        ' The DataTable is a form-level field cleared and refilled in place; CmdAceptar's modify
        ' path sends this same table to ALM_SP_ModificarMovtosInventConver.
        dtDetalleMovtoConverInv.Rows.Clear()
        If RecordReader.HasRows Then
            While RecordReader.Read()
                ' RowTemDetalle is a form-level field reused to build each new row.
                RowTemDetalle = dtDetalleMovtoConverInv.NewRow()
                RowTemDetalle("RenglonS") = Trim(RecordReader.Item("RenglonS"))
                RowTemDetalle("ArticuloS") = Trim(RecordReader.Item("ArticuloS"))
                ' Quantities are stored as read, while lines, articles and costs are converted to
                ' trimmed text.
                RowTemDetalle("CantidadS") = RecordReader.Item("CantidadS")
                RowTemDetalle("CostoS") = Trim(RecordReader.Item("CostoS"))
                RowTemDetalle("RenglonE") = Trim(RecordReader.Item("RenglonE"))
                RowTemDetalle("ArticuloE") = Trim(RecordReader.Item("ArticuloE"))
                RowTemDetalle("CantidadE") = RecordReader.Item("CantidadE")
                RowTemDetalle("CostoE") = Trim(RecordReader.Item("CostoE"))
                RowTemDetalle("movimiento") = Trim(RecordReader.Item("movimiento"))

                dtDetalleMovtoConverInv.Rows.Add(RowTemDetalle)

            End While

        End If

        Cursor = Cursors.Default
        ' Binding GridArti to the table shows the pairs just loaded.
        GridArti.DataSource = dtDetalleMovtoConverInv

        contador = dtDetalleMovtoConverInv.Rows.Count
        ' The bar is shown full once loading ends.
        Barra.Value = Barra.Maximum

        ' The title now shows the detail row count; callers that set the title afterwards replace
        ' it.
        Me.Text = My.Application.Info.ProductName & " (" & contador & ") Renglones "
        RecordReader.Close()
        RecordReader = Nothing

        ' TotalesCotizacion runs only after a successful load; the error path skips it.
        TotalesCotizacion()
        Exit Sub
2950:
        Cursor = Cursors.Default
        If RecordReader IsNot Nothing AndAlso Not RecordReader.IsClosed Then RecordReader.Close()
        RecordReader = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridDetalle )")

    End Sub
#End Region
#Region "Botones de Accion"
    ''' <summary>
    ''' Saves according to AccionMovtosInv: 1 inserts a new header, 2 updates the header together
    ''' with the detail table, and any other value returns the form to idle and reloads the list.
    ''' Modes 1, 2 and 5 first require a company, an origin branch and a concept.
    ''' </summary>
    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click

        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 5 Then
            If Glb_Id_Empresa.Trim().Length <= 0 Then
                MsgBox("No es posible registrar una cotizacion sin haber especificado la Empresa, Favor de Verificar", MsgBoxStyle.Critical, "Empresa Incorrecta")
                Exit Sub
            End If

            If cboOrigen.Text.Trim().Length <= 0 Then
                MsgBox("No es posible registrar un traspaso sin haber especificado la sucursal Origen, Favor de Verificar", MsgBoxStyle.Critical, "Sucursal Origen Incorrecta")
                cboOrigen.Focus()
                Exit Sub
            End If

            If TxtConcepto.Text.Trim().Length <= 0 Then
                MsgBox("El Campo Concepto es obligatorio", MsgBoxStyle.Critical, "Concepto Incorrecto")
                TxtConcepto.Focus()
                Exit Sub
            End If

        End If


        ' GUARDA
        Select Case AccionMovtosInv

            Case 1
                Dim fechahora = Pub_FechayHora_Str(DpFecha.Value, 0)

                ' NvosValores(12) has 13 slots, indices 0 to 12, and index 12 is never set. The
                ' integer 0 at index 4 becomes the text "0", index 8 copies it, and both date
                ' slots take fechahora.
                Dim NvosValores(12) As String

                NvosValores(0) = Glb_Id_Empresa.Trim
                NvosValores(1) = cboOrigen.Text.Trim
                NvosValores(2) = ""
                NvosValores(3) = fechahora
                NvosValores(4) = 0
                NvosValores(5) = "CONVER"
                NvosValores(6) = TxtConcepto.Text.Trim
                NvosValores(7) = ""

                NvosValores(8) = NvosValores(4)
                NvosValores(9) = fechahora
                NvosValores(10) = ""
                NvosValores(11) = ""


                ' The array declared here is replaced by the one the insert returns: element 0 is
                ' the new movement id, 1 its folio and 2 a result code.
                Dim Resultado_OUTPUT(4) As String

                Resultado_OUTPUT = ALM_SP_Insertar_MovtosInvent(NvosValores, Nothing)

                ' Val gives 0 for a code of 0 and also for empty or non-numeric text, so those
                ' results also take the success branch.
                If Val(Resultado_OUTPUT(2)) = 0 Then
                    txtMovimiento.Text = Resultado_OUTPUT(0)
                    txtFolio.Text = Resultado_OUTPUT(1)


                    MsgBox("El Movimiento " & Trim(txtTipo.Text) & "-" & txtFolio.Text & "  Ha Sido Dado De Alta Correctamente", MsgBoxStyle.Information, "Movimiento Custodia")
                    Cursor = Cursors.Default
                    ' The form switches to mode 2, so the next Aceptar updates this movement
                    ' instead of inserting another.
                    AccionMovtosInv = 2

                    ' If the new movement already has detail lines, the article frame is locked
                    ' and Actualizar runs while the status is still CAPTURA; otherwise the frame
                    ' is opened so lines can be captured.
                    RellenaGridDetalle(txtMovimiento.Text)
                    If GridArti.Rows.Count > 0 Then
                        FrameArticulos.Enabled = False
                        EstatusMovimientoInv = DameValorMovtoAlmacen(My.Forms.MdiPrincipal.CboEmpresas.Text.Trim(), cboOrigen.Text.Trim, txtMovimiento.Text.Trim, "Estatus")
                        If EstatusMovimientoInv.Trim().ToUpper() = "CAPTURA" Then
                            Actualizar(txtTipo.Text, txtMovimiento.Text.Trim, cboOrigen.Text)
                        End If

                    Else
                        FrameArticulos.Enabled = True
                    End If

                Else
                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information, "Movimiento de Almacen")

                    Exit Sub
                End If

            Case 2
                '' Actualizara el documento.
                Dim Movimiento As String = txtMovimiento.Text.Trim
                Dim Documento As String = txtTipo.Text & txtFolio.Text
                Dim Sucursal As String = cboOrigen.Text.Trim
                Dim TipoMov As String = txtTipo.Text

                ' The date picker is reset to today before fechahora is built, so a modification
                ' stamps the current date rather than the loaded one.
                DpFecha.Value = Pub_Muestra_Fecha(Now.Date, 0)

                Dim fechahora = Pub_FechayHora_Str(DpFecha.Value, 0)

                ' The same question is asked twice, and the update runs only if both answers are
                ' Yes.
                If MsgBox("Deseas Modificar el Documento : " & Documento & "      [" & Trim(Movimiento) & "] ?", MsgBoxStyle.Question + vbYesNo, "Confirmar") = vbNo Then

                    Exit Sub
                End If

                If MsgBox("Deseas Modificar el Documento : " & Documento & "      [" & Trim(Movimiento) & "] ?", MsgBoxStyle.Question + vbYesNo, "Confirmar") = vbNo Then
                    Exit Sub
                End If

                ' NuevosValores(10) has 11 slots and index 10 stays Nothing; the user id goes in
                ' index 9 and fechahora fills both date slots.
                Dim NuevosValores(10) As String

                NuevosValores(0) = Movimiento
                NuevosValores(1) = fechahora
                NuevosValores(2) = ""
                NuevosValores(3) = TxtConcepto.Text.Trim
                NuevosValores(4) = ""
                NuevosValores(5) = ""
                NuevosValores(6) = fechahora
                NuevosValores(7) = ""
                NuevosValores(8) = ""
                NuevosValores(9) = Glb_Usuario

                Dim OUTPUT(2) As String

                ' The edited detail table is sent with the header values; element 0 of the
                ' returned array is the result code checked below, read by Val as in the insert
                ' case.
                OUTPUT = ALM_SP_ModificarMovtosInventConver(NuevosValores, dtDetalleMovtoConverInv)

                If Val(OUTPUT(0)) = 0 Then
                    MsgBox("El Movimiento  " & Documento & "      [" & Trim(Movimiento) & "]  se ha modificado satisfactoriamente", MsgBoxStyle.Information, "Actualizacion de Cotizacion")
                    RellenaGridDetalle(Movimiento)
                    EstatusMovimientoInv = DameValorMovtoAlmacen(My.Forms.MdiPrincipal.CboEmpresas.Text.Trim(), Sucursal.Trim, Trim(Movimiento), "Estatus")
                    If EstatusMovimientoInv.Trim().ToUpper() = "CAPTURA" Then
                        Actualizar(TipoMov, Movimiento.Trim, cboOrigen.Text)
                    End If

                    ' After a successful update the form returns to idle (mode 0) and reloads the
                    ' list; on failure it stays in mode 2 so the user can try again.
                    AccionMovtosInv = 0
                    Reset()
                    ActivaAcciones()
                    DesActivaOpciones()
                    DesActivaControles()
                    ResetTABS()
                    RellenaGrid()
                Else
                    MsgBox("El documento no se actualizo verifique informacion  ", MsgBoxStyle.Information, "Error al Actualizar Documento")
                    Exit Sub
                End If

            ' Modes 0, 3, 4 and 5 end here; mode 5 passes the validation above but nothing is
            ' saved for it.
            Case Else
                AccionMovtosInv = 0
                Reset()
                ActivaAcciones()
                DesActivaOpciones()
                DesActivaControles()
                ResetTABS()
                RellenaGrid()
        End Select
    End Sub
    ''' <summary>
    ''' Abandons the current operation: reloads the list first, then returns to idle mode, clears
    ''' header and article fields, resets tabs and re-enables CmdSalir.
    ''' </summary>
    Private Sub CmdCancela_Click(sender As Object, e As EventArgs) Handles CmdCancela.Click
        RellenaGrid()
        AccionMovtosInv = 0
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        Reset()
        resetArticulo()
        ResetTABS()
        CmdSalir.Enabled = True
        Me.Text = My.Application.Info.ProductName & " Consulta de Documentos de Clientes "
    End Sub
#End Region

End Class
