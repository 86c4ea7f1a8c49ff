' Handles the article lines and the movements list for a custody movement form. Entering or
' picking an article code looks the article up and fills the capture fields. Adding checks for
' duplicates and for available quantity, then appends a row to dtDetalleMovtosSinInv, which is
' bound to GridArti, and refreshes the totals. Tab changes are only allowed when code sets the
' iSelectTab flag first. The selected movement in Grid can be updated while its status is CAPTURA,
' or printed as a Crystal report: header fields come from a data reader, and detail lines come
' from a typed DataTable.
Partial Public Class FrmSalidaCustodia
    Inherits System.Windows.Forms.Form

#Region "COTIZACIONES"

    ''' <summary>
    ''' Fills the article fields from the code in TxtCodigoArticulo using the branch in cboOrigen.
    ''' Any runtime error jumps to L0, which reports it and clears the code. The lookup runs both
    ''' when the code box loses focus and after the search dialog closes.
    ''' </summary>
    Public Sub DatosArticulo()
        On Error GoTo L0

        If (TxtCodigoArticulo.Text.Trim.Length > 0) Then
            If Len(Trim(TxtCodigoArticulo.Text)) > 0 Then
                ' The lookup returns the article name, or the text "NO LOCALIZADO" when nothing
                ' matches. The check below compares against that text after trimming and
                ' upper-casing it.
                TxtNombreArticulo.Text = TraeArticuloSinInv(TxtCodigoArticulo.Text, Trim(cboOrigen.Text))

                pubTraerClaveSucursal(cboOrigen.Text)

                If UCase(Trim(TxtNombreArticulo.Text)) = "NO LOCALIZADO" Then
                    MsgBox("El Articulo no ha sido localizado")
                Else
                    ' Unit, division, department, family and stock are read from shared Glb_
                    ' values as they stand after the lookup call. The quantity is then reset to 1
                    ' for the new article.
                    TxtUnidadVta.Text = Glb_UnidadOpArticulo
                    txtDivision.Text = Glb_DivisionArt
                    txtDepto.Text = Glb_DeptoArt
                    txtFamilia.Text = Glb_FamiliaArt
                    TxtExistencia.Text = Glb_ExistenciaArt
                    CmbCantidad.Text = 1
                    If dtDetalleMovtosSinInv.Rows.Count > 0 Then
                        ' A code already in the detail table is rejected only when
                        ' txtInventariable holds a number above zero. When rejected, the method
                        ' exits before the colour checks below, so the fields keep their previous
                        ' colours.
                        If dtDetalleMovtosSinInv.Select("Articulo='" & (TxtCodigoArticulo.Text).Trim & "'").Count > 0 And txtInventariable.Text > 0 Then
                            MsgBox("El articulo ya se encuentra en el Traspaso,imposible de agregar ", MsgBoxStyle.Exclamation, "Articulo duplicado")
                            Exit Sub
                        End If
                    End If

                    ' An empty division, department or family is shown in red so the user sees
                    ' missing classification data. A value that is present resets the field to
                    ' white.
                    If txtDivision.Text.Trim.Length <= 0 Then
                        txtDivision.BackColor = Color.Red
                    Else
                        txtDivision.BackColor = Color.White
                    End If

                    If txtDepto.Text.Trim.Length <= 0 Then
                        txtDepto.BackColor = Color.Red
                    Else
                        txtDepto.BackColor = Color.White
                    End If

                    If txtFamilia.Text.Trim.Length <= 0 Then
                        txtFamilia.BackColor = Color.Red
                    Else
                        txtFamilia.BackColor = Color.White
                    End If
                End If
            End If
        End If

        Exit Sub
L0:
        ' Err.Number is formatted with Str, which adds a leading space for positive numbers, in
        ' front of the caption text. Clearing the code and refocusing makes the user enter it
        ' again.
        MsgBox(Err.Description, MsgBoxStyle.Critical, Str(Err.Number) & "Al traer articulo")
        TxtCodigoArticulo.Text = ""
        TxtCodigoArticulo.Focus()
    End Sub

    Private Sub TxtCodigoArticulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodigoArticulo.LostFocus
        DatosArticulo()
    End Sub

    ''' <summary>
    ''' Adds the article on screen as a new detail line after four checks, in this order: a code is
    ''' given, it is not in the temporary table, it is not in the detail table, and enough quantity
    ''' is available.
    ''' </summary>
    Private Sub cmdAgregaaArt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAgregaaArt.Click
        On Error GoTo L0
        Dim iCantDisponible As Integer

        If TxtCodigoArticulo.Text.Trim.Length <= 0 Then
            MsgBox("Debes especificar el Articulo a Agregar", MsgBoxStyle.Exclamation, "Agregando Articulo ")
            Exit Sub
        Else
            If dtDetalleMovtosSinInvTempo.Rows.Count > 0 Then
                ' Both duplicate checks apply only when txtInventariable is above zero. An article
                ' with zero there can be added more than once.
                If dtDetalleMovtosSinInvTempo.Select("Articulo='" & TxtCodigoArticulo.Text.Trim & "'").Count > 0 And txtInventariable.Text > 0 Then
                    MsgBox("El articulo ya se encuentra en el movimiento temporal que se generara,imposible de agregar ", MsgBoxStyle.Exclamation, "Articulo duplicado")
                    Exit Sub
                End If
            End If

            If dtDetalleMovtosSinInv.Rows.Count > 0 Then
                If dtDetalleMovtosSinInv.Select("Articulo='" & TxtCodigoArticulo.Text.Trim & "'").Count > 0 And txtInventariable.Text > 0 Then
                    MsgBox("El articulo ya se encuentra en el movimiento ,imposible de agregar ", MsgBoxStyle.Exclamation, "Articulo duplicado")
                    Exit Sub
                End If
            End If

            ' Availability is asked for the company selected in the main window and the branch in
            ' cboOrigen, then converted to an integer.
            iCantDisponible = Convert.ToInt32(ValidaDisponibilidad_ArticuloSinInv(MdiPrincipal.CboEmpresas.Text.Trim, cboOrigen.Text.Trim, TxtCodigoArticulo.Text))

            If iCantDisponible <= 0 Then
                MsgBox("No hay cantidad disponible para el articulo solicitado " & TxtCodigoArticulo.Text & " ", MsgBoxStyle.Exclamation, "Articulo Sin Inventariar sin disponibilidad")
                Exit Sub
            End If

            ' The requested quantity is compared with what is available. Example: with 3
            ' available, a request of 5 is rejected, while a request of 3 passes.
            If iCantDisponible < CmbCantidad.Text Then
                MsgBox("La cantidad solicitada es Mayor a la disponible " & TxtCodigoArticulo.Text & " ", MsgBoxStyle.Exclamation, "Articulo Sin Inventariar con disponibilidad menor a la solicitada")
                Exit Sub
            End If

            ' RowTemDetalle is a form-level row variable that is reused for each add. Renglon is
            ' stored as 0 for every new line, and the quantity goes through Val, so non-numeric
            ' text becomes 0.
            RowTemDetalle = dtDetalleMovtosSinInv.NewRow
            RowTemDetalle.Item("Movimiento") = txtMovimiento.Text.Trim
            RowTemDetalle.Item("Articulo") = TxtCodigoArticulo.Text
            RowTemDetalle.Item("Descripcion") = TxtNombreArticulo.Text.Trim
            RowTemDetalle.Item("unidadOperacion") = TxtUnidadVta.Text.Trim
            RowTemDetalle.Item("cantidad") = Val(CmbCantidad.Text)
            RowTemDetalle.Item("Renglon") = 0
            dtDetalleMovtosSinInv.Rows.Add(RowTemDetalle)
            GridArti.DataSource = dtDetalleMovtosSinInv
            TotalesCotizacion()
            ' Totals are recomputed before resetArticulo so they include the row just added.
            resetArticulo()
        End If
        TxtCodigoArticulo.Focus()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub

    Private Sub cmdQuitarArt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdQuitarArt.Click
        On Error GoTo L0
        If GridArti.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevamente", MsgBoxStyle.Information, "No ahi Articulo seleccinado")
            Exit Sub
        Else
            ' Deletes the DataRow behind the selected grid row. Under DataRow rules, a row still
            ' in the Added state is removed outright, while a row already accepted stays in the
            ' table marked as Deleted.
            CType(GridArti.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
            GridArti.DataSource = dtDetalleMovtosSinInv
            TotalesCotizacion()
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error al intentar agregar articulo")
    End Sub

    Private Sub CmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub BtnBuscarArticulo_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBuscarArticulo.Click
        On Error Resume Next
        ' With On Error Resume Next, a failure in the dialog does not stop the method. The code
        ' box then takes whatever value Glb_Articulo currently holds.
        FrmSelArtSinInv.ShowDialog()
        TxtCodigoArticulo.Text = Glb_Articulo
        DatosArticulo()
    End Sub

#End Region

#Region "CONTROL DE TABS"
    Public Sub TotalesCotizacion()
        If dtDetalleMovtosSinInv.Rows.Count > 0 Then
            ' sum(cantidad) adds the units of all lines. For three lines with quantities 2, 5 and
            ' 1, the article total shows 8 and the line total shows 3.
            TxtTotArticulos.Text = FormatNumber(dtDetalleMovtosSinInv.Compute("sum(cantidad)", ""), 0)
            TxtTotRenglones.Text = FormatNumber(dtDetalleMovtosSinInv.Rows.Count, 0)
        Else
            TxtTotArticulos.Text = 0
            TxtTotRenglones.Text = 0
        End If
    End Sub

    Public Sub EnviarCotizacion(ByVal iopc As Integer)
    End Sub

    Public Sub ResetTABS()
        ' Any action code from 1 to 5 opens the capture tab. Otherwise, the consult tab opens only
        ' when AccionClientes is 0; in every other case the tab stays as it is.
        If AccionMovtosInv = 1 Or AccionMovtosInv = 2 Or AccionMovtosInv = 3 Or AccionMovtosInv = 4 Or AccionMovtosInv = 5 Then
            ' The flag must be set before SelectTab, because the Selecting handler cancels any
            ' change made while the flag is not 1.
            iSelectTab = 1
            SSTab.SelectTab(TabCaptura)
        ElseIf AccionClientes = 0 Then
            iSelectTab = 1
            SSTab.SelectTab(TabConsulta)
        End If
    End Sub

    ''' <summary>
    ''' Lets exactly one tab change through each time iSelectTab is 1, then clears the flag. Because
    ''' of this, clicks on the tab headers by the user are always cancelled.
    ''' </summary>
    Private Sub SSTab_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles SSTab.Selecting
        If iSelectTab = 1 Then
            e.Cancel = False
            iSelectTab = 0
            Exit Sub
        End If
        e.Cancel = True
    End Sub

    Private Sub BtnActualizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnActualizar.Click
        Dim iReg As Integer

        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        iReg = Grid.CurrentRow.Index
        Dim sSucursal As String
        ' The movement and branch come from the row of the current cell. The status is stored in
        ' the shared EstatusMovimientoSinInv before Actualizar runs, because Actualizar decides
        ' based on that field.
        MovimientoSinInv = Grid.Rows.Item(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        sSucursal = Grid.Rows.Item(Grid.CurrentCell.RowIndex).Cells("ColSucursal").Value.ToString
        EstatusMovimientoSinInv = DameValorMovtoSinInvAlmacen(Glb_Id_Empresa, sSucursal, MovimientoSinInv, "Estatus")
        Actualizar(MovimientoSinInv, sSucursal)
    End Sub

    Sub Actualizar(ByVal sMovto As String, ByVal sId_Sucursal As String)
        If MsgBox("Deseas Actualizar  el Movimiento de Entrada de Custodia:" & Trim(sMovto) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.No Then Exit Sub

        ' Only a movement whose status is CAPTURA, compared trimmed and case-insensitively, can be
        ' updated. The grid is refilled only when the update call returns True.
        If EstatusMovimientoSinInv.Trim.ToUpper = "CAPTURA" Then
            If SP_ActualizarMovtoSinInv(Glb_Id_Empresa, sId_Sucursal.Trim, sMovto.Trim) = True Then
                MsgBox("El Movimiento se Actualizo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus CAPTURA", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
        End If
    End Sub

    Private Sub CmdReporteResumido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdReporteResumido.Click
        GenerarReporte()
    End Sub

    Public Sub GenerarReporte()
        Dim iReg As Integer
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        iReg = Grid.CurrentRow.Index

        Dim sVariable As String
        Dim sTipoMovto As String

        sVariable = Grid.Rows.Item(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        ' The movement type is read using CurrentRow.Index, while the movement number uses
        ' CurrentCell.RowIndex. Both normally point to the same row.
        sTipoMovto = Grid.Rows(iReg).Cells("ColTipoMovimiento").Value

        NombreReporteCrystal = "rptTraspasos.rpt"
        If MsgBox("Deseas Imprimir El Reporte del " & UCase(sTipoMovto), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Generar Reporte de MOVIMIENTO : " & Trim(sVariable)) = MsgBoxResult.Yes Then

            Dim Frm As New FrmReporte
            Dim sSql As String
            Reporte.Load(GlbRutaAccesoReportes & "\" & NombreReporteCrystal)

            DatosEmpresa(MdiPrincipal.CboEmpresas.Text.Trim)
            ' Crystal formula text is a formula, not a plain value, so each string is wrapped in
            ' single quotes to make it a literal. For example, a company name ABC becomes 'ABC'.
            Reporte.DataDefinition.FormulaFields.Item("Empresa").Text = "'" & Trim(GLb_NombreEmpresa) & "'"
            Reporte.DataDefinition.FormulaFields.Item("CiudadEdoPaisEmpresa").Text = "'" & Trim(Glb_CiudadEdoPaisEmpresa) & "'"
            Reporte.DataDefinition.FormulaFields.Item("DireccionEmpresa").Text = "'" & Trim(Glb_DomicilioEmpresa) & "'"
            Reporte.DataDefinition.FormulaFields.Item("RFCEmpresa").Text = "'" & Trim(Glb_Rfc_Empresa) & "'"
            Reporte.DataDefinition.FormulaFields.Item("TelefonoEmpresa").Text = "'" & Trim(Glb_TelefonoEmpresa) & "'"

            sSql = EstableceSqlReporteMovtosAlmacen(Trim(sVariable), sTipoMovto)
            Dim oCmd As New SqlClient.SqlCommand(sSql, Glb_cnnServer)
            Dim rsMovtoInv As SqlClient.SqlDataReader = oCmd.ExecuteReader
            Try

            If rsMovtoInv.HasRows Then
                ' Each header row read overwrites the same formula fields, so if the query returns
                ' several rows, the last row's values end up in the report.
                While rsMovtoInv.Read
                    Reporte.DataDefinition.FormulaFields.Item("txtFirma").Text = "'" & "Entrada de Articulos en Custodia" & "'"
                    Reporte.DataDefinition.FormulaFields.Item("txtPiePag").Text = "'" & "Entrada " & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Sucursal").Text = "'" & Trim(rsMovtoInv.Item("Sucursal")) & "'"
                    Reporte.DataDefinition.FormulaFields.Item("TipoMovto").Text = "'" & Trim(rsMovtoInv.Item("TipoMovimiento")) & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Movimiento").Text = "'" & Trim(sVariable) & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Folio").Text = "'" & Trim(rsMovtoInv.Item("Folio")) & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Fecha").Text = "'" & Format(rsMovtoInv.Item("Fecha"), "dd/MM/yyyy") & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Estatus").Text = "'" & Trim(rsMovtoInv.Item("Estatus")) & "'"
                    Reporte.DataDefinition.FormulaFields.Item("ConceptoMovto").Text = "'" & Trim(rsMovtoInv.Item("Concepto")) & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Recibe").Text = "'" & Trim(rsMovtoInv.Item("Recibe")) & "'"
                    Reporte.DataDefinition.FormulaFields.Item("Entrega").Text = "'" & Trim(rsMovtoInv.Item("Entrega")) & "'"
                    Reporte.DataDefinition.FormulaFields.Item("id_Usuario").Text = "'" & Trim(rsMovtoInv.Item("id_Usuario")) & "'"
                End While
            End If
            Finally
            ' The Finally block closes the reader even if setting a formula throws. This matters
            ' because a SqlConnection without multiple active result sets allows only one open
            ' reader, and the detail query below runs on the same connection.
            rsMovtoInv.Close()
            End Try
            rsMovtoInv = Nothing

            ' The detail rows become the report's data source through the form-level
            ' DtMovtoSinInv, while the header values stay in the formula fields.
            DtMovtoSinInv = GeneraReporteMovtoSinInvAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Trim(sVariable))

            Reporte.SetDataSource(DtMovtoSinInv)
            Frm.Visor.ReportSource = Reporte
            Frm.WindowState = FormWindowState.Maximized
            Frm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Reads the detail lines of a movement into a new typed RptMovtosAlmacenDataTable. If any
    ''' error occurs, the reader is closed, the table is emptied and returned, and no exception
    ''' reaches the caller.
    ''' </summary>
    Public Function GeneraReporteMovtoSinInvAlmacen(ByVal Id_Empresa As String, ByVal sMovimiento As String) As DataTable
        On Error GoTo L0
        Dim sSql As String
        Dim rsMovtoInv As SqlClient.SqlDataReader
        Dim cmd As SqlClient.SqlCommand
        Dim RowTemp As DataRow
        Dim DtMovtoSinInv As DataTable

        sSql = EstableceSqlReporteMovtosAlmacenDetalle(Trim(sMovimiento))
        DtMovtoSinInv = New dsAlmacen.RptMovtosAlmacenDataTable
        cmd = New SqlClient.SqlCommand(sSql, Glb_cnnServer)
        rsMovtoInv = cmd.ExecuteReader
        DtMovtoSinInv.Rows.Clear()
        If rsMovtoInv.HasRows Then
            While rsMovtoInv.Read
                RowTemp = DtMovtoSinInv.NewRow

                RowTemp.Item("TipoMovto") = Trim(rsMovtoInv.Item("Tipo"))
                RowTemp.Item("Movimiento") = Trim(rsMovtoInv.Item("Movimiento"))
                RowTemp.Item("Articulo") = Trim(rsMovtoInv.Item("Articulo"))
                RowTemp.Item("Division") = Trim(rsMovtoInv.Item("Division"))
                RowTemp.Item("Depto") = Trim(rsMovtoInv.Item("Depto"))
                RowTemp.Item("Familia") = Trim(rsMovtoInv.Item("Familia"))
                RowTemp.Item("Descripcion") = Trim(rsMovtoInv.Item("nombre"))
                ' Quantity is stored as text with two decimals, for example 3 becomes 3.00 in the
                ' current culture's format. The column's type determines how that text is kept.
                RowTemp.Item("Cantidad") = FormatNumber(rsMovtoInv.Item("Cantidad"), 2)

                DtMovtoSinInv.Rows.Add(RowTemp)
            End While
        End If
        rsMovtoInv.Close()
        rsMovtoInv = Nothing
        ' Returning here keeps the normal path from falling into the L0 error block below.
        Return DtMovtoSinInv
L0:
        ' The reader may still be Nothing if the error happened before ExecuteReader, so it is
        ' closed only when it exists.
        If Not rsMovtoInv Is Nothing Then rsMovtoInv.Close()
        rsMovtoInv = Nothing
        DtMovtoSinInv.Rows.Clear()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( GeneraReporteMovtoSinInvAlmacen ) ")
        Return DtMovtoSinInv
    End Function

    ''' <summary>
    ''' Returns an empty string for any option and document key.
    ''' </summary>
    Public Function SqlReportes(ByVal iOpt As Integer, ByVal sCveDocumento As String) As String
        Dim sSql As String = ""


        Return sSql
    End Function
#End Region

    ''' <summary>
    ''' The same employee picker dialog fills both the Entrega and the Recibe fields. After the
    ''' dialog closes, the shared selection values are copied into the boxes; with On Error Resume
    ''' Next, a failure leaves whatever values the globals held.
    ''' </summary>
    Private Sub BtnBuscaEntrega_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBuscaEntrega.Click
        On Error Resume Next
        frmSelEmpleado.ShowDialog()
        TxtId_Entrega.Text = iId_EmpleadoSel
        TxtNomEntrega.Text = sNombreEmpleadoSel
    End Sub

    Private Sub btnBuscaRecibe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscaRecibe.Click
        On Error Resume Next
        frmSelEmpleado.ShowDialog()
        txtId_Recibe.Text = iId_EmpleadoSel
        txtNomRecibe.Text = sNombreEmpleadoSel
    End Sub

End Class
