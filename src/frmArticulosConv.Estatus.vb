' Handles the inventory transfer form's two grids: in the article grid, editing the received
' quantity clamps it to what was sent and recomputes the pending, amount, VAT and subtotal cells.
' Rows added to that grid get their received cell unlocked or locked depending on AccionMovtosInv
' and iTipoOpc. In the movement grid, the un-update button first stores the movement's status in
' the shared EstatusMovimientoInv and then calls DesActualizar, which reads that value, so the two
' must run in that order. Other handlers open an accounting policy for viewing, move a movement
' from CAPTURA to ENPROCESO and refill the destination branch list; after a successful change the
' grid is reloaded through RellenaGrid.
Partial Public Class frmArticulosConv
    Inherits System.Windows.Forms.Form


    Private Sub GridArti_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridArti.CellEndEdit
        'Si la columna es de cantidad (pieza) recibida
        Dim Recibida As Integer = 0, Enviada As Integer = 0
        Dim pzas As Integer = 0
        On Error GoTo ErrorCant
        ' Both operands of And are evaluated; edits in any column other than Recibida fall through
        ' to Exit Sub with nothing changed.
        If GridArti.Rows.Count > 0 And GridArti.Columns(e.ColumnIndex).Name.ToUpper = "RECIBIDA" Then

            'Si el valor escrito no es numerico
            If IsDBNull(GridArti.Rows(e.RowIndex).Cells("Recibida").Value) Or Not IsNumeric(GridArti.Rows(e.RowIndex).Cells("Recibida").Value) Then

                'Asigne un 0 a la  columna cantidad
                GridArti.Rows(e.RowIndex).Cells("Recibida").Value = 0
            End If

            'Y ahora valido que solo puedan capturar un máximo igual al numero pedido
            Recibida = GridArti.Rows(e.RowIndex).Cells("Recibida").Value
            ' The sent quantity is the upper bound for what can be received.
            Enviada = GridArti.Rows(e.RowIndex).Cells("Enviada").Value

            ' Clamps the received quantity to the range 0 to Enviada: with 10 sent, typing 12
            ' leaves 10 and typing -3 leaves 0.
            If Recibida > Enviada Then
                Recibida = Enviada
            End If

            If Recibida < 0 Then
                Recibida = 0
            End If

            ' The clamped value is written back so the grid shows the corrected quantity.
            GridArti.Rows(e.RowIndex).Cells("Recibida").Value = Recibida


            'Y entonces calculo el importe proporcional y el imp-iva proporcional
            Dim CostoU As Decimal = Val(GridArti.Rows(e.RowIndex).Cells("CostoUnitario").Value)
            Dim CantRec As Decimal = Val(Recibida)
            Dim iVArt As Decimal = Val(GridArti.Rows(e.RowIndex).Cells("Iva").Value)
            Dim dImporte As Decimal = CostoU * CantRec
            ' Example: cost 12.5, 3 received, Iva 16 gives amount 37.5, VAT 6 and subtotal 43.5.
            Dim iva As Decimal = dImporte * (iVArt / 100)
            Dim Subtotal As Decimal = dImporte + iva
            ' Each figure is rounded to two decimals only after the subtotal is computed from the
            ' unrounded values, so the subtotal can differ by a cent from the rounded amount plus
            ' the rounded VAT.
            dImporte = CDec(FormatNumber(dImporte, 2))
            iva = CDec(FormatNumber(iva, 2))
            Subtotal = CDec(FormatNumber(Subtotal, 2))
            ' Pending is sent minus received, e.g. 10 sent and 7 received leave 3.
            pzas = Enviada - Recibida
            GridArti.Rows(e.RowIndex).Cells("Pendiente").Value = pzas
            GridArti.Rows(e.RowIndex).Cells("Importe").Value = dImporte
            GridArti.Rows(e.RowIndex).Cells("ImpIva").Value = iva
            GridArti.Rows(e.RowIndex).Cells("Subtotal").Value = Subtotal

        End If
        ' Keeps the normal path from falling into the error handler.
        Exit Sub


        'Si marca algun error
ErrorCant:
        ' On any runtime error, such as an Enviada value that cannot convert to Integer, the row
        ' keeps whatever cells were already written before the failure.
        MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error al Capturar Cantidad Recibida")
    End Sub

    ''' <summary>
    ''' Visits every row in the added block, from e.RowIndex to e.RowIndex + e.RowCount - 1.
    ''' </summary>
    Private Sub GridArti_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles GridArti.RowsAdded
        For iRow As Integer = e.RowIndex To e.RowIndex + e.RowCount - 1
            ' Received quantity is editable only when AccionMovtosInv is 5, or when it is 2 and
            ' iTipoOpc is 2; light yellow marks the editable cell.
            If AccionMovtosInv = 5 Or (AccionMovtosInv = 2 And iTipoOpc = 2) Then
                ' Setting CurrentCell moves the selection, so the last added row's Recibida cell
                ' ends up current.
                GridArti.CurrentCell = GridArti.Rows(iRow).Cells("Recibida")
                GridArti.CurrentCell.ReadOnly = False
                GridArti.Rows(iRow).Cells("Recibida").Style.BackColor = Color.LightYellow
            Else
                GridArti.CurrentCell = GridArti.Rows(iRow).Cells("Recibida")
                GridArti.CurrentCell.ReadOnly = True
                GridArti.Rows(iRow).Cells("Recibida").Style.BackColor = Color.White
            End If
        Next
    End Sub

    Private Sub btnDesactualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDesactualizar.Click
        Dim iRenglon As Integer
        Dim Id_Sucursal As String = ""
        Dim movto As String = ""
        Dim Tipo_movtoAlmacen As String = ""

        ' OrElse stops the check before the row is read when nothing is selected.
        If Grid.Rows.Count < 1 OrElse Grid.CurrentRow Is Nothing Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        iRenglon = Grid.CurrentRow.Index

        ' A TS row takes its movement, branch and type from the origin columns, a TE row from the
        ' destination ones; any other value leaves the three variables at their initial values.
        If (Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColES").Value.ToString.Trim.ToUpper = "TS") Then
            movto = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
            Id_Sucursal = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursalOri").Value.ToString
            Tipo_movtoAlmacen = Grid.Rows(iRenglon).Cells("ColTipoMovimiento").Value

        ElseIf (Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColES").Value.ToString.Trim.ToUpper = "TE") Then
            movto = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento1").Value.ToString
            Id_Sucursal = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursalDes").Value.ToString
            Tipo_movtoAlmacen = Grid.Rows(iRenglon).Cells("ColTipoMovimiento1").Value

        End If

        ' Must run before DesActualizar, which decides from EstatusMovimientoInv.
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Id_Sucursal, movto, "Estatus")

        DesActualizar(Tipo_movtoAlmacen, movto, Id_Sucursal)

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then calls the stored procedure only when the stored status is
    ''' ACTUALIZAD (trimmed, any case); a False result shows nothing here and skips the reload.
    ''' </summary>
    Sub DesActualizar(ByVal sTipo As String, ByVal sMovto As String, ByVal sId_Sucursal As String)
        Dim msingreso As MsgBoxResult
        '1.-Pregunta si desea desActualizar
        msingreso = MsgBox("Deseas Desctualizar el Movimiento : " & Trim(sTipo.ToUpper) & "-" & Trim(sMovto) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar")

        If msingreso = MsgBoxResult.No Then
            Exit Sub
        End If

        If EstatusMovimientoInv.Trim.ToUpper = "ACTUALIZAD" Then

            If SP_DesactualizarMovtoInvent(MdiPrincipal.CboEmpresas.Text.Trim, sId_Sucursal.Trim, sMovto.Trim) = True Then
                MsgBox("El Movimiento se Desactualizo satisfactoriamente ", MsgBoxStyle.Exclamation, "Atencion")
                'Despues DesActualice, vuelvo a recarga los datos para visualizar las modificaciones
                Call RellenaGrid()
            End If
        Else
            MsgBox("El Movimiento no cuenta con un estatus ACTUALIZAD", MsgBoxStyle.Exclamation, "Estatus Incorrecto")
        End If
    End Sub

    Private Sub GridArti_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridArti.CellContentClick

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

        Dim iRenglon As Integer
        iRenglon = e.RowIndex

        ' A negative row index is a header click and is ignored.
        If iRenglon >= 0 Then
            If (Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLPOLIZA") Or (Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLCPOLIZA") Then
                Dim iPoliza As String

                If Grid.Columns(e.ColumnIndex).Name.ToUpper.Trim = "COLPOLIZA" Then
                    iPoliza = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColPoliza").Value.ToString)
                Else
                    iPoliza = Trim(Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColCPoliza").Value.ToString)

                End If

                ' A row without a policy number opens nothing.
                If Trim(iPoliza) = "" Then Exit Sub

                frmVerCtbPoliza.CmbEmpresa.Text = Glb_Id_Empresa
                frmVerCtbPoliza.TxtPoliza.Text = iPoliza
                ' Opens the policy modally in CONSULTA mode for the global company, then closes
                ' and releases the form.
                frmVerCtbPoliza.TxtAccion.Text = "CONSULTA"
                frmVerCtbPoliza.ShowDialog()
                frmVerCtbPoliza.Close()
                frmVerCtbPoliza = Nothing

            End If

        End If

    End Sub

    Private Sub CmbCantidad_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCantidad.SelectedIndexChanged

    End Sub

    Private Sub CmbCantidad_StyleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCantidad.StyleChanged

    End Sub

    ''' <summary>
    ''' The grid is reloaded whatever EnviarENPROCESO did.
    ''' </summary>
    Private Sub CmdProdducion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdProdducion.Click
        EnviarENPROCESO()
        RellenaGrid()
    End Sub

    ''' <summary>
    ''' Sets the selected movement to ENPROCESO; errors are shown in a message box instead of being
    ''' raised.
    ''' </summary>
    Private Function EnviarENPROCESO() As String
        On Error GoTo ErrorTraerDatos
        Dim iRenglon As Integer = Grid.CurrentRow.Index

        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Function
        End If

        'Fijo la variable interna Movimiento Inventario
        Dim sMovtoInv As String = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString
        Dim sEstatusInv As String = Grid.Rows(iRenglon).Cells("ColEstatus").Value

        ' Stops with a message when the grid already shows ENPROCESO.
        If (UCase(Trim(sEstatusInv)) = "ENPROCESO") Then
            MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " ya se encuentra en estatus ENPROCESO.", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Function
        End If

        ' Only a row still in CAPTURA is changed, so movements in any other status keep it; the
        ' movement number goes in as a parameter.
        Dim mySql As String = "  update MovtosInvent set estatus = 'ENPROCESO' where movimiento = @movimiento and estatus = 'CAPTURA'"
        Dim cmdEnProceso As New SqlClient.SqlCommand(mySql, Glb_cnnServer)
        cmdEnProceso.Parameters.AddWithValue("@movimiento", sMovtoInv)
        Dim RecAfe As Integer
        RecAfe = cmdEnProceso.ExecuteNonQuery

        Exit Function
ErrorTraerDatos:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error al Actualizar el estatus ENPROCESO")

    End Function


    Private Sub cboOrigen_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOrigen.LostFocus
        ' Runs on every focus loss of cboOrigen, so the destination list is rebuilt each time the
        ' origin changes.
        If (iOpcCbos = 1) Then
            'Para que me rellene el cbo de Sucursales para TramInterface con las Sucursales que no sean la sucursal sel. en cboOrigen
            'Debido a que el cboDestino se rellenará con el cboNomSucursal ya que es tramInterface
            pubRellenarCboSucursales_MP_PT(cboDestino, Glb_Id_Empresa, Glb_GrupoUsuario, 11, Trim(cboOrigen.Text), "", False)
        End If
    End Sub

End Class
