' Lists custody exit documents in Grid, loads one document's header and detail lines into the
' form, and saves new or changed documents. The shared field AccionMovtosInv holds the current
' mode: 1 new, 2 modify, 3 consult, 4 delete. cmdNuevo, cmdModificar, cmdConsultar and cmdEliminar
' set that mode and enable or disable controls. CmdAceptar reads the mode to insert or modify
' through the stored-procedure helpers, then resets the form and reloads the list. Every query
' runs on Glb_cnnServer, and the detail lines stay in dtDetalleMovtosSinInv, which is the table
' the modify call sends back.
Imports System.Data.SqlClient
Imports calvaTix.Conexiones
Imports CrystalDecisions.CrystalReports.Engine
Imports calvaTix.NetVariables


Partial Public Class FrmSalidaCustodia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the main list from the query EstableceSql returns, one grid row per record. Rows
    ''' are coloured by status. The row count goes into the window title.
    ''' </summary>
    Public Sub RellenaGrid()
        ' dr is declared after this handler is set. If EstableceSql or ExecuteReader fails, dr is
        ' still Nothing when L0 runs, which is why L0 tests it before closing.
        On Error GoTo L0
        Dim Sql As String = ""
        Sql = EstableceSql()

        Dim cmd As New SqlCommand(Sql, Glb_cnnServer)
        Dim dr As SqlDataReader = cmd.ExecuteReader
        Dim I As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        ' The grid is cleared before reading, so a failed reload leaves only the rows added before
        ' the error.
        Grid.Rows.Clear()
        Barra.Value = 0

        If dr.HasRows Then
            Do While dr.Read

                Barra.Value = I

                ' The values are positional, so their order must match the grid's column order.
                ' Fecha is shown as day/month/year, and Fum also carries the time, for example
                ' 05/03/2024 14:07:09.
                Grid.Rows.Add(Trim(dr("Id_Sucursal")),
                              Trim(dr("Movimiento")),
                              Trim(dr("TipoMovimiento")),
                              Trim(dr("Folio")),
                              Trim(dr("Estatus")),
                              Strings.Format(dr("Fecha"), "dd/MM/yyyy"),
                              Trim(dr("Concepto")),
                              Trim(dr("Renglones")),
                              Trim(dr("Articulos")),
                              Trim(dr("Recibe")),
                              Trim(dr("Entrega")),
                              Strings.Format(dr("Fum"), "dd/MM/yyyy HH:mm:ss"),
                              Trim(dr("id_Usuario"))
                              )

                ' Status is trimmed and upper-cased before comparing, so "captura " matches. Only
                ' the three literals below pick a colour scheme, and any other status keeps the
                ' default row style.
                If Trim(dr("Estatus")).ToString.ToUpper = "CAPTURA" Then
                    ' Grid.Rows.Count - 1 is the row just added, because each record appends
                    ' exactly one row.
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

                ElseIf Trim(dr("Estatus")).ToString.ToUpper = "ACTUALIZAD" Then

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


                ElseIf Trim(dr("Estatus")).ToString.ToUpper = "CANCELADO" Then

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

                ' These two lines run after every branch. They overwrite whatever status-cell
                ' colours the branch set, so the status cell always ends up white with dark blue
                ' text.
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.DarkBlue
                I = I + 1
                ' Raising Maximum to one past the current value before incrementing keeps Value
                ' within range without knowing the row count in advance. The bar therefore always
                ' reads full after each row.
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1
            Loop
        End If

        Me.Cursor = Cursors.Default
        ' Shows the row count, for example "(12) Documentos Encontrados". The count is 0 when the
        ' query returns nothing.
        Me.Text = My.Application.Info.ProductName & " (" & I & ") Documentos Encontrados "

        dr.Close()

        dr = Nothing
        Exit Sub
L0:
        ' Runs for any failure in the method. It restores the cursor and closes the reader if one
        ' was opened, then shows the error text.
        Me.Cursor = Cursors.Default
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGrid )")
    End Sub
    ''' <summary>
    ''' Asks first, then hands the grid as currently shown, with its filtering and colours, to the
    ''' shared Excel export helper. The wait cursor covers the export.
    ''' </summary>
    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", vbQuestion + vbYesNo, "Exportar a Excel") = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            calvaTix.Conexiones.Exporta_a_Excel(Grid)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        ' Clears the form fields before closing.
        Call Reset()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Enters new-document mode. AccionMovtosInv = 1 is what CmdAceptar later checks to run the
    ''' insert branch.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        iTipoOpc = 1
        AccionMovtosInv = 1
        Call DesActivaAcciones()
        Call ActivaOpciones()
        Call ActivaControles()
        ' Reset runs after the controls are enabled, so the capture fields open empty and
        ' editable.
        Call Reset()
        Call ResetTABS()
        Me.Text = My.Application.Info.ProductName & " ( Nuevo DOCUMENTO )"
        cboOrigen.Focus()


    End Sub
    ''' <summary>
    ''' Enters modify mode for the selected row, but only if the database still reports that
    ''' document as CAPTURA.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        ' Rejects an empty grid. The later reads still assume that CurrentCell points at a row.
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If

        AccionMovtosInv = 2
        iTipoOpc = 1
        ' The form is cleared before loading, so fields from the previously shown document cannot
        ' survive if the load finds fewer values.
        Call Reset()
        Call resetArticulo()
        MovimientoSinInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        Dim sucursalDevolucion As String = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString
        ' The status is read fresh from the database through the row's sucursal and movement
        ' number, not from the grid cell. A change made elsewhere since the last refresh is
        ' therefore still caught.
        EstatusMovimientoSinInv = DameValorMovtoSinInvAlmacen(Glb_Id_Empresa, sucursalDevolucion, MovimientoSinInv, "Estatus")

        If UCase(Trim(EstatusMovimientoSinInv)) <> "CAPTURA" Then
            MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoSinInv) + " No Presenta un Estatus de Captura, no es Posible Modificarlo", vbCritical, "Estatus Incorrecto")
            Exit Sub
        End If
        ' The edit controls are enabled only after the header and detail have loaded. On a failed
        ' load the mode stays at 2, but the controls are not opened.
        If TraerDatosMovimientoSinInv(MovimientoSinInv) = True Then
            Call DesActivaAcciones()
            Call ActivaOpciones()
            Call ActivaControles()
            Call ResetTABS()
            Me.Text = My.Application.Info.ProductName & " ( Modificar Movimiento )"
        Else
            MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", vbCritical, "Movimiento no Localizado")
        End If
    End Sub
    ''' <summary>
    ''' Loads the selected document for read-only viewing. There is no status check, and the
    ''' controls are disabled rather than enabled.
    ''' </summary>
    Private Sub cmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If

        AccionMovtosInv = 3
        MovimientoSinInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString

        If TraerDatosMovimientoSinInv(MovimientoSinInv) = True Then
            Call DesActivaControles()
            Call ActivaOpciones()
            Call DesActivaAcciones()

            Call ResetTABS()

            Me.Text = My.Application.Info.ProductName & " ( Consultando DOCUMENTO )"

        Else
            MsgBox("El DOCUMENTO Seleccionado no se localizo, refresca los datos e intenta de nuevo", vbCritical, "DOCUMENTO no Localizado")
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected movement after a confirmation, and only while its status is CAPTURA. A
    ''' successful delete reloads the list.
    ''' </summary>
    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        AccionMovtosInv = 4
        On Error GoTo L0

        ' A missing current row fails on this line and is reported through L0.
        Dim CurrentFila As Integer = Grid.CurrentRow.Index

        If CurrentFila < 0 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        Dim MovimientoDevolucion As String = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        Dim sucursalDevolucion As    String = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString

        ' Tipo only feeds the confirmation text, for example "SALIDA-000123".
        Dim Tipo As String = Grid.Rows(CurrentFila).Cells("ColTipoMovimiento").Value
        ' The company comes from the main window's company selector here, while cmdModificar uses
        ' Glb_Id_Empresa.
        EstatusMovimientoSinInv = DameValorMovtoSinInvAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, sucursalDevolucion, MovimientoDevolucion, "Estatus")


        If MsgBox("Deseas Elmiminar  el Movimiento : " + Trim(Tipo.ToUpper) & "-" & Trim(MovimientoDevolucion) & " ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then
            Exit Sub
        End If

        ' The status is checked after the user confirms. Answering yes to a non-CAPTURA movement
        ' only produces the warning.
        If EstatusMovimientoSinInv.Trim.ToUpper = "CAPTURA" Then
            ' A False result shows no message and leaves the grid unchanged.
            If SP_EliminarMovtoSinInv(MdiPrincipal.CboEmpresas.Text.Trim, sucursalDevolucion.Trim, MovimientoDevolucion.Trim) = True Then
                MsgBox("El Movimiento se Elimino satisfactoriamente ", vbExclamation, "Atencion")
                Call RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", vbExclamation, "Estatus Incorrecto")
            Exit Sub
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( Eliminar Movimiento )")
    End Sub

    ''' <summary>
    ''' Fills the header controls for one movement of type Salida and then loads its detail lines.
    ''' It returns True only if the query found at least one row.
    ''' </summary>
    Function TraerDatosMovimientoSinInv(ByVal MovimientoSinInv As String) As Boolean

        On Error GoTo L0
        ' iOpcEx1 is 0 during the load and becomes 1 only after a successful load. Any failure
        ' path leaves it at 0.
        iOpcEx1 = 0

        Dim Sql As String = ""

        ' Concepto, renglones and articulos are wrapped in coalesce, so a NULL arrives as empty
        ' text or 0 rather than DBNull.
        Sql = " Select M.Movimiento,M.id_sucursal , M.Tipo as TipoMovimiento,M.Folio , M.estatus,M.Recibe,M.Entrega ,M.Id_Recibe,M.Id_Entrega ,"
        Sql = Sql + " M.fecha, coalesce(M.concepto,'') as Concepto,  coalesce(M.renglones,0) as Renglones,  coalesce(M.articulos,0) as articulos,M.fum, M.id_usuario"
        Sql = Sql + " From  movtosSinInv  M "
        Sql = Sql + " Where   M.Tipo ='Salida'  "
        Sql = Sql + " and M.movimiento = @movimiento   "

        Dim cmd As New SqlCommand(Sql, Glb_cnnServer)
        ' The movement is bound as a parameter and trimmed, so padding copied from the grid cell
        ' does not break the match.
        cmd.Parameters.AddWithValue("@movimiento", Trim(MovimientoSinInv))
        Dim dr As SqlDataReader = cmd.ExecuteReader


        TraerDatosMovimientoSinInv = False

        If dr.HasRows Then

            ' The filter selects by movement number only. If several rows match, each one
            ' overwrites the controls and the last row read wins.
            Do While dr.Read

                iTipoOpc = 1
                '+++++++++++ ENCABEZADO +++++++++++++++++++++++++++++++++++++++++
                txtTipo.Text = dr("TipoMovimiento")
                ' The date goes through Pub_Muestra_Fecha before being assigned to the picker.
                DpFecha.Value = Pub_Muestra_Fecha(dr("Fecha"), 0)
                txtMovimiento.Text = Trim(dr("Movimiento"))
                txtFolio.Text = Trim(dr("Folio"))
                ' These four columns are not coalesced, so a NULL in any of them raises an error
                ' and sends control to L0. The function then returns False.
                txtId_Recibe.Text = dr("Id_Recibe")
                TxtId_Entrega.Text = dr("Id_Entrega")
                txtNomRecibe.Text = dr("Recibe")
                TxtNomEntrega.Text = dr("Entrega")
                cboOrigen.Text = Trim(dr("id_sucursal"))
                TxtConcepto.Text = dr("Concepto").ToString.Trim
                TxtTotRenglones.Text = dr("Renglones")
                TxtTotArticulos.Text = dr("articulos")


            Loop

            TraerDatosMovimientoSinInv = True
            iOpcEx1 = 1
            ' The detail lines are loaded from the movement number just written to txtMovimiento,
            ' not from the argument.
            RellenaGridDetalle(txtMovimiento.Text.Trim)
        End If

        dr.Close()
        dr = Nothing

        Exit Function
L0:
        ' Closes the reader if it was opened, forces the result to False, and shows the error.
        ' Callers then show their own "not found" message as well.
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        TraerDatosMovimientoSinInv = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( TraerDatosMovimientoSinInv )")
    End Function
    ''' <summary>
    ''' Reloads the shared table dtDetalleMovtosSinInv with the lines of one movement for the
    ''' selected company. It binds that table to GridArti and then recomputes totals.
    ''' </summary>
    Public Sub RellenaGridDetalle(ByVal Movimiento As String)
        On Error GoTo L0
        Dim Sql As String = ""
        Sql = "SELECT D.movimiento,D.renglon,D.articulo,D.cantidad ,B.Nombre , B.unidad_operacion  "
        Sql = Sql & " FROM movtosSinInvDet D"
        ' The left join keeps lines whose article is missing from the catalogue. Nombre then comes
        ' through ToString as empty text, and so does a NULL unidad_operacion.
        Sql = Sql & " left join articulosSinInv B on D.articulo=B.articulo "
        ' The company comes from the main window's selector at call time, so changing that
        ' selection changes which lines are found.
        Sql = Sql & " WHERE D.id_empresa = @id_empresa"
        Sql = Sql & " AND D.movimiento = @movimiento "


        Dim cmd As New SqlCommand(Sql, Glb_cnnServer)
        cmd.Parameters.AddWithValue("@id_empresa", MdiPrincipal.CboEmpresas.Text.Trim)
        ' If(Movimiento, "") makes sure a Nothing argument is still bound as a value. A Nothing
        ' value would leave the parameter without a value at execution.
        cmd.Parameters.AddWithValue("@movimiento", If(Movimiento, ""))
        Dim dr As SqlDataReader = cmd.ExecuteReader
        Dim I As Integer = 0
        Me.Cursor = Cursors.WaitCursor

        ' The DataTable is cleared rather than replaced, so GridArti and any other holder of the
        ' same table see the new rows.
        dtDetalleMovtosSinInv.Rows.Clear()

        If dr.HasRows Then
            Do While dr.Read
                ' RowTemDetalle is a shared form field reused for each new row. Each iteration
                ' creates a fresh row before filling it.
                RowTemDetalle = dtDetalleMovtosSinInv.NewRow

                RowTemDetalle("Renglon") = Trim(dr("Renglon"))
                RowTemDetalle("Articulo") = Trim(dr("articulo"))
                RowTemDetalle("Descripcion") = dr("Nombre").ToString.Trim
                RowTemDetalle("UnidadOperacion") = dr("unidad_operacion").ToString.Trim
                ' Quantity is copied as the raw database value without trimming, so its numeric
                ' type is kept for totals.
                RowTemDetalle("cantidad") = dr("cantidad")
                RowTemDetalle("movimiento") = Trim(dr("movimiento"))
                dtDetalleMovtosSinInv.Rows.Add(RowTemDetalle)
            Loop
        End If
        Me.Cursor = Cursors.Default
        GridArti.DataSource = dtDetalleMovtosSinInv
        I = dtDetalleMovtosSinInv.Rows.Count
        ' Filling the bar to its current maximum marks the load as finished, whatever value
        ' RellenaGrid left behind.
        Barra.Value = Barra.Maximum
        ' The title now shows the line count, replacing the document count shown by RellenaGrid.
        Me.Text = My.Application.Info.ProductName & " (" & I & ") Renglones "

        dr.Close()

        dr = Nothing
        ' Totals are recomputed only after the reader is closed and the table is complete.
        Call TotalesCotizacion()
        Exit Sub
L0:
        Me.Cursor = Cursors.Default
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGridDetalle )")
    End Sub

    ''' <summary>
    ''' Commits the current mode. Mode 1 inserts the header, mode 2 updates the header and lines,
    ''' and modes 3 to 6 only fall through to the final reset.
    ''' </summary>
    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click
        Dim Fecha As DateTime
        Dim MovimientoEliminar As String
        Dim FolioEliminar As String
        Dim sucursalEliminar As String

        ' Validation and the date conversion apply only to modes 1, 2 and 5. For other modes Fecha
        ' keeps its default value and is not used.
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 5 Then
            If Glb_Id_Empresa.Trim.Length <= 0 Then
                MsgBox("No es posible registrar una cotizacion sin haber especificado la Empresa, Favor de Verificar", vbCritical, "Empresa Incorrecta")
                Exit Sub
            End If
            If cboOrigen.Text.Trim.Length <= 0 Then
                MsgBox("No es posible registrar un traspaso sin haber especificado la sucursal Origen, Favor de Verificar", vbCritical, "Sucursal Origen Incorrecta")
                cboOrigen.Focus()
                Exit Sub
            End If
            If TxtConcepto.Text.Trim.Length <= 0 Then
                MsgBox("El Campo Concepto es obligatorio", vbCritical, "Concepto Incorrecto")
                TxtConcepto.Focus()
                Exit Sub
            End If
            ' Fecha is a DateTime. Placing it in the string arrays below converts it to text
            ' implicitly.
            Fecha = Conexiones.Pub_FechayHora_Str(DpFecha.Value, 0)
        End If

        Select Case AccionMovtosInv

            Case 1       'Alta de Movimiento de Inventario 

                ' The insert helper reads these fields by position: company, origin sucursal, the
                ' fixed type SALIDA, concept, delivering id, receiving id, date, and two empty
                ' slots.
                Dim datosEncMovimiento() As String = {
                  Glb_Id_Empresa.Trim,
                  cboOrigen.Text.Trim,
                  "SALIDA",
                  TxtConcepto.Text.Trim,
                  TxtId_Entrega.Text,
                  txtId_Recibe.Text,
                  Fecha,
                  Nothing, Nothing}
                ' The array returned by the helper replaces this allocation, so its length comes
                ' from SP_Insertar_Movtos_SinInv.
                Dim ResultadoCadena() As String = New String(4) {}
                ResultadoCadena = SP_Insertar_Movtos_SinInv(datosEncMovimiento, Nothing)

                ' Index 2 holds the procedure's result code and 0 means success. Val turns
                ' non-numeric text into 0. On success, index 0 is the new movement number and
                ' index 1 is the folio.
                If Val(ResultadoCadena(2)) = 0 Then 'Resultado del SP  
                    txtMovimiento.Text = ResultadoCadena(0)
                    txtFolio.Text = ResultadoCadena(1)

                    MsgBox("El Movimiento " & Trim(txtTipo.Text) & " de Custodia " & txtFolio.Text & "  Ha Sido Dado De Alta Correctamente", vbInformation, "Movimiento Custodia")
                    Me.Cursor = Cursors.Default

                    ' After the insert the form switches to modify mode, so the next Aceptar
                    ' updates this same movement instead of inserting another.
                    AccionMovtosInv = 2
                    Call RellenaGridDetalle(txtMovimiento.Text)

                    ' A fresh movement with no lines opens the article frame for capture. If lines
                    ' already exist, the frame is locked and Actualizar runs while the status is
                    ' still CAPTURA.
                    If GridArti.Rows.Count <= 0 Then
                        FrameArticulos.Enabled = True

                    Else
                        FrameArticulos.Enabled = False

                        ' The status here is read through DameValorMovtoAlmacen, while the other
                        ' handlers in this file use DameValorMovtoSinInvAlmacen.
                        EstatusMovimientoSinInv = calvaTix.Conexiones.DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, cboOrigen.Text.Trim, txtMovimiento.Text.Trim, "Estatus")

                        If EstatusMovimientoSinInv.Trim.ToUpper = "CAPTURA" Then
                            Call Actualizar(txtMovimiento.Text.Trim, cboOrigen.Text)
                        End If
                    End If
                Else
                    MsgBox("El Movimiento no pudo registrarse Correctamente, verifique informacion e intente nuevamente ", vbInformation, "Movimiento de Almacen")
                    Exit Sub
                End If
                ' Leaving here skips the reset at the end, so after an insert the form stays open
                ' on the new document in edit mode.
                Exit Sub

            Case 2       'Actualizacion de Movimiento



                MovimientoEliminar = txtMovimiento.Text.Trim
                ' Tipo and folio are joined with no separator, for example "Salida" and "15" give
                ' "Salida15". The result is only used in messages.
                FolioEliminar = txtTipo.Text & txtFolio.Text
                sucursalEliminar = cboOrigen.Text.Trim


                Dim Tipo As String = txtTipo.Text

                If MsgBox("Deseas Modificar el Documento : " & FolioEliminar & "      [" & Trim(MovimientoEliminar) & "] ?", vbQuestion + vbYesNo, "Confirmar") = vbNo Then
                    Exit Sub
                End If

                ' The modify helper reads these fields by position: movement, date, delivering id,
                ' receiving id, concept, user, and five empty slots. The current detail table is
                ' passed with them.
                Dim datosEncMovimiento() As String = {
                txtMovimiento.Text,
                Fecha,
                TxtId_Entrega.Text,
                txtId_Recibe.Text,
                TxtConcepto.Text.Trim,
                Glb_Usuario, Nothing, Nothing, Nothing, Nothing, Nothing}
                Dim ResultadoCadena() As String = New String(2) {}
                ResultadoCadena = SP_ModificarMovtosSinInv(datosEncMovimiento, dtDetalleMovtosSinInv)

                ' For modify, the result code is at index 0, not at index 2 as in the insert.
                If Val(ResultadoCadena(0)) = 0 Then 'Resultado del SP  

                    MsgBox("El Movimiento  " & FolioEliminar & "      [" & Trim(MovimientoEliminar) & "]  se ha modificado satisfactoriamente", vbInformation, "Actualizacion de Cotizacion")

                    ' Reloads the lines from the database before the final reset, so totals
                    ' reflect what was saved.
                    Call RellenaGridDetalle(MovimientoEliminar)
                Else
                    ' On failure the handler exits before the reset, and the user's edits stay on
                    ' screen to retry.
                    MsgBox("El documento no se actualizo verifique informacion  ", vbInformation, "Error al Actualizar Documento")
                    Exit Sub
                End If
            Case 3

            Case 4

            Case 5

            Case 6

        End Select

        ' Success in modify mode and every mode from 3 to 6 end here. The mode returns to 0, the
        ' form is cleared, the action buttons come back, and the list is reloaded.
        AccionMovtosInv = 0

        Call Reset()

        Call ActivaAcciones()
        Call DesActivaOpciones()
        Call DesActivaControles()
        Call ResetTABS()
        Call RellenaGrid()

    End Sub

    ''' <summary>
    ''' Abandons the current operation without saving. The list is reloaded first, then the mode and
    ''' all form and article fields are reset.
    ''' </summary>
    Private Sub CmdCancela_Click(sender As Object, e As EventArgs) Handles CmdCancela.Click

        Call RellenaGrid()


        AccionMovtosInv = 0
        Call ActivaAcciones()
        Call DesActivaOpciones()
        Call DesActivaControles()
        Call Reset()
        Call resetArticulo()
        Call ResetTABS()
        ' The exit button is enabled explicitly after the other state changes.
        CmdSalir.Enabled = True
        ' Replaces whatever count or mode text the earlier calls left in the title.
        Me.Text = My.Application.Info.ProductName & " Consulta de Documentos de Clientes "


    End Sub

End Class
