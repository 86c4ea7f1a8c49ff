' Drives the received-transfers form: Load formats both grids, fills the branch, origin,
' destination and user combos with defaults, then builds the column schema of the detail table.
' Reset clears the header fields, totals and both detail tables. The paired enable and disable
' helpers switch the browse buttons, the accept and cancel buttons and the entry frame, and
' ActivaControles picks which entry controls open according to AccionMovtosInv and iTipoOpc.
' CrearDtDetalleArticulos must run only once per table, since adding a column name that already
' exists throws.
Partial Public Class FrmTraspasosRecibidos
    Inherits System.Windows.Forms.Form

    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents btnBuscaOC As Button

    ''' <summary>
    ''' Right-aligns amount and quantity columns and centres status and date columns; each name must
    ''' match a column already defined in the grid, or the lookup returns nothing and the call
    ''' fails.
    ''' </summary>
    Private Sub FormateaGrid()

        GridArti.Columns("Subtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Dscto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("PorcDscto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("ImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Iva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Enviada").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Recibida").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Pendiente").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        GridRecibidos.Columns("ColRImporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridRecibidos.Columns("ColRImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridRecibidos.Columns("ColRSubtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridRecibidos.Columns("ColRestatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridRecibidos.Columns("ColRFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridRecibidos.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)

    End Sub

    Public Sub CrearDtDetalleArticulos()

        RowTemDetalle = dtDetalleMovtosInv.NewRow

        ' Quantities are typed Decimal while costs and amounts are Double, so arithmetic mixing
        ' the two needs conversion.
        dtDetalleMovtosInv.Columns.Add("Renglon", GetType(System.Int32))
        dtDetalleMovtosInv.Columns.Add("Articulo", GetType(String))
        dtDetalleMovtosInv.Columns.Add("Descripcion", GetType(String))

        dtDetalleMovtosInv.Columns.Add("unidadvta", GetType(String))
        dtDetalleMovtosInv.Columns.Add("enviada", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("recibida", GetType(Decimal))
        dtDetalleMovtosInv.Columns.Add("pendiente", GetType(Decimal))

        dtDetalleMovtosInv.Columns.Add("costo", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("importe", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("iva", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("impiva", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("porcdscto", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("dscto", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("subtotal", GetType(Double))
        dtDetalleMovtosInv.Columns.Add("Movimiento", GetType(String))
    End Sub

    ''' <summary>
    ''' Prepares the form for a new entry; Rows.Clear keeps the columns, so the schema built at load
    ''' survives every reset.
    ''' </summary>
    Private Sub Reset()

        dpFecha1.Value = Pub_Muestra_Fecha(Date.Today, 0)
        TxtConcepto.Text = ""

        TxtTotArticulos.Text = 0
        TxtTotRenglones.Text = 0

        ' FormatCurrency follows the current culture, so the zero totals show that culture's
        ' currency symbol and separators.
        txtTotImporte.Text = FormatCurrency(0, 2)
        TxtTotImpIva.Text = FormatCurrency(0, 2)
        TxtTotSubTotal.Text = FormatCurrency(0, 2)

        txtFolio.Text = ""
        txtFolio1.Text = ""
        txtMovTraEnv.Text = ""
        txtMovTraRec.Text = ""

        iPlazo = 0
        iOpcEx1 = 0

        dtDetalleMovtosInv.Rows.Clear()
        dtDetalleMovtosInvTempo.Rows.Clear()

    End Sub

    Private Sub FrmTraspasosRecibidos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' UCase and Trim make the profile check ignore letter case and surrounding spaces.
        If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" Then
            VOficina.EvaluarAcciones(Me.Name, Nothing, cmdModificar, cmdConsultar, cmdEliminar)
        End If
        FormateaGrid()

        ' iOpcCbos stays 0 for the whole block of combo filling and default selections and becomes
        ' 1 only after it.
        iOpcCbos = 0

        dpFecha1.Format = DateTimePickerFormat.Custom
        DpFechaIni.Format = DateTimePickerFormat.Custom
        DpFechaFin.Format = DateTimePickerFormat.Custom

        dpFecha1.CustomFormat = "dd/MM/yyyy"
        DpFechaIni.CustomFormat = "dd/MM/yyyy"
        DpFechaFin.CustomFormat = "dd/MM/yyyy"

        dpFecha1.Value = Pub_Muestra_Fecha(Now.Date, 0)

        Call pubRellenarCboSucursalesTrapasos(cboSucursalDesConsultaR, Glb_Id_Empresa, Glb_GrupoUsuario, 1, True, "")
        Call pubRellenarCboSucursalesTrapasos(CboSucursalOriConsultaR, Glb_Id_Empresa, Glb_GrupoUsuario, 2, False, "")
        Call pubRellenarCboSucursales(cboOrigen, False, Glb_TipoSucursales_Almacen)
        Call pubRellenarCboSucursales(cboDestino, False, Glb_TipoSucursales_Almacen)

        CargaUsuarios(CboUsuarios, True, "usuario")

        ' Guarded by the item count so the assignment is skipped on an empty list.
        If CboUsuarios.Items.Count > 0 Then CboUsuarios.SelectedValue = 0

        Me.CboEstatusConsulta.SelectedIndex = 0

        If cboOrigen.Items.Count > 0 Then
            cboOrigen.SelectedIndex = 0
        End If

        ' Destination defaults to the second entry, so with a single branch it stays unselected.
        ' Origin and destination are filled from the same list, so they start on different
        ' branches.
        If cboDestino.Items.Count > 1 Then
            cboDestino.SelectedIndex = 1
        End If
        iOpcCbos = 1

        ' Load runs once per form instance, which keeps the detail columns from being added twice.
        CrearDtDetalleArticulos()
    End Sub

    Private Sub FrmTraspasosRecibidos_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Any failure while resizing, such as a height going negative on a very small window, is
        ' skipped silently.
        On Error Resume Next
        Me.SSTab.Height = (Me.Height - Me.FrameAcciones.Height) - 40
        ' Both grid heights derive from the SSTab height just set, so it must be updated first.
        ' Example: form 600, FrameAcciones 80 gives SSTab 480; with FrameConsultas 100 the
        ' received grid gets 340, and with FrameVenta 150 the article grid gets 300.
        Me.GridRecibidos.Height = (Me.SSTab.Height - Me.FrameConsultas.Height) - 40
        Me.GridArti.Height = (Me.SSTab.Height - Me.FrameVenta.Height) - 30

    End Sub

    ''' <summary>
    ''' Each enable helper has a matching disable helper that toggles exactly the same controls.
    ''' </summary>
    Private Sub ActivaAcciones()
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        cmdRefrescar.Enabled = True
        BtnExportarAExcel.Enabled = True
    End Sub

    Private Sub ActivaOpciones()
        CmdAceptar.Enabled = True
        CmdCancela.Enabled = True

    End Sub

    Private Sub DesActivaAcciones()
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
    ''' Values of AccionMovtosInv other than 1, 2 and 5 only enable the frame and leave each child
    ''' control as it was.
    ''' </summary>
    Private Sub ActivaControles()
        FrameVenta.Enabled = True

        If AccionMovtosInv = 1 Then ' Alta
            ' Alta opens only the two combos and leaves the search button and sent-movement box in
            ' their previous state.
            cboOrigen.Enabled = True
            cboDestino.Enabled = True
        ElseIf AccionMovtosInv = 2 Then ' Consulta
            ' Consulta locks the search button and the sent-movement box. Both iTipoOpc branches
            ' below set identical states.
            btnBuscaOC.Enabled = False
            txtMovTraEnv.Enabled = False
            If iTipoOpc = 1 Then 'Sin existencia
                TxtConcepto.Enabled = True
                txtComentarios.Enabled = True
                cboOrigen.Enabled = False
                cboDestino.Enabled = False
            Else ' con existencia
                TxtConcepto.Enabled = True
                txtComentarios.Enabled = True

                cboOrigen.Enabled = False
                cboDestino.Enabled = False

            End If
        ElseIf AccionMovtosInv = 5 Then 'Recepcion
            btnBuscaOC.Enabled = True
            txtMovTraEnv.Enabled = True
            TxtConcepto.Enabled = True
            txtComentarios.Enabled = True
            cboOrigen.Enabled = True
            cboDestino.Enabled = True
        End If

    End Sub

    Private Sub DesActivaControles()
        ' Disabling the frame disables every child without changing their own Enabled values, so
        ' they come back in the same state when the frame is enabled again.
        FrameVenta.Enabled = False
    End Sub

    Private Sub CmdRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub

End Class
