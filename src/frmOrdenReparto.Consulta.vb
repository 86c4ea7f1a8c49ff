' Code-behind for the delivery-order form. It lists orders by company, status, client, seller,
' branch and date range, colour-coding each row. It also loads a single order into the edit
' controls and handles the new, modify, consult, cancel, accept and abort buttons. EstableceSql
' builds both queries and rebuilds lParametrosSql each time, so every caller adds the parameters
' to its command right after calling it. Callers set sOrden from the grid's current row before
' loading a single order. AccionOS holds the mode (1 new, 2 modify, 3 consult, 4 cancel), and
' CmdAceptar acts on it.
Imports System.Data.SqlClient

Partial Public Class frmOrdenReparto
    Inherits System.Windows.Forms.Form

    Dim sOrden As String
    ''' <summary>
    ''' Status re-read from the database when modifying, so the check does not rely on what the grid
    ''' shows.
    ''' </summary>
    Dim sEstatusOrden As String
    ''' <summary>
    ''' Parameters for the SQL most recently built by EstableceSql; callers pass them to their
    ''' SqlCommand.
    ''' </summary>
    Private lParametrosSql As New List(Of SqlParameter)

    Private Function EstableceSql(ByVal iOpc As Integer) As String
        Dim SQL_ = ""
        ' A new list, not a cleared one, so no SqlParameter used by an earlier command is reused.
        ' A SqlParameter can belong to only one SqlParameterCollection at a time.
        lParametrosSql = New List(Of SqlParameter)
        If iOpc = 1 Then
            SQL_ = SQL_ & " Select Coalesce(tempAccion,'')tempAccion,Orden,Tipo,R.Fecha,Id_Repartidor, Id_Sucursal,"
            ' In SQL Server, concatenating with a NULL gives NULL, so a vehicle missing any part
            ' shows as '' rather than a partial label.
            SQL_ = SQL_ & " Coalesce(V.Id_Vehiculo,'') Id_Vehiculo,Coalesce((V.marca+ ' '+ V.modelo + ' Placa [' +V.matricula  +']'),'')  Vehiculo,"
            SQL_ = SQL_ & " Coalesce(km_salida,0)km_salida, Coalesce(km_regreso,0) km_regreso,"
            ' Scalar subquery for the driver's name within the same company; when no employee
            ' matches, Coalesce yields ''.
            SQL_ = SQL_ & " Coalesce(( Select Nombre From Nom_empleados NE "
            SQL_ = SQL_ & " LEFT JOIN Nom_Rel_Emp_Emp AS REE ON (NE.Id_Empleado = REE.Id_Empleado) "
            SQL_ = SQL_ & " WHERE REE.Id_Empresa = R.id_empresa AND NE.s_Empleado = R.id_Repartidor ),'') Nombre, "
            SQL_ = SQL_ & " R.estatus,R.renglones,articulos,movimientos, R.id_usuario,R.fum "
            SQL_ = SQL_ & " From Alm_OrdenesReparto R "
            SQL_ = SQL_ & " left join ActFijos_Vehiculo V On R.id_empresa = V.id_empresa And R.id_vehiculo=V.id_vehiculo "
            SQL_ = SQL_ & " where R.Id_Empresa   = @Id_Empresa "
            lParametrosSql.Add(New SqlParameter("@Id_Empresa", Glb_Id_Empresa & ""))
            If Trim(CboEstatusConsulta.Text) <> "TODOS" And Trim(CboEstatusConsulta.Text) <> "TODAS" And Trim(CboEstatusConsulta.Text) <> "" Then
                SQL_ = SQL_ & " And R.Estatus       = @Estatus"
                lParametrosSql.Add(New SqlParameter("@Estatus", Trim(CboEstatusConsulta.Text)))
            End If

            If TxtClienteConsulta.Text.Trim.Length > 0 Then
                ' Keeps orders with at least one detail line for the given client id.
                SQL_ = SQL_ & " And R.Orden in(Select distinct orden From Alm_OrdenesRepartoDet RD Where RD.Id_Cliente =@Id_Cliente)"
                lParametrosSql.Add(New SqlParameter("@Id_Cliente", TxtClienteConsulta.Text.Trim))
            End If

            If CboVendedorC.SelectedValue <> "0" And CboVendedorC.SelectedValue <> "TODOS" And CboVendedorC.Text <> "" Then
                SQL_ = SQL_ & " And R.Orden in(select D.orden from ALM_OrdenesRepartoDet D "
                SQL_ = SQL_ & " inner join facturas F on D.movimiento = F.movimiento "
                SQL_ = SQL_ & " Where D.orden = R.orden"
                SQL_ = SQL_ & " And F.id_vendedor =@Id_Vendedor) "
                lParametrosSql.Add(New SqlParameter("@Id_Vendedor", CboVendedorC.SelectedValue))
            End If

            If Trim(UCase(CboSucursalConsulta.Text)) <> "TODOS" And Trim(UCase(CboSucursalConsulta.Text)) <> "TODAS" And Trim(UCase(CboSucursalConsulta.Text)) <> "0" Then
                SQL_ = SQL_ & " And  R.Id_Sucursal = @Id_Sucursal"
                lParametrosSql.Add(New SqlParameter("@Id_Sucursal", CboSucursalConsulta.Text))
            End If

            ' Dates are written as literals covering whole days. For example, start and end on the
            ' same day give 00:00:00 to 23:59:59 of that day.
            SQL_ = SQL_ & " And R.Fecha >= '" & Format(DpFechaIni.Value, "yyyy/MM/dd") & " 00:00:00'"
            SQL_ = SQL_ & " And R.Fecha <= '" & Format(DpFechaFin.Value, "yyyy/MM/dd") & " 23:59:59'"
            SQL_ = SQL_ & " Order By R.Fecha Asc"
        Else
            ' The single-order query has no vehicle join and no kilometre columns. It returns only
            ' the fields TraerDatosOS copies into the controls.
            SQL_ = SQL_ & " Select Coalesce(tempAccion,'')tempAccion,Orden,Tipo,Fecha,Id_Repartidor, Id_Sucursal,Coalesce(id_vehiculo,'')id_vehiculo, "
            SQL_ = SQL_ & " Coalesce(( Select Nombre From Nom_empleados NE "
            SQL_ = SQL_ & " LEFT JOIN Nom_Rel_Emp_Emp As REE On (NE.Id_Empleado = REE.Id_Empleado) "
            SQL_ = SQL_ & " WHERE REE.Id_Empresa = R.id_empresa And NE.s_Empleado = R.id_Repartidor ),'') Nombre, "
            SQL_ = SQL_ & " estatus,renglones,articulos,movimientos, R.id_usuario,R.fum "
            SQL_ = SQL_ & " From Alm_OrdenesReparto R "
            SQL_ = SQL_ & " where R.Id_Empresa   = @Id_Empresa "
            lParametrosSql.Add(New SqlParameter("@Id_Empresa", Glb_Id_Empresa & ""))
            SQL_ = SQL_ & " And R.Orden =@Orden"
            lParametrosSql.Add(New SqlParameter("@Orden", sOrden & ""))

        End If


        Return SQL_
    End Function

    ''' <summary>
    ''' Runs the list query, clears GridGral and adds one row per order. It colours rows by status
    ''' and sets the form title to the row count. Any runtime error jumps to L0, which closes the
    ''' reader and shows the message.
    ''' </summary>
    Public Sub RellenaGridGral()
        On Error GoTo L0
        Dim SQL_ As String = ""

        SQL_ = EstableceSql(1)
        Dim cmd As SqlCommand = New SqlCommand(SQL_, Glb_cnnServer)
        cmd.Parameters.AddRange(lParametrosSql.ToArray)
        ' The reader holds the shared connection open until Close, so both the normal exit and L0
        ' close it.
        Dim DtsAux As SqlDataReader = cmd.ExecuteReader()

        Dim I As Integer = 0
        Cursor = Cursors.WaitCursor

        GridGral.Rows.Clear()
        Dim sTemporal As String = ""
        Barra.Value = 0
        ' Progress bar: after each row both Maximum and Value become the number of rows read, so
        ' after 3 rows Maximum = Value = 3.
        If DtsAux.HasRows = True Then
            Do While DtsAux.Read
                Barra.Value = I
                ' CStr on a DBNull raises an error. TempAccion is coalesced in SQL; a NULL in a
                ' column that is not, such as Tipo, sends control to L0 and leaves the grid partly
                ' filled.
                sTemporal = Trim(CStr(DtsAux.Item("TempAccion"))).ToUpper

                ' Values are positional and must follow the grid's column order. Id_Repartidor and
                ' the kilometre columns are added unconverted.
                GridGral.Rows.Add(sTemporal, Trim(CStr(DtsAux.Item("Tipo"))).ToUpper, Trim(CStr(DtsAux.Item("Orden"))), Trim(CStr(DtsAux.Item("Id_Sucursal"))), Format(DtsAux.Item("Fecha"), "dd/MM/yyyy"), DtsAux.Item("Id_Repartidor"), Trim(CStr(DtsAux.Item("Nombre"))), Trim(CStr(DtsAux.Item("Estatus"))), Trim(CStr(DtsAux.Item("Id_vehiculo"))), Trim(CStr(DtsAux.Item("Vehiculo"))), DtsAux.Item("km_Salida"), DtsAux.Item("km_Regreso"), Trim(CStr(DtsAux.Item("Movimientos"))), Trim(CStr(DtsAux.Item("Id_Usuario"))), Trim(CStr(DtsAux.Item("fum"))))

                ' Whole-row colours by status; statuses other than these four keep the default
                ' style.
                If Trim(CStr(DtsAux.Item("Estatus"))).ToString.ToUpper = "CAPTURA" Then
                    GridGral.Rows(GridGral.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                    GridGral.Rows(GridGral.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkBlue
                ElseIf Trim(CStr(DtsAux.Item("Estatus"))).ToString.ToUpper = "REPARTO" Then
                    GridGral.Rows(GridGral.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGreen
                    GridGral.Rows(GridGral.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGreen
                ElseIf Trim(CStr(DtsAux.Item("Estatus"))).ToString.ToUpper = "FINALIZADO" Then
                    GridGral.Rows(GridGral.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightSteelBlue
                    GridGral.Rows(GridGral.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkBlue
                ElseIf Trim(CStr(DtsAux.Item("Estatus"))).ToString.ToUpper = "CANCELADO" Then
                    GridGral.Rows(GridGral.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                    GridGral.Rows(GridGral.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                End If

                ' The ColTipo cell gets its own colours on top of the row style for PROGRAMADO and
                ' URGENCIA.
                If Trim(CStr(DtsAux.Item("Tipo"))).ToUpper = "PROGRAMADO" Then
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColTipo").Style.BackColor = Color.SaddleBrown
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColTipo").Style.ForeColor = Color.White
                ElseIf Trim(CStr(DtsAux.Item("Tipo"))).ToUpper = "URGENCIA" Then
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColTipo").Style.BackColor = Color.DarkSlateGray
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColTipo").Style.ForeColor = Color.White
                End If

                ' The ColEstatus cell overrides the row colours for three statuses. CANCELADO has
                ' no cell style, so its row stays red throughout.
                If Trim(CStr(DtsAux.Item("estatus"))).ToUpper = "CAPTURA" Then
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.LightYellow
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.DarkBlue
                ElseIf Trim(CStr(DtsAux.Item("estatus"))).ToUpper = "REPARTO" Then
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.LawnGreen
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.White
                ElseIf Trim(CStr(DtsAux.Item("estatus"))).ToUpper = "FINALIZADO" Then
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                    GridGral.Rows(GridGral.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Maroon
                End If

                I = I + 1
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1

            Loop
        End If

        Cursor = Cursors.Default


        Me.Text = My.Application.Info.ProductName & " (" & CStr(I) & ") Registros Encontrados "

        DtsAux.Close()

        DtsAux = Nothing

        Exit Sub

L0:

        Cursor = Cursors.Default
        ' DtsAux is still Nothing if the error came before or during ExecuteReader, hence the
        ' guard.
        If DtsAux IsNot Nothing Then DtsAux.Close()
        DtsAux = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridGral )")

    End Sub

    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        ' Asks before exporting; only a Yes answer passes GridGral to Exporta_a_Excel.
        If MsgBox("Deseas exportar la informacion mostrada en el GridGral a Microsoft Excel", vbQuestion + vbYesNo, "Exportar a Excel") <> vbYes Then
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Call Exporta_a_Excel(GridGral)
        Cursor = Cursors.Default

    End Sub


    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        ' Calls Reset(1) before closing the form.
        Reset(1)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enters new-order mode (AccionOS = 1), enabling the edit controls and clearing them with
    ''' Reset(1) before focusing the date.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        AccionOS = 1
        DesActivaAcciones()
        ActivaOpciones()
        ActivaControles()
        Reset(1)

        ResetTABS()

        DpFecha.Focus()
        Me.Text = My.Application.Info.ProductName & " ( Nuevo Registro )"

    End Sub

    ''' <summary>
    ''' Modify requires rows in the grid. Only orders whose stored status is CAPTURA or TRANSITO are
    ''' loaded for editing, and the mode becomes 2 even when the check then refuses.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        If GridGral.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
            Exit Sub
        End If

        AccionOS = 2
        Reset(1)
        ' Reset(1) runs first, then the selected order key is read into sOrden for
        ' DameValorOrdenReparto and TraerDatosOS.
        sOrden = GridGral.Rows(GridGral.CurrentCell.RowIndex).Cells("ColOrden").Value.ToString
        sEstatusOrden = DameValorOrdenReparto(sOrden, "Estatus")

        If UCase(Trim(sEstatusOrden)) <> "CAPTURA" And UCase(Trim(sEstatusOrden)) <> "TRANSITO" Then
            MsgBox("El Registro Seleccionado : " & Trim(sOrden) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", vbCritical + vbOKOnly, "Estatus Incorrecto")
            Exit Sub
        Else
            If TraerDatosOS(sOrden) = True Then
                DesActivaAcciones()
                ActivaOpciones()
                ActivaControles()

                ResetTABS()
                Me.Text = My.Application.Info.ProductName & " ( Modificar Registro )"
            Else
                MsgBox("El Registro Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", vbCritical + vbOKOnly, "Registro no Localizado")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Consult loads the selected order with its controls disabled (AccionOS = 3); accept then only
    ''' returns to browse mode.
    ''' </summary>
    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        If GridGral.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
            Exit Sub
        End If

        AccionOS = 3
        sOrden = GridGral.Rows(GridGral.CurrentCell.RowIndex).Cells("ColOrden").Value.ToString
        If TraerDatosOS(sOrden) = True Then

            DesActivaControles()
            ActivaOpciones()
            DesActivaAcciones()

            ResetTABS()
            Me.Text = My.Application.Info.ProductName & " ( Consultando Registro )"
        Else
            MsgBox("El Registro Seleccionado no se localizo, refresca los datos e intenta de nuevo", vbCritical + vbOKOnly, "Registro no Localizado")

        End If
    End Sub

    ''' <summary>
    ''' Cancels the selected order through ALM_SP_ActualizaEstausOrdenReparto after confirmation. If
    ''' it is already CANCELADO, only a warning is shown. A negative row index stops early, and
    ''' errors such as having no current row go to L0.
    ''' </summary>
    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        AccionOS = 4
        On Error GoTo L0

        Dim Fila As Integer
        Fila = GridGral.CurrentRow.Index

        If Fila < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation + vbOKOnly, "Celda Invalida")
            Exit Sub
        End If

        sOrden = CStr(GridGral.Rows(Fila).Cells("ColOrden").Value)

        Dim sEstatusRequisicion As String

        sEstatusRequisicion = DameValorOrdenReparto(sOrden, "Estatus")
        If MsgBox("Deseas Cancelar  el Registro : " & Trim(sOrden) & " ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then Exit Sub

        If sEstatusRequisicion.Trim.ToUpper <> "CANCELADO" Then

            ' Dim vParam(3) gives four slots (0 to 3); only 0 to 2 are filled: company, order, and
            ' the CANCELAR action.
            Dim vParam(3) As String
            Dim vReq(4) As String

            vParam(0) = Glb_Id_Empresa
            vParam(1) = sOrden
            vParam(2) = "CANCELAR"

            vReq = ALM_SP_ActualizaEstausOrdenReparto(vParam)
            ' A value of 0 in the first returned element means success; only then is the grid
            ' reloaded to show the new status.
            If Val(vReq(0)) <> 0 Then
                MsgBox("No se ha podido actualizar correctamente el estatus del Registro", vbInformation + vbOKOnly, "Error al actualizar estatus")
                Exit Sub
            Else
                RellenaGridGral()
            End If
        ElseIf sEstatusRequisicion.Trim.ToUpper = "CANCELADO" Then
            MsgBox("La Requisicion ya ha sido  CANCELADA ", vbExclamation, "Estatus Incorrecto")
            Exit Sub
        End If



        Exit Sub

L0:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( Cancelar Registro)")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Loads the order in sOrden via EstableceSql(2), so callers assign sOrden first. Returns True
    ''' only when the query returned a row. In that case iOpcEx1 is set to 1 before
    ''' RellenaGridGralBitacora runs; otherwise it stays 0.
    ''' </summary>
    Public Function TraerDatosOS(ByVal Orden As String) As Boolean
        On Error GoTo L0

        iOpcEx1 = 0
        Dim SQL_ As String = ""

        SQL_ = EstableceSql(2)
        Dim cmd As SqlCommand = New SqlCommand(SQL_, Glb_cnnServer)
        cmd.Parameters.AddRange(lParametrosSql.ToArray)
        Dim DtsAux As SqlDataReader = cmd.ExecuteReader()

        TraerDatosOS = False
        If DtsAux.HasRows = True Then
            Do While DtsAux.Read
                ' Formatting to dd/MM/yyyy and converting back drops the time part, leaving only
                ' the date.
                DpFecha.Value = CDate(Format(DtsAux.Item("Fecha"), "dd/MM/yyyy"))
                cboSucursal.Text = Trim(CStr(DtsAux.Item("Id_Sucursal")))
                txtOrden.Text = Trim(CStr(DtsAux.Item("Orden")))
                cboRepartidor.SelectedValue = Trim(CStr(DtsAux.Item("id_repartidor")))
                TxtTotRenglones.Text = Trim(CStr(DtsAux.Item("Renglones")))
                ' Each row read overwrites the same controls, so with several rows the last one
                ' wins.
                cboTipo.Text = CStr(DtsAux.Item("Tipo"))

            Loop
            TraerDatosOS = True
            iOpcEx1 = 1
            RellenaGridGralBitacora()
        End If

        DtsAux.Close()
        DtsAux = Nothing
        Exit Function

L0:
        If DtsAux IsNot Nothing Then DtsAux.Close()
        DtsAux = Nothing
        TraerDatosOS = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosOS )")

    End Function

    ''' <summary>
    ''' Accept checks the driver, company, branch and vehicle in modes 1 and 2. Mode 1 creates the
    ''' order and stays in edit mode as mode 2. Mode 2 saves the detail and returns to browse mode.
    ''' Other modes skip the Select and only return to browse mode.
    ''' </summary>
    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click

        If AccionOS = 1 Or AccionOS = 2 Then
            If cboRepartidor.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una Orden de Reparto sin haber especificado el Repartidor, Verifica su informacion Para Continuar", vbCritical + vbOKOnly, "Repartidor Incorrecto para Cotizacion")
                cboRepartidor.Focus()
                Exit Sub
            End If


            If Glb_Id_Empresa.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una una Orden de Reparto sin haber especificado la Empresa, Favor de Verificar", vbCritical + vbOKOnly, "Empresa Incorrecta")
                Exit Sub
            End If

            If cboSucursal.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una una Orden de Reparto sin haber especificado la sucursal, Favor de Verificar", vbCritical + vbOKOnly, "Sucursal Incorrecta")
                Exit Sub
            End If

            If cmbVehiculoSeleccionado.Text.Trim.Length <= 0 Then
                MsgBox("El Vehiculo es un campo obligatorio", vbCritical + vbOKOnly, "Vehiculo Incorrecto")
                cmbVehiculoSeleccionado.Focus()
                Exit Sub
            End If
        End If

        ' Nine slots (0 to 8); only 0 to 5 are filled for ALM_SP_GeneraOrdenReparto.
        Dim vParam(8) As String
        Dim vReq(4) As String
        Dim sFechaHora As String

        sFechaHora = Pub_FechayHora_Str(DpFecha.Value, 0)

        Select Case AccionOS

            Case 1

                vParam(0) = Glb_Id_Empresa.Trim
                vParam(1) = cboSucursal.Text
                vParam(2) = sFechaHora
                vParam(3) = cboTipo.Text
                vParam(4) = CStr(cboRepartidor.SelectedValue)
                vParam(5) = cmbVehiculoSeleccionado.SelectedValue


                vReq = ALM_SP_GeneraOrdenReparto(vParam)

                ' For creation, the second returned element being 0 means success, and the first
                ' holds the new order number shown in txtOrden.
                If Val(vReq(1)) = 0 Then
                    Me.txtOrden.Text = vReq(0)

                    MsgBox("El Registro " & Trim(Me.txtOrden.Text) & "   Ha Sido Generado Correctamente", vbInformation + vbOKOnly, "Ordenes de Reparto")

                    Cursor = Cursors.Default
                    ' Switching to mode 2 and exiting early keeps the form editable on the newly
                    ' created order instead of returning to the list.
                    AccionOS = 2
                    ActivaControles()
                    Exit Sub

                Else
                    MsgBox("El registro no pudo generarse Correctamente, verifique informacion e intente nuevamente ", MsgBoxStyle.Information, "Ordenes de Reparto")
                    ' Jumping to L0 ends the handler still in mode 1, so the user can correct the
                    ' data and accept again.
                    GoTo L0
                End If

            Case 2
                ' Answering No leaves the form in modify mode with nothing saved.
                If MsgBox("Deseas Modificar la Orden de Reparto : " & Me.txtOrden.Text & "    ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.No Then
                    GoTo L0
                Else

                    Dim dtExport As New DataTable
                    ' Copy keeps dtDetallePedidoMO intact while the display-only columns are
                    ' removed. Columns.Remove raises an error if a named column is not in the
                    ' table.
                    dtExport = dtDetallePedidoMO.Copy
                    dtExport.Columns.Remove("Fecha")
                    dtExport.Columns.Remove("Id_Cliente")
                    dtExport.Columns.Remove("Cliente")
                    dtExport.Columns.Remove("Serie")
                    dtExport.Columns.Remove("Folio")
                    dtExport.Columns.Remove("UUID")
                    dtExport.Columns.Remove("Renglones")
                    dtExport.Columns.Remove("Total")
                    dtExport.Columns.Remove("Orden")

                    ' Sends the order number, the chosen vehicle and the trimmed detail table; the
                    ' first returned element being 0 means the update succeeded.
                    vReq = ALM_SP_ModificaFactura_Reparto(Me.txtOrden.Text, cmbVehiculoSeleccionado.SelectedValue, dtExport)

                    'parametros : OrdenReparto, vehiculo, Tabla Detalle
                    If Val(vReq(0)) = 0 Then
                        MsgBox("La Orden de Reparto  " & Trim(Me.txtOrden.Text) & "  ha sido modificada Correctamente", vbInformation + vbOKOnly, "Ordenes de Reparto")
                        Cursor = Cursors.Default
                        Reset(2)
                    Else
                        MsgBox("El registro no se actualizo verifique informacion  ", MsgBoxStyle.Information, "Error al modificar Registro")
                        Exit Sub
                    End If


                End If
        End Select
        ' Reached after a successful modify, or directly in consult and cancel modes. It returns
        ' to browse mode and reloads the list.
        AccionOS = 0
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()

        ResetTABS()

        RellenaGridGral()
L0:
    End Sub

    ''' <summary>
    ''' Abandons any edit: reloads the list, returns to mode 0, clears the controls and tabs, and
    ''' re-enables the exit button.
    ''' </summary>
    Private Sub CmdCancela_Click(sender As Object, e As EventArgs) Handles CmdCancela.Click
        RellenaGridGral()
        AccionOS = 0
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        Reset(1)
        ResetTABS()
        CmdSalir.Enabled = True
    End Sub
End Class
