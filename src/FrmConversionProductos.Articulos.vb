' Handles a conversion movement in which each line pairs an outgoing article (S controls) with an
' incoming article (E controls), kept in an in-memory detail table shown in GridArti.
' DatosArticulo fills one side's fields from an article lookup that returns the description and
' leaves the other article data in shared Glb_ globals, which are read right after it. Adding a
' line runs duplicate checks against the temporary and current detail tables and a stock check,
' then appends a row and refreshes the grid and counters. Tab changes are only accepted when
' iSelectTab has just been set to 1, as ResetTABS does. Handlers on the consultation grid use its
' selected movement either to update it through a stored-procedure wrapper while in CAPTURA status
' or to build a Crystal report whose header comes from one query and whose detail rows come from
' another.
Partial Public Class FrmConversionProductos
    Inherits System.Windows.Forms.Form

    'variables para los movtos almacen 

    Public Sub DatosArticulo(ByVal iOpc As Integer)
        ' Any runtime error jumps to Falla, which shows the error and then clears and refocuses
        ' the code box of the side chosen by iOpc.
        On Error GoTo Falla

        ' iOpc chooses the side: 1 fills the outgoing (S) controls and 2 the incoming (E) ones;
        ' any other value does nothing. Both branches run the same steps on their own controls.
        If iOpc = 1 Then
            If (TxtArticuloS.Text.Trim.Length > 0) = True Then
                'buscamos la descripcion del articulo 
                If Len(Trim(TxtArticuloS.Text)) > 0 Then
                    ' TraeArticulo returns the description, and the following lines read status,
                    ' unit, classification, average cost and stock from Glb_ globals, so those
                    ' reads must stay after this call. The article is looked up in the origin
                    ' branch chosen in cboOrigen.
                    TxtNombreArticuloS.Text = TraeArticulo(TxtArticuloS.Text, Trim(cboOrigen.Text))
                    ' Status is trimmed and uppercased before the comparison, so "activo " passes;
                    ' any other value clears both the code and the name and stops before the
                    ' not-found test.
                    If Trim(UCase(Glb_EstatusArticulo)) <> "ACTIVO" Then
                        MsgBox("El Articulo no tiene estatus ACTIVO")
                        TxtNombreArticuloS.Text = ""
                        TxtArticuloS.Text = ""
                        Exit Sub
                    End If
                    pubTraerClaveSucursal(cboOrigen.Text)

                    ' The "NO LOCALIZADO" marker is compared case-insensitively; on this path the
                    ' code stays in its box and the other S fields keep their previous values.
                    If UCase(Trim(TxtNombreArticuloS.Text)) = "NO LOCALIZADO" Then
                        MsgBox("El Articulo no ha sido localizado")
                        Exit Sub
                    Else
                        TxtUnidadVtaS.Text = Glb_UnidadVtaArticulo
                        txtDivisionS.Text = Glb_DivisionArt
                        txtDeptoS.Text = Glb_DeptoArt
                        txtFamiliaS.Text = Glb_FamiliaArt
                        txtCostoS.Text = Glb_CostoPromArt
                        TxtExistenciaS.Text = Glb_ExistenciaArt
                        ' Quantity is reset to 1 each time an article is loaded into this side.
                        CmbCantidadS.Text = 1
                        'revisamos que ya no exista el articulo 
                        If dtDetalleMovtoConverInv.Rows.Count > 0 Then
                            ' Existing lines are checked by their ArticuloS column only; since
                            ' this check follows the assignments above, the fields stay filled
                            ' when the duplicate message is shown, and the colour marks below are
                            ' skipped.
                            If dtDetalleMovtoConverInv.Select("ArticuloS='" & TxtArticuloS.Text.Trim & "'").Count > 0 Then
                                MsgBox("El articulo ya se encuentra en el Traspaso,imposible de agregar ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Articulo duplicado")
                                Exit Sub
                            End If
                        End If

                        ' A red background marks an empty division, department or family; a later
                        ' article with the value restores white, so the colour always reflects the
                        ' last lookup.
                        If txtDivisionS.Text.Trim.Length <= 0 Then
                            txtDivisionS.BackColor = Color.Red
                        Else
                            txtDivisionS.BackColor = Color.White
                        End If

                        If txtDeptoS.Text.Trim.Length <= 0 Then
                            txtDeptoS.BackColor = Color.Red
                        Else
                            txtDeptoS.BackColor = Color.White
                        End If


                        If txtFamiliaS.Text.Trim.Length <= 0 Then
                            txtFamiliaS.BackColor = Color.Red
                        Else
                            txtFamiliaS.BackColor = Color.White
                        End If
                    End If
                End If
            End If
        ElseIf iOpc = 2 Then
            If (TxtArticuloE.Text.Trim.Length > 0) = True Then
                'buscamos la descripcion del articulo 
                If Len(Trim(TxtArticuloE.Text)) > 0 Then
                    ' The incoming article is also looked up in the origin branch from cboOrigen,
                    ' not in a separate branch.
                    TxtNombreArticuloE.Text = TraeArticulo(TxtArticuloE.Text, Trim(cboOrigen.Text))
                    If Trim(UCase(Glb_EstatusArticulo)) <> "ACTIVO" Then
                        MsgBox("El Articulo no tiene estatus ACTIVO")
                        TxtNombreArticuloE.Text = ""
                        TxtArticuloE.Text = ""
                        Exit Sub
                    End If
                    pubTraerClaveSucursal(cboOrigen.Text)
                    If UCase(Trim(TxtNombreArticuloE.Text)) = "NO LOCALIZADO" Then
                        MsgBox("El Articulo no ha sido localizado")
                        Exit Sub
                    Else
                        TxtUnidadVtaE.Text = Glb_UnidadVtaArticulo
                        txtDivisionE.Text = Glb_DivisionArt
                        txtDeptoE.Text = Glb_DeptoArt
                        txtFamiliaE.Text = Glb_FamiliaArt
                        txtCostoE.Text = Glb_CostoPromArt
                        TxtExistenciaE.Text = Glb_ExistenciaArt
                        CmbCantidadE.Text = 1
                        'revisamos que ya no exista el articulo 
                        If dtDetalleMovtoConverInv.Rows.Count > 0 Then
                            ' For this side the duplicate test uses the ArticuloE column of the
                            ' lines already added.
                            If dtDetalleMovtoConverInv.Select("ArticuloE='" & TxtArticuloE.Text.Trim & "'").Count > 0 Then
                                MsgBox("El articulo ya se encuentra en el Traspaso,imposible de agregar ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Articulo duplicado")
                                Exit Sub
                            End If
                        End If
                        If txtDivisionE.Text.Trim.Length <= 0 Then
                            txtDivisionE.BackColor = Color.Red
                        Else
                            txtDivisionE.BackColor = Color.White
                        End If

                        If txtDeptoE.Text.Trim.Length <= 0 Then
                            txtDeptoE.BackColor = Color.Red
                        Else
                            txtDeptoE.BackColor = Color.White
                        End If

                        If txtFamiliaE.Text.Trim.Length <= 0 Then
                            txtFamiliaE.BackColor = Color.Red
                        Else
                            txtFamiliaE.BackColor = Color.White
                        End If
                    End If
                End If
            End If
        End If

        ' Keeps the normal path from falling into the Falla handler.
        Exit Sub
Falla:
        ' Str puts a leading space before a non-negative number, so error 5 gives the caption "
        ' 5Al traer articulo".
        MsgBox(Err.Description, MsgBoxStyle.Critical, Str(Err.Number) & "Al traer articulo")
        ' Only iOpc 2 resets the incoming box; every other value, including 1, resets the outgoing
        ' one.
        If iOpc = 2 Then
            TxtArticuloE.Text = ""
            TxtArticuloE.Focus()
        Else
            TxtArticuloS.Text = ""
            TxtArticuloS.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Leaving the outgoing code box reloads its data; an empty or blank box makes DatosArticulo do
    ''' nothing.
    ''' </summary>
    Private Sub TxtArticuloS_LostFocus(sender As Object, e As EventArgs) Handles TxtArticuloS.LostFocus
        DatosArticulo(1)
    End Sub
    ''' <summary>
    ''' Checks run in this order and the first failure stops: S code present, S and E codes
    ''' different, neither code in the temporary table, neither in the current movement, stock
    ''' greater than zero, stock not below the quantity. The E code itself is not required to be
    ''' filled.
    ''' </summary>
    Private Sub cmdAgregaaArt_Click(sender As Object, e As EventArgs) Handles cmdAgregaaArt.Click
        On Error GoTo Falla

        If TxtArticuloS.Text.Trim.Length <= 0 Then
            MsgBox("Debes especificar el Articulo a Agregar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Agregando Articulo ")
            Exit Sub
        End If

        ' The comparison trims both codes but is case-sensitive.
        If TxtArticuloS.Text.Trim = TxtArticuloE.Text.Trim Then
            MsgBox("El Articulo de Salida a convertir no puede ser el mismo que de Entrada", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Agregando Articulo ")
            Exit Sub
        End If
        'revisamos que ya no exista el articulo 
        If dtDetalleMovtoConverTempo.Rows.Count > 0 Then
            If dtDetalleMovtoConverTempo.Select("ArticuloS='" & TxtArticuloS.Text.Trim & "'").Count > 0 Then
                MsgBox("El articulo ya se encuentra en el movimiento temporal que se generara,imposible de agregar ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Articulo duplicado")
                Exit Sub
            End If
            If dtDetalleMovtoConverTempo.Select("ArticuloE='" & TxtArticuloE.Text.Trim & "'").Count > 0 Then
                MsgBox("El articulo ya se encuentra en el movimiento temporal que se generara,imposible de agregar ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Articulo duplicado")
                Exit Sub
            End If
        End If
        'revisamos que ya no exista en el contenido del movimiento actual
        If dtDetalleMovtoConverInv.Rows.Count > 0 Then
            If dtDetalleMovtoConverInv.Select("ArticuloS='" & TxtArticuloS.Text.Trim & "'").Count > 0 Then
                MsgBox("El articulo ya se encuentra en el movimiento ,imposible de agregar ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Articulo duplicado")
                Exit Sub
            End If
            If dtDetalleMovtoConverInv.Select("ArticuloE='" & TxtArticuloE.Text.Trim & "'").Count > 0 Then
                MsgBox("El articulo ya se encuentra en el movimiento ,imposible de agregar ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Articulo duplicado")
                Exit Sub
            End If
        End If

        ' Availability is asked for the company, the origin branch and the outgoing code only; the
        ' incoming article is not checked.
        Dim dDisponibleInterno As Integer = Convert.ToInt32(ValidaDisponibilidad_Articulo(Glb_Id_Empresa, cboOrigen.Text.Trim, TxtArticuloS.Text))
        ' Zero or a negative availability stops here, before the quantity is compared.
        If dDisponibleInterno <= 0 Then
            MsgBox("No hay cantidad disponible para el articulo solicitado " & TxtArticuloS.Text & " ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Articulo Sin Inventariar sin disponibilidad")
            Exit Sub
        End If
        ' The Integer is compared with the quantity text, which VB converts to a number; with 5
        ' available, "6" stops and "5" passes, while non-numeric text raises an error handled by
        ' Falla.
        If dDisponibleInterno < CmbCantidadS.Text Then
            MsgBox("La cantidad solicitada es Mayor a la disponible " & TxtArticuloS.Text & " ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Articulo Sin Inventariar con disponibilidad menor a la solicitada")
            Exit Sub
        End If

        ' RowTemDetalle is a shared field reused for each added line; line numbers on both sides
        ' start at 0 and are not assigned here.
        RowTemDetalle = dtDetalleMovtoConverInv.NewRow()
        RowTemDetalle.Item("Movimiento") = txtMovimiento.Text.Trim
        RowTemDetalle.Item("RenglonS") = 0
        RowTemDetalle.Item("ArticuloS") = TxtArticuloS.Text
        ' Quantities and costs are stored from the control text and converted to the column types
        ' on assignment; a value that cannot be converted goes to Falla before the row is added.
        RowTemDetalle.Item("CantidadS") = CmbCantidadS.Text
        RowTemDetalle.Item("CostoS") = txtCostoS.Text
        RowTemDetalle.Item("RenglonE") = 0
        RowTemDetalle.Item("ArticuloE") = TxtArticuloE.Text
        RowTemDetalle.Item("CantidadE") = CmbCantidadE.Text
        RowTemDetalle.Item("CostoE") = txtCostoE.Text

        dtDetalleMovtoConverInv.Rows.Add(RowTemDetalle)

        ' The grid is rebound to the same table, then the counters are recomputed and the entry
        ' fields reset, so the new line and totals show together.
        GridArti.DataSource = dtDetalleMovtoConverInv
        TotalesCotizacion()
        resetArticulo()
        TxtArticuloS.Focus()
        Exit Sub
Falla:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub

    Private Sub cmdQuitarArt_Click(sender As Object, e As EventArgs) Handles cmdQuitarArt.Click
        On Error GoTo Falla

        If GridArti.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevamente", MsgBoxStyle.Information, "No ahi Articulo seleccinado")
            Exit Sub
        Else
            ' The row is taken from the grid's bound item, so the line removed is the one shown
            ' in the current grid row whatever its order.
            CType(GridArti.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
            ' Deleting a row that was added and never accepted removes it from the table, so the
            ' counters recomputed below no longer include it.
            GridArti.DataSource = dtDetalleMovtoConverInv
            TotalesCotizacion()
        End If
        Exit Sub
Falla:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub
    Private Sub CmdReporte_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub BtnBuscarArticulo_Click_1(sender As Object, e As EventArgs) Handles BtnBuscarArticuloS.Click
        ' Errors in the picker or in the lookup are ignored, so whatever Glb_Articulo holds when
        ' the dialog closes is copied into the outgoing code box.
        On Error Resume Next

        FrmSelArtTaldedex.ShowDialog()
        TxtArticuloS.Text = Glb_Articulo
        DatosArticulo(1)
    End Sub
    ''' <summary>
    ''' Both counters are filled from the count of ArticuloE values over the table's rows; for
    ''' example three lines give 3 in each box, and an empty table gives 0 in each.
    ''' </summary>
    Sub TotalesCotizacion()
        If dtDetalleMovtoConverInv.Rows.Count > 0 Then
            txtEntrada.Text = FormatNumber(dtDetalleMovtoConverInv.Compute("count(ArticuloE)", ""), 0)
            txtSalida.Text = FormatNumber(dtDetalleMovtoConverInv.Compute("count(ArticuloE)", ""), 0)
        Else
            txtEntrada.Text = 0
            txtSalida.Text = 0
        End If
    End Sub
    Public Sub EnviarCotizacion(ByVal iopc As Integer)
    End Sub
    Public Sub ResetTABS()
        ' Action codes 1 to 5 open the capture tab; otherwise an AccionClientes of 0 opens the
        ' consultation tab, and any other case leaves the tab unchanged. iSelectTab is set first
        ' so the Selecting handler lets the change through.
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 3 Or AccionMovtosInv = 4 Or AccionMovtosInv = 5 Then
            iSelectTab = 1
            SSTab.SelectTab(TabCaptura)
        ElseIf AccionClientes = 0 Then
            iSelectTab = 1
            SSTab.SelectTab(TabConsulta)
        End If
    End Sub
    ''' <summary>
    ''' Each permission is used once: an allowed change resets iSelectTab to 0, so later clicks on
    ''' the tabs are cancelled until code sets the flag again.
    ''' </summary>
    Private Sub SSTab_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles SSTab.Selecting
        If iSelectTab = 1 Then
            e.Cancel = False
            iSelectTab = 0
        Else
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Movement and branch are read from the row of the current cell; the movement and its status
    ''' are stored in shared fields that Actualizar reads.
    ''' </summary>
    Private Sub BtnActualizar_Click(sender As Object, e As EventArgs) Handles BtnActualizar.Click
        Dim sId_Sucursal As String
        Dim iFila As Integer

        If Grid.Rows.Count < 1 OrElse Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        Else
            iFila = Grid.CurrentRow.Index
            MovimientoSinInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString 'movimiento
            sId_Sucursal = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString 'Sucursal
            EstatusMovimientoInv = DameValorMovtoAlmacen(Glb_Id_Empresa, sId_Sucursal, MovimientoSinInv, "Estatus")
            ' txtTipo is only used in the confirmation message.
            Actualizar(txtTipo.Text, MovimientoSinInv, sId_Sucursal)
        End If
    End Sub
    Sub Actualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        If MsgBox("Deseas Actualizar  el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.No Then Exit Sub

        ' Only movements in CAPTURA status, compared after trimming and uppercasing, are sent to
        ' the update; the company comes from the main MDI window's combo, and the grid is refilled
        ' only when the update returns True.
        If EstatusMovimientoInv.Trim.ToUpper = "CAPTURA" Then
            If ALM_SP_Actualizar_MovtosInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) = True Then
                MsgBox("El Movimiento se Actualizo satisfactoriamente ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Atencion")
                RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Estatus Incorrecto")
        End If
    End Sub
    Private Sub CmdReporteResumido_Click(sender As Object, e As EventArgs) Handles CmdReporteResumido.Click
        GenerarReporte()
    End Sub
    ''' <summary>
    ''' The report file is named from the prefix, so a prefix "X" loads rptConver_X.rpt from
    ''' GlbRutaAccesoReportes; nothing is loaded unless the user answers Yes.
    ''' </summary>
    Sub GenerarReporte()
        Dim iFila As Integer
        Dim sId_Sucursal As String
        Dim sMovimiento As String
        Dim instruccionsql As String

        If Grid.Rows.Count < 1 OrElse Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        Else
            iFila = Grid.CurrentRow.Index
            sMovimiento = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString 'movimiento
            ' The ColTipoMovimiento cell value is used in the prompt text and is also passed to
            ' the SQL builder below.
            sId_Sucursal = Grid.Rows(iFila).Cells("ColTipoMovimiento").Value
            NombreReporteCrystal = "rptConver_" & Glb_Prefijo_Reporte & ".rpt"
            If MsgBox("Deseas Imprimir El Reporte del " & UCase(sId_Sucursal), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Generar Reporte de MOVIMIENTO : " & Trim(sMovimiento)) = MsgBoxResult.Yes Then
                'OBTENER LA INFORMACION DE LOS ARTICULOS DEL MOVIMIENTO MEDIANTE ESTA INSTRUCCION
                Dim frmVistaprevia As New FrmReporte
                'Se carga el contenido del reporte de crystral
                Reporte.Load(GlbRutaAccesoReportes & "\" & NombreReporteCrystal)

                'Harcodeamos los parámetros/variables/formulas del reporte uno x uno
                DatosEmpresa(MdiPrincipal.CboEmpresas.Text.Trim)
                ' Each value is wrapped in single quotes so the formula field holds a string
                ' literal.
                Reporte.DataDefinition.FormulaFields("Empresa").Text = "'" & Trim(GLb_NombreEmpresa) & "'"
                Reporte.DataDefinition.FormulaFields("CiudadEdoPaisEmpresa").Text = "'" & Trim(Glb_CiudadEdoPaisEmpresa) & "'"
                Reporte.DataDefinition.FormulaFields("DireccionEmpresa").Text = "'" & Trim(Glb_DomicilioEmpresa) & "'"
                Reporte.DataDefinition.FormulaFields("RFCEmpresa").Text = "'" & Trim(Glb_Rfc_Empresa) & "'"
                Reporte.DataDefinition.FormulaFields("TelefonoEmpresa").Text = "'" & Trim(Glb_TelefonoEmpresa) & "'"

                'movimiento individual
                instruccionsql = EstableceSqlReporteMovtosAlmacen(Trim(sMovimiento), sId_Sucursal)
                ' The header query runs on the shared Glb_cnnServer connection, which must already
                ' be open.
                Dim TraeDatos As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(instruccionsql, Glb_cnnServer)
                Dim Lector As System.Data.SqlClient.SqlDataReader
                Lector = TraeDatos.ExecuteReader
                Try
                If Lector.HasRows Then
                    ' Every row read writes the same formula fields, so with several rows the last
                    ' one sets the header.
                    While Lector.Read
                        Reporte.DataDefinition.FormulaFields("Sucursal").Text = "'" & Trim(Lector("SucOrigen")) & "'"
                        Reporte.DataDefinition.FormulaFields("TipoMovto").Text = "'" & Trim(Lector("TipoMovimiento")) & "'"
                        Reporte.DataDefinition.FormulaFields("Movimiento").Text = "'" & Trim(sMovimiento) & "'"
                        Reporte.DataDefinition.FormulaFields("FolioMovto").Text = "'" & Trim(Lector("FolioAlmacen")) & "'"
                        Reporte.DataDefinition.FormulaFields("FechaMovto").Text = "'" & Format(Lector("FechaDoctoOrigen"), "dd/MM/yyyy") & "'"
                        Reporte.DataDefinition.FormulaFields("Estatus").Text = "'" & Trim(Lector("Estatus")) & "'"
                        Reporte.DataDefinition.FormulaFields("ConceptoMovto").Text = "'" & Trim(Lector("Concepto")) & "'"
                        Reporte.DataDefinition.FormulaFields("id_Usuario").Text = "'" & Trim(Lector("id_Usuario")) & "'"
                    End While
                End If
                Catch ex As Exception
                    ' On an error the report is not shown; Finally still closes the reader before
                    ' the method exits.
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Error al generar reporte")
                    Exit Sub
                Finally
                    Lector.Close()
                End Try
                Lector = Nothing
                'Traemos la información adecuada para poblar el reporte
                DtMovtoConver = GeneraReporteMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Trim(sMovimiento))

                'Poblamos el reporte con la información traida de la DB
                Reporte.SetDataSource(DtMovtoConver)

                'pasamos el reporte hacia el formulario con el visor
                frmVistaprevia.Visor.ReportSource = Reporte

                'Con esto forzamos a que se vea maximizado
                frmVistaprevia.WindowState = FormWindowState.Maximized

                'Desplegamos el formulario en el cual está el visor
                frmVistaprevia.Show()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the report's typed detail table from the rows of the conversion detail query; on any
    ''' error the rows read so far are discarded and an empty table is returned after the message.
    ''' </summary>
    Function GeneraReporteMovtoAlmacen(ByVal Id_Empresa As String, ByVal sMovimiento As String) As DataTable
        On Error GoTo Falla

        Dim instruccionsql As String
        instruccionsql = EstableceSqlReporteMovtosAlmacenConverDetalle(Trim(sMovimiento))
        ' Assigning to the function name sets the return value, so each call gets a new table.
        GeneraReporteMovtoAlmacen = New dsAlmacen.RptMovtoConverAlmacenDataTable
        'Preparamos la ejecución de la instrucción   
        Dim TraeDatos As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(instruccionsql, Glb_cnnServer)
        Dim Lector As System.Data.SqlClient.SqlDataReader
        Dim RowReporte As DataRow

        'Ejecutamos la instruccion
        Lector = TraeDatos.ExecuteReader
        GeneraReporteMovtoAlmacen.Rows.Clear()
        If Lector.HasRows Then
            While Lector.Read
                RowReporte = GeneraReporteMovtoAlmacen.NewRow()
                ' Line numbers and costs go through Trim and are converted back to the column
                ' types; quantities are copied as read.
                RowReporte.Item("RenglonS") = Trim(Lector("RenglonS"))
                RowReporte.Item("ArticuloS") = Trim(Lector("ArticuloS"))
                RowReporte.Item("CantidadS") = Lector("CantidadS")
                RowReporte.Item("CostoS") = Trim(Lector("CostoS"))
                RowReporte.Item("RenglonE") = Trim(Lector("RenglonE"))
                RowReporte.Item("ArticuloE") = Trim(Lector("ArticuloE"))
                RowReporte.Item("CantidadE") = Lector("CantidadE")
                RowReporte.Item("CostoE") = Trim(Lector("CostoE"))
                RowReporte.Item("movimiento") = Trim(Lector("movimiento"))
                GeneraReporteMovtoAlmacen.Rows.Add(RowReporte)
            End While
        End If
        Lector.Close()
        Lector = Nothing

        Exit Function
Falla:
        ' The check is needed because an error before ExecuteReader returns leaves Lector as
        ' Nothing.
        If Lector IsNot Nothing Then Lector.Close()
        Lector = Nothing
        GeneraReporteMovtoAlmacen.Rows.Clear()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporteMovtoAlmacen ) ")
    End Function

    Function SqlReportes(ByVal iOpt As Integer, ByVal sCveDocumento As String) As String
        Dim sSQlReportes As String = ""

        Return sSQlReportes
    End Function
    Private Sub BtnBuscarArticuloE_Click(sender As Object, e As EventArgs) Handles BtnBuscarArticuloE.Click
        On Error Resume Next

        FrmSelArtTaldedex.ShowDialog()
        ' Whatever Glb_Articulo holds when the picker closes is copied into the incoming code box,
        ' and errors here are ignored.
        TxtArticuloE.Text = Glb_Articulo
        DatosArticulo(2)
    End Sub

    ''' <summary>
    ''' Leaving the incoming code box reloads its data; an empty or blank box makes DatosArticulo do
    ''' nothing.
    ''' </summary>
    Private Sub TxtArticuloE_LostFocus(sender As Object, e As EventArgs) Handles TxtArticuloE.LostFocus
        DatosArticulo(2)
    End Sub
End Class
