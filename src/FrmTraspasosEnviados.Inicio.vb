' Sets up and drives a form that lists sent documents and edits one document's header and item
' lines, with separate origin and destination branch selectors. The Load handler applies an
' optional permission check, formats both grids and the date pickers, and fills the branch combos.
' It finishes by building the columns of the item detail table. Reset and resetArticulo clear the
' entry fields, and the Activa/DesActiva methods enable or lock buttons and input frames. Those
' methods read shared state: AccionMovtosInv, iTipoOpc and the iOpcCbos flag.
Imports System.Data.SqlClient
Partial Public Class FrmTraspasosEnviados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses, such as the one on CmdRefrescar_Click, can bind
    ''' to these buttons' events.
    ''' </summary>
    Private WithEvents cmdRefrescar As System.Windows.Forms.Button
    Private WithEvents cmdModificar As System.Windows.Forms.Button
    Private WithEvents cmdNuevo As System.Windows.Forms.Button
    Private WithEvents CmdCancela As System.Windows.Forms.Button
    Private WithEvents CmdAceptar As System.Windows.Forms.Button
    Private WithEvents cmdEliminar As System.Windows.Forms.Button
    Private WithEvents cmdConsultar As System.Windows.Forms.Button

    ''' <summary>
    ''' Columns are looked up by name, so renaming a column in either grid makes this method fail
    ''' when the form loads.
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

        GridEnviados.Columns("ColEImporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridEnviados.Columns("ColEImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridEnviados.Columns("ColESubtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridEnviados.Columns("ColEestatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEnviados.Columns("ColEFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' The font is set only on GridEnviados; GridArti keeps its own default style.
        GridEnviados.DefaultCellStyle.Font = New Font("Arial", 8.25, Drawing.FontStyle.Regular)

    End Sub

    ''' <summary>
    ''' Defines the item-line schema: quantities (enviada, recibida, pendiente) as Decimal and money
    ''' amounts as Double. Adding a column name that already exists raises an exception, so this
    ''' must run once per table instance; Load calls it as its final step.
    ''' </summary>
    Public Sub CrearDtDetalleArticulos()
        RowTemDetalle = dtDetalleMovtosInv.NewRow
        dtDetalleMovtosInv.Columns.Add("Renglon", GetType(Int32))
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
    ''' Clears the header, the totals and the rows of both detail tables, keeping their columns. It
    ''' then calls resetArticulo.
    ''' </summary>
    Private Sub Reset()
        DpFecha.Value = Pub_Muestra_Fecha(Now.Date, 0)
        TxtConcepto.Text = ""
        txtComentarios.Text = ""
        ' resetArticulo runs last and sets TxtSubTotal, TxtImpIva and TxtImporte to empty text, so
        ' these three zero values do not remain.
        TxtSubTotal.Text = FormatCurrency(0, 2)
        TxtImpIva.Text = FormatCurrency(0, 2)
        TxtImporte.Text = FormatCurrency(0, 2)

        ' The integer 0 is implicitly converted, so the text becomes "0".
        TxtTotArticulos.Text = 0
        TxtTotRenglones.Text = 0
        txtTotImporte.Text = FormatCurrency(0, 2)
        TxtTotImpIva.Text = FormatCurrency(0, 2)
        TxtTotSubTotal.Text = FormatCurrency(0, 2)
        txtFolio.Text = ""
        txtFolio1.Text = ""
        txtMovimiento.Text = ""
        txtMovimiento1.Text = ""
        iPlazo = 0
        iOpcEx1 = 0

        dtDetalleMovtosInv.Rows.Clear()
        dtDetalleMovtosInvTempo.Rows.Clear()

        resetArticulo()
    End Sub

    ''' <summary>
    ''' Clears the single-item entry fields. The quantity combo defaults to 1 rather than empty.
    ''' </summary>
    Public Sub resetArticulo()
        TxtCodigoArticulo.Text = ""
        CmbCantidad.Text = 1
        TxtNombreArticulo.Text = ""
        TxtUnidadVta.Text = ""
        TxtCosto.Text = ""
        TxtSubTotal.Text = ""
        CboIVA.Text = ""
        TxtImpIva.Text = ""
        txtDivision.Text = ""
        txtDepto.Text = ""
        txtFamilia.Text = ""
        TxtUnidadVta.Text = ""
        TxtImporte.Text = ""
        TxtExistencia.Text = ""
        txtPedida.Text = ""
        txtDisponible.Text = ""
    End Sub

    Private Sub FrmTraspasosEnviados_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' The permission check runs only when the trimmed, upper-cased profile equals INCLUYENTE.
        ' It receives the new, modify, consult and delete buttons.
        If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" Then EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        FormateaGrid()
        ' iOpcCbos stays 0 while the combos below are filled and selected, and becomes 1 once they
        ' are ready.
        iOpcCbos = 0

        DpFecha.Format = DateTimePickerFormat.Custom
        DpFechaIni.Format = DateTimePickerFormat.Custom
        DpFechaFin.Format = DateTimePickerFormat.Custom
        ' The "HH" specifier gives a 24-hour clock, for example 17/03/2024 15:04:05.
        DpFecha.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        DpFechaIni.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        DpFechaFin.CustomFormat = "dd/MM/yyyy HH:mm:ss"

        'Rellenar los combos de CORPORATIVO
        pubRellenarCboSucursalesTrapasos(cboSucursalDesConsultaE, Glb_Id_Empresa, Glb_GrupoUsuario, 1, True, "")
        pubRellenarCboSucursalesTrapasos(CboSucursalOriConsultaE, Glb_Id_Empresa, Glb_GrupoUsuario, 2, False, "")
        pubRellenarCboSucursales(cboOrigen, False, Glb_TipoSucursales_AlmacenTraspasos)
        pubRellenarCboSucursales(cboDestino, False, Glb_TipoSucursales_AlmacenTraspasos)

        CboEstatusConsulta.SelectedIndex = 0

        ' Setting SelectedIndex to 0 on an empty combo would throw, so the origin combo is
        ' selected only when it has items.
        If cboOrigen.Items.Count > 0 Then
            cboOrigen.SelectedIndex = 0
        End If

        ' Both combos are filled with the same arguments. Preselecting index 1 here (against index
        ' 0 for the origin) makes the default destination differ from the default origin whenever
        ' at least two entries exist.
        If cboDestino.Items.Count > 1 Then cboDestino.SelectedIndex = 1
        iOpcCbos = 1

        CrearDtDetalleArticulos()

    End Sub

    ''' <summary>
    ''' Keeps both grids inside the tab control as the form is resized, using fixed margins of 40
    ''' and 30 pixels.
    ''' </summary>
    Private Sub FrmTraspasosEnviados_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        ' Any error in the assignments below is ignored, and execution continues with the next
        ' line.
        On Error Resume Next
        SSTab.Height = Me.Height - FrameAcciones.Height - 40

        'Consulta
        GridEnviados.Height = SSTab.Height - FrameConsultas.Height - 40

        'Venta
        GridArti.Height = SSTab.Height - FrameVenta.Height - FrameArticulos.Height - 30

    End Sub

    ''' <summary>
    ''' These four methods toggle the list-level buttons (new, modify, consult, delete, refresh,
    ''' export) and the accept/cancel pair independently of each other.
    ''' </summary>
    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True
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
        cmdNuevo.Enabled = False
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
    ''' AccionMovtosInv 1 unlocks both branch combos and locks item entry. Value 2 with iTipoOpc 1
    ''' unlocks concept, comments and items but locks the branches. Value 2 with any other iTipoOpc,
    ''' and value 5, leave only comments editable. Any other value changes nothing except
    ''' FrameVenta.
    ''' </summary>
    Private Sub ActivaControles()
        FrameVenta.Enabled = True
        If AccionMovtosInv = 1 Then
            FrameArticulos.Enabled = False
            cboOrigen.Enabled = True
            cboDestino.Enabled = True
        ElseIf AccionMovtosInv = 2 Then

            If iTipoOpc = 1 Then
                TxtConcepto.Enabled = True
                txtComentarios.Enabled = True
                cboOrigen.Enabled = False
                cboDestino.Enabled = False
                FrameArticulos.Enabled = True
            Else
                TxtConcepto.Enabled = False
                txtComentarios.Enabled = True
                cboOrigen.Enabled = False
                cboDestino.Enabled = False
                FrameArticulos.Enabled = False
            End If


        ElseIf AccionMovtosInv = 5 Then
            TxtConcepto.Enabled = False
            txtComentarios.Enabled = True

            cboOrigen.Enabled = False
            cboDestino.Enabled = False

            FrameArticulos.Enabled = False
        End If

        ' The gpoRec group is hidden when iTipoOpc is 1 and shown for every other value.
        If iTipoOpc = 1 Then
            gpoRec.Visible = False
        Else
            gpoRec.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Locks both input frames and applies the same gpoRec visibility rule as ActivaControles.
    ''' </summary>
    Private Sub DesActivaControles()
        FrameArticulos.Enabled = False
        FrameVenta.Enabled = False

        If iTipoOpc = 1 Then
            gpoRec.Visible = False
        Else
            gpoRec.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Refreshing only reloads the list by calling RellenaGrid; it does not touch the fields being
    ''' edited.
    ''' </summary>
    Private Sub CmdRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub

End Class
