' Drives the fuel-request screen, which has a list tab and a capture tab. On load it fills the
' combos, sets the filter dates to the current month, shows buttons according to the user's
' permissions and loads the grid. The New, Modify and Delete buttons set the shared Accion code
' (1, 2 or 4); CmdAceptar later hands that code to RedireccionAccion. pedidoSeleccionado and
' estatusSeleccionado carry the grid selection through each Limpiar reset. The file pickers store
' the chosen path in rutaXMLIMAGE and its kind in tipeFile, where later saving code reads them.
Partial Public Class FrmGasolinas
    Inherits System.Windows.Forms.Form

    Private WithEvents btnCambiaKilometraje As Button
    Private WithEvents btn_AsignarCarga As Windows.Forms.Button

    Dim esMidaza As Boolean

    Private Sub FrmGasolinas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Read once at load; when set, the two reconciliation tab captions are replaced, and the
        ' second caption is left blank.
        esMidaza = _classLog.ConsultarValidacion("Es Midaza")

        If esMidaza Then
            tab_Conciliar.TabPages(0).Text = "ARY"
            tab_Conciliar.TabPages(1).Text = ""
        End If

        _consActivos.LlenaProvedores(cmb_provedor)
        _consActivos.LlenaSucursal(cmb_sucursalnew, Glb_Id_Empresa)

        _consActivos.LlenaProvedoresTodos(cmb_provedoresIni)
        _consActivos.LlenaSucursalTodas(cmb_SucursalIni, Glb_Id_Empresa)

        cmb_Estatus.SelectedIndex = 0

        'Llena los DTP
        Dim fechaActual As Date = Date.Now
        ' The range covers the whole current month: adding one month to day 1 gives day 1 of the
        ' next month, and subtracting a day steps back to the last day. For example, any day of
        ' February in a leap year gives the 1st to the 29th.
        Dim inicioMes As Date = New DateTime(fechaActual.Year, fechaActual.Month, 1)
        Dim finMes As Date = inicioMes.AddMonths(1).AddDays(-1)

        dtpInicio.Value = inicioMes
        dtpFin.Value = finMes

        'Valida permiso para cambiar kilometraje
        If ChecaPermisoDeUsuario(Glb_Usuario, "CAMBIAR_KILOMETRAJE") = True Then
            btnCambiaKilometraje.Visible = True
        Else
            btnCambiaKilometraje.Visible = False
        End If

        'Valida permiso para dar de alta cargas de gasolina por multi emisión
        If ChecaPermisoDeUsuario(Glb_Usuario, "CARGA_PORTAL_GAS") = True Then
            btn_AsignarCarga.Visible = True
        Else
            btn_AsignarCarga.Visible = False
        End If

        '-->Agregar al grid un boton para eliminar
        Dim NuevoBoton As New DataGridViewButtonColumn
        NuevoBoton.HeaderText = "Acción"
        NuevoBoton.Text = "Botón"
        NuevoBoton.UseColumnTextForButtonValue = True
        ' The button column is inserted at position 0, before the first grid load, so it appears
        ' as the leftmost column.
        Me.dgv_terrenos.Columns.Insert(0, NuevoBoton)

        inicio = True
        consultaGrid()

        'Crear DataTable para los detalles del pedido
        CrearDtDetalleArticulos()

        'Agrega al DGV_detalle las columnas para la ruta del odómetro.
        DGV_Detalle.Columns.Add("ColRutaOdometro", "Ruta Odómetro")
        ' These hidden columns let each detail row carry its odometer file paths without showing
        ' them to the user.
        DGV_Detalle.Columns("ColRutaOdometro").Visible = False
        DGV_Detalle.Columns.Add("ColRutaLocalOdo", "Ruta Local Odo")
        DGV_Detalle.Columns("ColRutaLocalOdo").Visible = False

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim frm As New FrmModalEmpleado
        frm.ShowDialog()

        ' An id of "-1" means the modal closed without a choice, so the name filter is cleared.
        If frm.id_empl <> "-1" Then
            Me.txt_T1_nombre.Text = frm.id_nomEmpl
        Else
            Me.txt_T1_nombre.Text = ""
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim frm As New FrmVehiculoEmpleado
        frm.ShowDialog()

        If frm.Id_Responsable <> "-1" Then
            Me.txt_NomVehiculoIni.Text = frm.Nombre_Vehiculo
        Else
            Me.txt_NomVehiculoIni.Text = ""
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Dim frm As New FrmModalEmpleado
        frm.ShowDialog()
    End Sub

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Limpiar()
        'Cambio de Pestaña
        tab_general.SelectedIndex = 1
        pnl_T2_Base.Enabled = True
        DesactivaAcciones()
        Accion = 1 'Para que sepa que acción va a hacer
        tab_Conciliar.Visible = False

        pnl_superior.Enabled = True
        cmb_sucursalnew.Enabled = True
        pnl_middleLeft.Enabled = True
        tab_Conciliar.Enabled = True
        btn_sel_odometro.Enabled = True

    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click

        ' The selection is copied before Limpiar and written back afterwards, so the chosen
        ' request survives the form reset.
        Dim pedido As String = pedidoSeleccionado
        Dim stat As String = estatusSeleccionado

        If pedido = "" Then
            MsgBox("Seleccione un pedido para modificar")
            Exit Sub
        End If

        Limpiar()

        pedidoSeleccionado = pedido
        estatusSeleccionado = stat

        ' Finalized requests stop here, after the form has already been cleared.
        If estatusSeleccionado = "FINALIZADO" Then
            MsgBox("El pedido se encuentra finalizado, imposible modificar.")
            Exit Sub
        End If

        Accion = 2

        ' The capture tab is shown only if ModificarPedidoCaptura reports success; otherwise the
        ' list stays as it is.
        If ModificarPedidoCaptura() Then

            pnl_superior.Enabled = False
            cmb_sucursalnew.Enabled = False

            'Cambio de Pestaña
            tab_general.SelectedIndex = 1
            pnl_T2_Base.Enabled = True
            DesactivaAcciones()
            pnl_middleLeft.Enabled = True

            ' The status decides the reconciliation tab. "FINALIZAR" opens it and locks the
            ' request data, except litres and provider when the user holds those permissions. Any
            ' other status hides it.
            Select Case stat.Trim.ToUpper
                Case "FINALIZAR"
                    'Se cambia a estatus de finalizado.
                    tab_Conciliar.Enabled = True
                    tab_Conciliar.Visible = True

                    Dim permiteLitros As Boolean = ChecaPermisoDeUsuario(Glb_Usuario, "MODIFICAR_LITROS_GAS")
                    Dim permiteProveedor As Boolean = ChecaPermisoDeUsuario(Glb_Usuario, "MODIFICAR_PROVEEDOR_GAS")

                    'Bloqueamos el tab de datos para evitar modificaciones posteriores.
                    BloqueaDatosSolicitud(permiteLitros, permiteProveedor)
                    btn_sel_odometro.Enabled = False
                    btn_ver_odometro.Enabled = True

                Case "FINALIZADO"
                    'Mostramos la pantalla de confirmación de pedido y de detalles de factura.
                    tab_Conciliar.Enabled = False
                    tab_Conciliar.Visible = True

                Case Else
                    tab_Conciliar.Enabled = False
                    tab_Conciliar.Visible = False

            End Select

            ' When the provider is "SI VALE", page 1 of the reconciliation tab is selected; any
            ' other provider gets page 0.
            If tab_Conciliar.Visible = True Then
                If cmb_provedor.Text.Trim.ToUpper = "SI VALE" Then
                    tab_Conciliar.SelectedIndex = 1
                Else
                    tab_Conciliar.SelectedIndex = 0
                End If
            End If

        End If

    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click

        Dim pedido As String = pedidoSeleccionado
        Dim stat As String = estatusSeleccionado

        Limpiar()

        pedidoSeleccionado = pedido
        estatusSeleccionado = stat

        Accion = 4

        ' This check comes after Limpiar and Accion = 4, so an empty selection still leaves the
        ' form reset.
        If pedidoSeleccionado = "" Then
            MsgBox("Seleccione un pedido para modificar")
            Exit Sub
        End If

        ' Requests that are not finalized are cancelled with code "4". Finalized ones are returned
        ' to confirmed with code "5". Both calls pass zeros and Nothing for the data fields, and
        ' the grid reloads only when the call succeeds.
        If estatusSeleccionado <> "FINALIZADO" Then
            If MessageBox.Show("¿Realmente desea cancelar el pedido: " & pedidoSeleccionado & "?", "Confirmar", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                If _absActivos.ABC_solGAsolinas("0", "0", "0", pedidoSeleccionado, "COMBUSTIBLE", Date.Now, "0", "0", 0, 0, 0, 0, 0, Nothing, "4", 0, 0, 0, "") Then
                    consultaGrid()
                End If
            End If
        Else
            If MessageBox.Show("¿Realmente desea regresar el pedido: " & pedidoSeleccionado & " al estatus 'Confirmado'?", "Confirmar", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                If _absActivos.ABC_solGAsolinas("0", "0", "0", pedidoSeleccionado, "COMBUSTIBLE", Date.Now, "0", "0", 0, 0, 0, 0, 0, Nothing, "5", 0, 0, 0, "") Then
                    consultaGrid()
                End If
            End If
        End If

    End Sub

    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click

        ' A new request cannot be saved until an odometer image has been uploaded and its URL
        ' stored in urlAzureOdometroFinal.
        If Accion = 1 Then
            'Validar que este el odómetro.
            If String.IsNullOrEmpty(urlAzureOdometroFinal) Then
                MsgBox("Es necesario adjuntar la imagen del Odómetro para poder guardar.", MsgBoxStyle.Exclamation, "Falta Imagen")
                btn_sel_odometro.Focus()
                Exit Sub
            End If
        End If

        ' Only the modify path leaves the reconciliation tab visible, so any save made while it
        ' shows is treated as a modification.
        If tab_Conciliar.Visible = True Then
            Accion = 2
        End If

        ' On success the form returns to the list tab, restores the list buttons, clears itself
        ' and reloads the grid. On failure it stays in capture mode.
        If RedireccionAccion() = True Then
            tab_general.SelectedIndex = 0
            pnl_T2_Base.Enabled = False
            ActivaAcciones()
            Limpiar()
            consultaGrid()
        End If

    End Sub

    Private Sub CmdCancela_Click(sender As Object, e As EventArgs) Handles CmdCancela.Click
        tab_general.SelectedIndex = 0
        pnl_T2_Base.Enabled = False
        ActivaAcciones()
        Limpiar()

    End Sub

    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Capture mode enables only Accept and Cancel; ActivaAcciones reverses exactly this set.
    ''' </summary>
    Private Sub DesactivaAcciones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdConsultar.Enabled = False
        cmdEliminar.Enabled = False
        CmdAceptar.Enabled = True
        CmdCancela.Enabled = True
    End Sub

    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        CmdAceptar.Enabled = False
        CmdCancela.Enabled = False
    End Sub

    ''' <summary>
    ''' pnl_middleLeft stays enabled so that the provider combo and litres box remain reachable when
    ''' permitted. Every other request field is locked.
    ''' </summary>
    Private Sub BloqueaDatosSolicitud(permiteLitros As Boolean, permiteProveedor As Boolean)

        pnl_middleLeft.Enabled = True
        cmb_sucursalnew.Enabled = False
        dtp_fechaSol.Enabled = False
        cmb_provedor.Enabled = permiteProveedor
        Chk_prestamo.Enabled = False
        btn_Prestamo.Enabled = False
        Nom_EmpleadoPrestamo.ReadOnly = True
        txt_nuevoOdometro.ReadOnly = True
        txt_Concepto.ReadOnly = True
        txt_Litros.ReadOnly = Not permiteLitros

    End Sub

    ''' <summary>
    ''' This undoes BloqueaDatosSolicitud, but leaves btn_Prestamo and pnl_middleLeft as they are.
    ''' </summary>
    Private Sub DesbloqueaDatosSolicitud()

        cmb_sucursalnew.Enabled = True
        dtp_fechaSol.Enabled = True
        cmb_provedor.Enabled = True
        Chk_prestamo.Enabled = True
        Nom_EmpleadoPrestamo.ReadOnly = False
        txt_nuevoOdometro.ReadOnly = False
        txt_Concepto.ReadOnly = False
        txt_Litros.ReadOnly = False

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btn_sel_o.Click

        Dim openFileDialog As New OpenFileDialog
        Dim openFileUbicacion As String

        ' The dialog offers two filter groups: PDF, or the three image extensions.
        openFileDialog.Filter = "PDF (*.pdf)|*.pdf;|IMAGEN (*.jpg; *.jpeg; *.png)|*.jpg;*.jpeg;*.png;"

        If openFileDialog.ShowDialog() = DialogResult.OK Then

            openFileUbicacion = openFileDialog.FileName
            txt_oxxoT.Text = openFileDialog.SafeFileName

            ' Extensions are compared without regard to case. A file with any other extension
            ' still shows its name in the box but leaves tipeFile and rutaXMLIMAGE unchanged.
            If openFileUbicacion.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                tipeFile = "PDF"

                rutaXMLIMAGE = openFileUbicacion
            ElseIf openFileUbicacion.EndsWith(".jpg", StringComparison.OrdinalIgnoreCase) OrElse
        openFileUbicacion.EndsWith(".jpeg", StringComparison.OrdinalIgnoreCase) OrElse
        openFileUbicacion.EndsWith(".png", StringComparison.OrdinalIgnoreCase) Then
                tipeFile = "IMAGE"

                rutaXMLIMAGE = openFileUbicacion
            End If

        End If


    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles btn_sel_s.Click

        ' The dialog opens in the user's personal documents folder.
        Dim rutalocal As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)

        Dim dlg As New OpenFileDialog
        dlg.InitialDirectory = rutalocal
        dlg.Title = "Abrir XML desde..."
        dlg.Filter = "Archivo XML (*.xml)|*.xml|All Files (*.*)|*.*"

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The "All Files" filter lets any file be picked, but only a .xml extension is
            ' accepted; anything else is ignored without a message.
            If System.IO.Path.GetExtension(dlg.FileName).ToLower() = ".xml" Then
                rutaXMLIMAGE = dlg.FileName
                txt_sivaleT.Text = dlg.SafeFileName
                tipeFile = "XML"
            End If

        End If

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles btn_Prestamo.Click

        Dim frm As New FrmModalEmpleado
        frm.ShowDialog()

        ' On cancel only the loan employee id is cleared; the name box keeps its earlier text.
        If frm.id_empl <> "-1" Then
            Me.Nom_EmpleadoPrestamo.Text = frm.id_nomEmpl
            id_EmpleadoPrestamos = frm.id_empl
        Else
            id_EmpleadoPrestamos = ""
        End If

    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

        Dim frm As New FrmVehiculoEmpleado
        frm.ShowDialog()

        ' A chosen vehicle fills responsible person, previous odometer, vehicle name and plates,
        ' and stores both ids for saving. A cancelled choice clears all six values.
        If frm.Id_Responsable <> "-1" Then
            Me.txt_Responsable.Text = frm.Nom_Responsable
            Me.txt_Odometro.Text = frm.Odometro_Ant
            Me.txt_Vehiculo.Text = frm.Nombre_Vehiculo
            Me.txt_placas.Text = frm.Placas
            id_vehiculo = frm.Id_Vehiculo
            id_Empleado = frm.Id_Responsable
        Else
            Me.txt_Responsable.Clear()
            Me.txt_Odometro.Clear()
            Me.txt_Vehiculo.Clear()
            Me.txt_placas.Clear()
            id_vehiculo = ""
            id_Empleado = ""
        End If


    End Sub

End Class
