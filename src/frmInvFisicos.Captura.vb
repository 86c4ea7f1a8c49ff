' Captures a physical inventory count: it loads a count's header and detail lines from SQL Server
' into the form and the dtDetalleInvFisico table bound to GridArti, and it creates, saves,
' extends, closes, filters and exports counts. AccionInvFisico drives the flow: in mode 1
' CmdAceptar_Click creates the header, loads its detail and switches to mode 2; in mode 2 it sends
' the edited table back through SP_UpdateInventFisicosDet. RellenaGridDetalle is the single path
' that rebuilds the table, and it ends by calling TotalesInFisico, which recomputes every total
' from that table. Tabs change only after ResetTABS sets iSelectTab to 1, because SSTab_Selecting
' cancels every other selection.
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmInvFisicos : Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Loads one count's header into the form controls by its movement key. Returns True only when
    ''' the query finds a row, and only then does it set iOpcEx1 to 1 and load the detail grid. Any
    ''' error closes the reader, shows a message and returns False.
    ''' </summary>
    Public Function TraerDatosInvFisico(MovInventFisico As String) As Boolean
        On Error GoTo L0
        ' Cleared first so that iOpcEx1 stays 0 unless the header load completes.
        iOpcEx1 = 0
        Dim Rs As SqlDataReader
        Dim Consulta As String
        Dim Cmd As SqlCommand
        Consulta = ""
        Consulta = Consulta & " select F.Movimiento,F.Id_Sucursal,F.Ejercicio,F.Periodo,   "
        Consulta = Consulta & " Coalesce(F.Estatus,0) as Estatus ,F.FechaApertura,"
        Consulta = Consulta & " Coalesce(F.FechaCierre, F.FechaApertura)As FechaCierre ,"
        Consulta = Consulta & " F.responsable,"
        ' Detail costs are summed in SQL, for example rows (cost 10, qty 5) and (cost 10, qty 3)
        ' give 80; a count with no detail rows yields 0 through Coalesce.
        Consulta = Consulta & " Coalesce((select Sum(CostoPromedio * ExistenciaSistema) from invfisicosdet where movimiento= F.movimiento),0) As CostoTotalSistema, "
        Consulta = Consulta & " Coalesce((select Sum(CostoPromedio * ExistenciaFisica) from invfisicosdet where movimiento= F.movimiento),0) As CostoTotalFisico, "
        Consulta = Consulta & " (Select Count(Articulo) from invfisicosdet where movimiento= F.movimiento) As Renglones,"
        Consulta = Consulta & " (Select count(Articulo) from invfisicosdet where movimiento= F.movimiento) As NumArticulos,"
        Consulta = Consulta & " F.Fum, F.Id_Usuario"
        Consulta = Consulta & " From invfisicos F"
        Consulta = Consulta & " Where "
        Consulta = Consulta & " F.Movimiento = @Movimiento"
        Cmd = New SqlCommand(Consulta, Glb_cnnServer())
        ' A Nothing key is sent as an empty string, so the lookup returns no row and the function
        ' returns False.
        Cmd.Parameters.AddWithValue("@Movimiento", If(MovInventFisico, ""))
        Rs = Cmd.ExecuteReader
        TraerDatosInvFisico = False
        If Rs.HasRows = True Then
            ' If several rows came back, the controls would keep the values of the last one read.
            While Rs.Read = True
                DpFechaApertura.Value = CDate(Rs!FechaApertura)
                cboSucursal.Text = Trim(Rs!id_sucursal)
                txtMovimiento.Text = Trim(Rs!Movimiento)
                CboEjercicio.Text = Rs!Ejercicio
                ' The period is padded to two digits, so 3 is shown as "03".
                CboMes.Text = Format(Rs!Periodo, "00")
                ' Estatus is coalesced to 0 in the query, so a null status shows as in process;
                ' any value other than 0 or 1 leaves the label unchanged.
                If Rs!Estatus = 0 Then
                    lblEtiqueta.Text = "Registro de Inventario Fisico en Proceso"
                ElseIf Rs!Estatus = 1 Then
                    lblEtiqueta.Text = "Registro de Inventario Fisico en Finalizado"
                End If
                TxtTotRenglones.Text = Trim(Rs!Renglones)
                TxtTotArticulos.Text = Trim(Rs!NumArticulos)
                TxtCostoTotalSistema.Text = FormatNumber(Rs!CostoTotalSistema, 2)
                txtCostoTotalFisico.Text = FormatNumber(Rs!CostoTotalFisico, 2)
                ' Each total is rounded to two decimals before the subtraction, e.g. 1250.456 and
                ' 1200.10 give 1250.46 - 1200.10 = 50.36; CDbl parses the grouped text under the
                ' current culture.
                txtCostoTotalDiferencia.Text = CDbl(FormatNumber(Rs!CostoTotalSistema, 2)) - CDbl(FormatNumber(Rs!CostoTotalFisico, 2))
                CboResponsable.SelectedValue = Rs!Responsable
            End While
            TraerDatosInvFisico = True
            iOpcEx1 = 1
            ' The detail load uses the caller's key as given; RellenaGridDetalle trims it.
            Me.RellenaGridDetalle(MovInventFisico)
        End If
        Rs.Close()
        Rs = Nothing
        Exit Function
L0:
        If Not Rs Is Nothing Then Rs.Close()
        Rs = Nothing
        TraerDatosInvFisico = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosInvFisico )")
    End Function
    ''' <summary>
    ''' Rebuilds dtDetalleInvFisico from the detail lines of a movement, joined to the article
    ''' catalog and to current stock. It applies the optional division, department, family and
    ''' article filters and orders rows by division, department and family. It then binds the grid,
    ''' recalculates totals and shows the row count in the window title.
    ''' </summary>
    Public Sub RellenaGridDetalle(MovInventFisico As String)
        On Error GoTo L0
        Dim Rs As SqlDataReader
        Dim Consulta As String
        Dim Cmd As SqlCommand
        Dim iNumReg As Integer
        Consulta = ""
        'CALCULA LA EXISTENCIA FISICA Y EL COSTO PROMEDIO'
        Consulta = Consulta & " select D.Articulo,D.Descripcion,A.UnidadVta UM,D.ExistenciaSistema,d.ExistenciaFisica ,"
        Consulta = Consulta & " coalesce(E.Existencia,0) as ExistenciaActual  ,"
        Consulta = Consulta & " coalesce(D.costopromedio,0) as CostoPromedio,"
        Consulta = Consulta & " coalesce(D.CostoTotalSistema,0) as CostoTotalSistema,"
        Consulta = Consulta & " coalesce(D.CostoTotalExistenciaFisica,0) as CostoTotalExistenciaFisica,"
        ' The difference is system minus physical, so a count of 7 against 10 in the system gives
        ' 3.
        Consulta = Consulta & " (D.ExistenciaSistema - d.ExistenciaFisica) as Diferencia,"
        Consulta = Consulta & " D.AjusteEntradas,"
        Consulta = Consulta & " D.AjusteSalidas,"
        Consulta = Consulta & " D.Arancel "
        Consulta = Consulta & ",coalesce(E.faltante,0)faltante,coalesce(e.dañado,0)dañado,coalesce(e.obsoleto,0)obsoleto,coalesce(e.sobrante,0)sobrante"
        Consulta = Consulta & " From invfisicosdet D"
        Consulta = Consulta & " inner join alm.Articulos A on D.Articulo =A.Articulo "
        ' The branch relation translates the detail's company and branch into the store key used
        ' by Existencias.
        Consulta = Consulta & " inner join Gob_Rel_DirEmpSuc RES on D.id_empresa =RES.id_empresa and D.Id_Sucursal =RES.id_sucursal "
        ' A left join keeps articles that have no stock row; their current stock and faltante,
        ' dañado, obsoleto and sobrante columns become 0 through Coalesce.
        Consulta = Consulta & " left join Existencias E on  E.id_empresa =RES.id_empresa and e.tienda=RES.clave "
        Consulta = Consulta & " and e.articulo =d.Articulo and A.Articulo=E.Articulo "
        Consulta = Consulta & " Where D.Movimiento = @Movimiento"
        ' A selected value of "0" means no filter at that level; each condition is appended only
        ' when a real value is chosen.
        If CboFamiliaConsulta.SelectedValue <> "0" Then
            Consulta = Consulta & " And A.Familia = @Familia"
        End If
        If CboDeptoConsulta.SelectedValue <> "0" Then
            Consulta = Consulta & " And a.Depto = @Depto"
        End If
        If CboDivisionConsulta.SelectedValue <> "0" Then
            Consulta = Consulta & " And A.Division = @Division"
        End If
        If txtCodigoSDK.Text.Trim.Length > 0 Then
            Consulta = Consulta & " And D.Articulo = @Articulo"
        End If
        Consulta = Consulta & " Order by A.division,A.Depto,A.Familia "

        Cmd = New SqlCommand(Consulta, Glb_cnnServer())
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(MovInventFisico))
        ' All filter parameters are added whether or not their condition was appended; a parameter
        ' the text never references does not change the result.
        Cmd.Parameters.AddWithValue("@Familia", Trim(CStr(CboFamiliaConsulta.SelectedValue)))
        Cmd.Parameters.AddWithValue("@Depto", Trim(CStr(CboDeptoConsulta.SelectedValue)))
        Cmd.Parameters.AddWithValue("@Division", Trim(CStr(CboDivisionConsulta.SelectedValue)))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(txtCodigoSDK.Text.Trim))
        Rs = Cmd.ExecuteReader()
        iNumReg = 0
        Cursor = Cursors.WaitCursor
        ' Rows are cleared before the refill so that repeated filtering replaces the data instead
        ' of accumulating it. The table must already have a column for every name assigned below,
        ' or the assignment jumps to the error handler.
        dtDetalleInvFisico.Rows.Clear()
        If Rs.HasRows = True Then
            While Rs.Read = True
                ' RowTemDetalle is a form-level field that is reused for each new row.
                RowTemDetalle = dtDetalleInvFisico.NewRow()
                ' Every row carries the movement key, so the table holds the key alongside each
                ' article.
                RowTemDetalle("Movimiento") = MovInventFisico.Trim
                RowTemDetalle("Articulo") = Rs!Articulo.ToString.Trim
                RowTemDetalle("Descripcion") = Rs!Descripcion.ToString.Trim
                RowTemDetalle("UM") = Rs!UM.ToString.Trim


                RowTemDetalle("ExistenciaSistema") = Rs!ExistenciaSistema
                RowTemDetalle("ExistenciaFisica") = Rs!ExistenciaFisica
                RowTemDetalle("Diferencia") = Rs!Diferencia

                RowTemDetalle("ExistenciaActual") = Rs!ExistenciaActual

                RowTemDetalle("CostoPromedio") = Rs!CostoPromedio
                RowTemDetalle("CostoTotalSistema") = Rs!CostoTotalSistema
                RowTemDetalle("CostoTotalExistenciaFisica") = Rs!CostoTotalExistenciaFisica

                RowTemDetalle("AjusteEntradas") = Rs!AjusteEntradas
                RowTemDetalle("AjusteSalidas") = Rs!AjusteSalidas
                RowTemDetalle("Arancel") = Rs!Arancel


                RowTemDetalle("faltante") = Rs!faltante
                RowTemDetalle("dañado") = Rs!dañado
                RowTemDetalle("obsoleto") = Rs!obsoleto
                RowTemDetalle("sobrante") = Rs!sobrante
                dtDetalleInvFisico.Rows.Add(RowTemDetalle)
            End While
        End If
        Cursor = Cursors.Default
        GridArti.DataSource = dtDetalleInvFisico
        ' Totals come from the rows just loaded, so with a filter active they cover only the
        ' filtered articles.
        TotalesInFisico()
        iNumReg = dtDetalleInvFisico.Rows.Count()
        Barra.Value = Barra.Maximum
        Me.Text = My.Application.Info.ProductName & " (" & iNumReg & ") Renglones "
        Rs.Close()
        Rs = Nothing
        Exit Sub
L0:
        ' On error the cursor is restored, but the table keeps whatever rows were added before the
        ' failure.
        Cursor = Cursors.Default
        If Not Rs Is Nothing Then Rs.Close()
        Rs = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridDetalle )")
    End Sub
    ''' <summary>
    ''' Validation runs only in modes 1 and 2. It then packs company, branch, year, period and
    ''' responsible into V and either creates a count (mode 1) or saves the edited detail (mode 2).
    ''' </summary>
    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAceptar.Click
        Dim V() As String
        Dim Rs() As String
        If AccionInvFisico = 1 Or AccionInvFisico = 2 Then
            If Glb_Id_Empresa.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una cotizacion sin haber especificado la Empresa, Favor de Verificar", MsgBoxStyle.Critical, "Empresa Incorrecta")
                Exit Sub
            End If
            If cboSucursal.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una cotizacion sin haber especificado la sucursal, Favor de Verificar", MsgBoxStyle.Critical, "Sucursal Incorrecta")
                cboSucursal.Focus()
                Exit Sub
            End If
            If CboResponsable.Text.Trim.Length <= 0 Then
                MsgBox("Debes especificar un Responsable ", MsgBoxStyle.Critical, "Responsable de Inventarios")
                CboResponsable.Focus()
                Exit Sub
            End If
            If CboEjercicio.Text.Trim.Length <= 0 Then
                MsgBox("Debes especificar el Ejercicio del Inventario", MsgBoxStyle.Critical, "Ejercico de Registro de Inventarios")
                CboEjercicio.Focus()
                Exit Sub
            End If
            If CboMes.Text.Trim.Length <= 0 Then
                MsgBox("Debes especificar el Periodo del Inventario", MsgBoxStyle.Critical, "Periodo de Registro de Inventarios")
                CboMes.Focus()
                Exit Sub
            End If
        End If
        ' V gets six slots (0 to 5), and slot 5 is filled only for the snapshot variant; the
        ' helper's return array replaces Rs.
        ReDim V(5), Rs(3)
        V(0) = Glb_Id_Empresa.Trim
        V(1) = cboSucursal.Text.Trim
        V(2) = CboEjercicio.Text
        V(3) = CboMes.Text
        V(4) = CboResponsable.SelectedValue

        Select Case AccionInvFisico
            Case 1
                Dim bsnap As Integer = 0
                ' A positive numeric origin selects the snapshot variant, e.g. value 2 gives V(5)
                ' = "2"; Nothing, non-numeric text or 0 uses the plain insert.
                If Not cboOrigenExistencia.SelectedValue Is Nothing AndAlso IsNumeric(cboOrigenExistencia.SelectedValue) Then
                    bsnap = CInt(cboOrigenExistencia.SelectedValue)
                End If
                If bsnap > 0 Then
                    V(5) = CStr(bsnap)
                    Rs = SP_InsertaInvFisico_Snapshot(V)
                Else
                    Rs = SP_InsertaInvFisico(V)
                End If
                ' A zero in Rs(1) is treated as success, and Rs(0) then holds the new movement
                ' key.
                If Val(Rs(1)) = 0 Then
                    txtMovimiento.Text = Rs(0)
                    MsgBox("El Registro de Inventarios " & Trim(txtMovimiento.Text) & "   Ha Sido Dado De Alta Correctamente", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Registro Inventarios")
                    Cursor = Cursors.Default
                    FrameArticulos.Enabled = True
                    Me.RellenaGridDetalle(Rs(0))
                    ' Leaves in mode 2 with the article frame enabled so detail can be captured,
                    ' skipping the reset at the end of this handler.
                    AccionInvFisico = 2
                    Exit Sub
                Else
                    MsgBox("El Registro de Inventarios no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Registro Inventarios")
                    Exit Sub
                End If
            Case 2
                ' Whether the save succeeds or fails, mode 2 falls through to the reset below and
                ' returns the form to mode 0.
                If SP_UpdateInventFisicosDet(dtDetalleInvFisico) Then
                    MsgBox("Se actualizo la información  Satisfactoriamente", MsgBoxStyle.Information, "Actializacion InvFisico")
                    TotalesInFisico()
                Else
                    MsgBox("Error al intentar Actualizar la informacion, intente nuevamente", MsgBoxStyle.Exclamation, "Actializacion InvFisico")
                End If
        End Select

        ' With mode 0, ResetTABS switches to the consultation tab only when
        ' NetVariables.AccionClientes is 0.
        AccionInvFisico = 0
        Reset()
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        ResetTABS()

    End Sub
    ''' <summary>
    ''' Discards the capture: reloads the main list, returns to mode 0, clears header and article
    ''' fields and restores the title.
    ''' </summary>
    Private Sub CmdCancela_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancela.Click
        RellenaGrid()
        AccionInvFisico = 0
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        Reset()
        resetArticulo()
        ResetTABS()
        CmdSalir.Enabled = True
        Text = My.Application.Info.ProductName & " Consulta de Documentos de Clientes "
    End Sub
    ''' <summary>
    ''' Looks up the typed article. An empty name clears the classification boxes; otherwise
    ''' division, department and family are read from the Glb_ variables as they stand after the
    ''' lookup.
    ''' </summary>
    Private Sub TxtCodigoArticulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodigoArticulo.LostFocus
        On Error GoTo L0
        TxtNombreArticulo.Text = TraeArticulo(TxtCodigoArticulo.Text.Trim, "")
        If TxtNombreArticulo.Text.Trim.Length <= 0 Then
            txtDivision.Text = ""
            txtDepto.Text = ""
            txtFamilia.Text = ""
            Exit Sub
        End If
        ' An article whose status is not ACTIVO is rejected, and its code, name and Glb_Articulo
        ' are cleared.
        If Len(Trim(Glb_Articulo)) > 0 And Glb_EstatusArticulo <> "ACTIVO" Then
            MsgBox("El Articulo no tiene estatus ACTIVO")
            TxtNombreArticulo.Text = ""
            TxtCodigoArticulo.Text = ""
            Glb_Articulo = TxtCodigoArticulo.Text
            Exit Sub
        End If
        txtDivision.Text = Glb_DivisionArt
        txtDepto.Text = Glb_DeptoArt
        txtFamilia.Text = Glb_FamiliaArt
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, CStr(Str(Err.Number)) + "Al traer articulo")
        TxtCodigoArticulo.Text = ""
        TxtCodigoArticulo.Focus()
    End Sub
    ''' <summary>
    ''' Adds one article to the open count through SP_UpdateInventFisicosDetXArticulo. The article
    ''' code and physical quantity are required, and the arancel is sent as typed.
    ''' </summary>
    Private Sub cmdAgregaaArt_Click(sender As Object, e As EventArgs) Handles cmdAgregaaArt.Click
        On Error GoTo L0
        If TxtCodigoArticulo.Text.Trim.Length <= 0 Then
            MsgBox("Debes especificar el Articulo a Agregar", MsgBoxStyle.Exclamation, "Agregando Articulo ")
            Exit Sub
        End If

        If txtExFisica.Text.Trim.Length <= 0 Then
            MsgBox("Debes especificar la Existencia Fisica del Articulo ", MsgBoxStyle.Exclamation, "Agregando Articulo ")
            txtExFisica.Focus()
            Exit Sub
        End If


        Dim V(5) As String
        Dim Rs(3) As String
        V(0) = txtMovimiento.Text.Trim
        V(1) = TxtCodigoArticulo.Text.Trim
        V(2) = txtExFisica.Text
        V(3) = txtArancel.Text.Trim
        ' Action code 3 is passed to the helper for this operation.
        V(4) = 3 'Agregando Articulo

        Rs = SP_UpdateInventFisicosDetXArticulo(V)
        ' Rs(0) equal to 0 is treated as success; otherwise Rs(2) supplies the text shown to the
        ' user.
        If Val(Rs(0)) = 0 Then
            TotalesInFisico()
        Else
            MsgBox("El Registro del Articulo No Pudo Registrarse Correctamente , " & Rs(2), MsgBoxStyle.Information, "Registro Detalle Inventarios")
            Exit Sub
        End If
        ' The reload applies the current filter combos and txtCodigoSDK, so the new article
        ' appears only if it passes them.
        Call RellenaGridDetalle(txtMovimiento.Text.Trim)
        resetArticulo()
        TxtCodigoArticulo.Focus()
        Exit Sub

L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub

    ''' <summary>
    ''' Requires at least one grid row, then rebinds the grid to dtDetalleInvFisico and recomputes
    ''' totals from it.
    ''' </summary>
    Private Sub cmdQuitarArt_Click(sender As Object, e As EventArgs) Handles cmdQuitarArt.Click
        On Error GoTo L0
        If GridArti.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevamente", MsgBoxStyle.Information, "No ahi Articulo seleccinado")
            Exit Sub
        End If
        GridArti.DataSource = dtDetalleInvFisico
        TotalesInFisico()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub
    ''' <summary>
    ''' Closes a count from the main list. Only clicks on the COLACCION column of a data row act,
    ''' and only when DameEstatusInvFisico reports status 0. The header is then set to status 1 with
    ''' the closing date, user and modification time stamped by the server.
    ''' </summary>
    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick
        On Error GoTo L0
        Dim iRow As Integer
        iRow = e.RowIndex
        If iRow < 0 Then Exit Sub
        If Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim <> "COLACCION" Then
            Exit Sub
        End If
        InvMovimiento = Grid.Rows(iRow).Cells("ColMovimiento").Value
        If Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLACCION" Then
            iEstatusInvFisico = DameEstatusInvFisico(InvMovimiento)
            If iEstatusInvFisico <> 0 Then
                MsgBox("El Registro de Inventario Seleccionado : " & Trim(InvMovimiento) & " No Presenta un Estatus Abierto de Captura, no es Posible Cerrarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
                Exit Sub
            End If
        End If

        Dim Cons As String
        Dim Cmd As SqlCommand

        Cons = ""
        Cons = Cons & " Update INVFISICOS     "
        Cons = Cons & " Set ESTATUS = 1 ,"
        Cons = Cons & " FechaCierre =Getdate(),"
        Cons = Cons & " id_usuario= @IdUsuario,"
        Cons = Cons & " fum=Getdate()"
        Cons = Cons & " Where MOVIMIENTO = @Movimiento "


        Cmd = New SqlCommand(Cons, Glb_cnnServer())
        Cmd.Parameters.AddWithValue("@IdUsuario", Glb_Id_Usuario)
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(InvMovimiento))
        Cmd.ExecuteNonQuery()

        MsgBox("El Estatus del registro de Inventario Fisico ha sido Cerrado satisfactoriamemnte ", MsgBoxStyle.Information, "Cierre Inventario ")

        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error " & Err.Number.ToString)
    End Sub
    ''' <summary>
    ''' Opens the article search limited to ACTIVO articles, copies the chosen code and name from
    ''' the globals, then runs the lost-focus logic to fill the classification. With Resume Next, a
    ''' failing step is skipped and the next line still runs.
    ''' </summary>
    Private Sub BtnBuscarArticulo_Click_1(sender As Object, e As EventArgs) Handles BtnBuscarArticulo.Click
        On Error Resume Next
        frmSelArticulo.cmbEstatus.Text = "ACTIVO"
        frmSelArticulo.cmbEstatus.Enabled = False
        frmSelArticulo.ShowDialog()
        TxtCodigoArticulo.Text = Glb_Articulo
        TxtNombreArticulo.Text = Glb_NombreArticulo
        TxtCodigoArticulo_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' Recomputes the header totals from dtDetalleInvFisico instead of the database, e.g. system
    ''' costs 100 and 50 with physical 90 and 50 give 150.00, 140.00 and a difference of 10.00. An
    ''' empty table sets every total to 0.
    ''' </summary>
    Public Sub TotalesInFisico()
        If dtDetalleInvFisico.Rows.Count > 0 Then
            TxtTotArticulos.Text = FormatNumber(dtDetalleInvFisico.Compute("count(Articulo)", ""), 0)
            TxtTotRenglones.Text = FormatNumber(dtDetalleInvFisico.Rows.Count, 0)
            'CostoTotalSistema,CostoTotalFisico
            txtCostoTotalFisico.Text = FormatNumber(dtDetalleInvFisico.Compute("sum(CostoTotalExistenciaFisica)", ""), 2)
            TxtCostoTotalSistema.Text = FormatNumber(dtDetalleInvFisico.Compute("sum(CostoTotalSistema)", ""), 2)

            ' The difference is parsed back from the two formatted text boxes, so it uses the
            ' values already rounded to two decimals.
            txtCostoTotalDiferencia.Text = FormatNumber(CDbl(TxtCostoTotalSistema.Text) - CDbl(txtCostoTotalFisico.Text), 2)
        Else
            TxtTotArticulos.Text = 0
            txtCostoTotalDiferencia.Text = 0
            txtCostoTotalFisico.Text = 0
            TxtTotRenglones.Text = 0
            TxtCostoTotalSistema.Text = 0
        End If


    End Sub
    ''' <summary>
    ''' Setting iSelectTab to 1 just before SelectTab is what lets SSTab_Selecting accept the
    ''' change; capture modes 1 to 4 go to the capture tab.
    ''' </summary>
    Public Sub ResetTABS()
        If AccionInvFisico = 1 Or AccionInvFisico = 2 Or AccionInvFisico = 3 Or AccionInvFisico = 4 Then
            iSelectTab = 1
            SSTab.SelectTab(TabCaptura)
            Exit Sub
        Else
            'Happen When We Entramos Al Modulo
            If NetVariables.AccionClientes = 0 Then
                iSelectTab = 1
                SSTab.SelectTab(TabConsulta)
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancels every tab change unless iSelectTab is 1. Assigning False stores 0, so the permission
    ''' is used up by one selection.
    ''' </summary>
    Private Sub SSTab_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles SSTab.Selecting
        If iSelectTab = 1 Then
            e.Cancel = False
            iSelectTab = False
        Else
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Reloads the family list for the chosen division and department, but only when both combos
    ''' have items.
    ''' </summary>
    Private Sub CboDeptoConsulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDeptoConsulta.LostFocus
        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            CargaFamilias(CboFamiliaConsulta, CboDivisionConsulta.SelectedValue, CboDeptoConsulta.SelectedValue, True)
        End If
    End Sub

    ''' <summary>
    ''' Same reload as for the department combo, so the families follow whichever of the two changed
    ''' last.
    ''' </summary>
    Private Sub CboDivisionConsulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivisionConsulta.LostFocus
        If CboDivisionConsulta.Items.Count > 0 And CboDeptoConsulta.Items.Count > 0 Then
            CargaFamilias(CboFamiliaConsulta, CboDivisionConsulta.SelectedValue, CboDeptoConsulta.SelectedValue, True)
        End If
    End Sub
    ''' <summary>
    ''' Reloads the detail of the current movement with the filters now set.
    ''' </summary>
    Private Sub btnFiltrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFiltrar.Click
        Me.RellenaGridDetalle(txtMovimiento.Text.Trim)
    End Sub
    Private Sub GridArti_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridArti.CellContentClick

    End Sub
    ''' <summary>
    ''' After a Yes answer, exports the rows GridArti currently shows, which may be a filtered
    ''' subset.
    ''' </summary>
    Private Sub btnExportarDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportarDet.Click
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exportar a Excel") = MsgBoxResult.No Then Exit Sub
        Cursor = Cursors.WaitCursor
        Exporta_a_Excel(Me.GridArti)
        Cursor = Cursors.Default
    End Sub

End Class
