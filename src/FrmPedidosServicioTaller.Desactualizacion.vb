' Lets a user reverse the "updated" status of the workshop service order selected in GridPedidos,
' and handles the accept button and the client filter boxes. DesActualiza copies the selected row
' into the shared fields sPedido, TipoPedido, sEmpresa, Fila and Columna. It then runs a fixed
' chain of gates: current status, invoiced articles, supervisor dialog, yes/no confirmation and a
' typed reason. Only after all of them pass does it call sp_DesactualizaPedidosTaller and repaint
' the saved grid row. The dialogs return their results through globals such as Supervisor,
' Glb_IdCliente and Glb_NombreCliente, which the handlers read right after each dialog closes.
Partial Public Class FrmPedidosServicioTaller
    Inherits System.Windows.Forms.Form

    Private Sub DesActualiza()
        ' Any runtime error in the steps below jumps to Error_Renamed, which restores the cursor
        ' and shows the error text.
        On Error GoTo Error_Renamed

        If GridPedidos.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        AccionPedidos = 7

        sPedido = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("ColPedido").Value.ToString)
        TipoPedido = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("ColTipo").Value.ToString)
        sEmpresa = Trim(GridPedidos.Rows(GridPedidos.CurrentCell.RowIndex).Cells("Empresa").Value.ToString)

        ' The row index is kept so the same grid row can be updated at the end, after Reset has
        ' run.
        Fila = GridPedidos.CurrentCell.RowIndex
        Columna = GridPedidos.CurrentCell.ColumnIndex

        ' The trimmed, upper-cased status must equal "ACTUALIZAD" exactly, so any other value,
        ' including an empty one, stops here.
        If Trim(DameValorPedidoTaller(sPedido, "ESTATUS")).ToUpper <> "ACTUALIZAD" Then
            Reset()

            MsgBox("El Pedido De Taller de Servicio Seleccionado : " & sPedido & " No Presenta un Estatus de Actualizado, no es Posible DesActualizarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If

        ' An order with invoiced articles is never reversed, even by a supervisor.
        If ArticulosFacturados(sPedido) = True Then
            MsgBox("Imposible DesActualizar Pedido de Taller de Servicio , Ya existen articulos facturados ", MsgBoxStyle.Exclamation, "Articulos Facturados")
            Exit Sub
        End If

        DesActivaControles()
        ' These Glb_Reg_ values name the permission, table and form, and they are passed unchanged
        ' to the stored procedure call below.
        Glb_Reg_TipoPermiso = "DESACTUALIZA_PEDIDOTALLER"
        Glb_Reg_Tabla = "PedidosTaller"
        Glb_Reg_Forma = Me.Name
        Me.Text = My.Application.Info.ProductName & "(DesActualizar Pedido De Taller de Servicio : " & Trim(sPedido) & " )"

        frmSupervisor.txtPermisoAutorizacion.Text = Glb_Reg_TipoPermiso
        frmSupervisor.ShowDialog()

        ' Only the value "SI" lets the reversal go on, and it is set back to "NO" so the next
        ' operation has to be authorised again.
        If Supervisor <> "SI" Then
            MsgBox("No Tienes Permiso de Realizar Esta Operacion ( Modificar Registro ) ", MsgBoxStyle.Critical, "Permiso Denegado")
            Exit Sub
        Else
            Supervisor = "NO"
        End If

        If MsgBox("Deseas DesActualizar El Pedido : " & Trim(sPedido), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "DesActualizar Pedido") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' InputBox returns an empty string on Cancel, so cancelling and a blank reason both end
        ' the operation.
        Glb_Reg_Razon = InputBox("Razon de Desactualizacion de Pedido:", "Desactuzalicion de Pedido Taller")

        If Glb_Reg_Razon.Trim.Length = 0 Then
            MsgBox("La operacion solicitada ha sido cancelada ", MsgBoxStyle.Information, "Solicitud de Traslado")
            Exit Sub
        Else
            ' Reasons longer than 300 characters after trimming are rejected, not cut short.
            If Glb_Reg_Razon.Trim.Length > 300 Then
                MsgBox("La descripcion es demasiado extensa,operacion  cancelada ", MsgBoxStyle.Information, "Solicitud de Traslado")
                Exit Sub
            End If
        End If

        If sp_DesactualizaPedidosTaller(sPedido, Glb_Reg_TipoPermiso, Glb_Reg_Supervisor, Glb_Reg_Razon, Glb_Reg_Tabla, Glb_Reg_Forma) = True Then
            MsgBox("El Pedido " & "'" & Trim(sPedido) & "'" & " del Servicio " & "'" & Trim(TxtServicioTaller.Text) & "'" & " Se ha DesActualizado ", MsgBoxStyle.Information, "Proceso de DesActualización")
            Reset()
            DesActivaOpciones()
            ' When the refresh flag is True, the saved row Fila gets the new status (an empty
            ' string when it is Nothing) and is painted light green.
            If RefrescaEstatusPedidoNew = True Then
                GridPedidos.Rows(Fila).Cells("Estatus").Value = If(EstatusPedidoNew, "")
                GridPedidos.Rows(Fila).DefaultCellStyle.BackColor = Color.LightGreen
            End If

        Else
            MsgBox("Erro al intentar Desactualizar el Pedido " & "'" & Trim(sPedido) & "'" & " del Servicio " & "'" & Trim(TxtServicioTaller.Text) & "'" & " ", MsgBoxStyle.Information, "Error sp_DesactualizaPedidosTaller")
            Exit Sub
        End If

        Exit Sub

Error_Renamed:
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( sp_DesactualizaPedidosTaller)")
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAceptar.Click

        ' Changes are saved only while the order status is "CAPTURA". In any other status the form
        ' just resets. If the save returns False, nothing is reset.
        If DameValorPedidoTaller(sPedido, "Estatus").Trim.ToUpper = "CAPTURA" Then
            If ModificaArticulosEntregados(sPedido) = True Then
                MsgBox("Los Datos han sido Modificados Satisfactoriamente ", MsgBoxStyle.Information, "Atencion")

                Reset()
                ResetTABS(2)
                ActivaAcciones()
                DesActivaOpciones()
                DesActivaControles()

            End If
        Else
            Reset()
            ResetTABS(2)
            ActivaAcciones()
            DesActivaOpciones()
            DesActivaControles()
        End If

    End Sub

    Private Sub cmdBuscaClienteFiltro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscaClienteFiltro.Click
        On Error Resume Next

        ' The client picker returns its choice in Glb_IdCliente and Glb_NombreCliente. On Error
        ' Resume Next lets a failure here pass silently.
        frmSelCliente.ShowDialog()
        txtId_ClienteFiltro.Text = Glb_IdCliente
        txtClienteFiltro.Text = Glb_NombreCliente

        CmdRefrescar.Focus()
    End Sub

    Private Sub txtId_ClienteFiltro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtId_ClienteFiltro.LostFocus
        On Error Resume Next

        ' A blank id clears both boxes. Otherwise the client lookup fills Glb_NombreCliente, which
        ' is then shown as the name.
        If txtId_ClienteFiltro.Text.Trim.Length <= 0 Then
            txtId_ClienteFiltro.Text = ""
            txtClienteFiltro.Text = ""

        Else

            CLI_SP_TraerDatosxCliente(Trim(txtId_ClienteFiltro.Text))
            txtClienteFiltro.Text = Glb_NombreCliente

        End If

    End Sub

    Private Sub GridArti_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridArti.CellContentClick

    End Sub
End Class
