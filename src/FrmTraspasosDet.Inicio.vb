Imports System.Data.SqlClient
Imports Azure.Core
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmTraspasosDet
    Inherits Form

    ''' <summary>
    ''' Bound through the Handles clause to cmdRegresar, whatever the Button2 name suggests.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles cmdRegresar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the form in the mode that the hub left in glb_iAccionTraspasos (1 new, 2 modify, 3 consult,
    ''' 5 receive, 6 accept), for the movement, branches and type that it put in txtMovimiento,
    ''' txtSucOrigen, txtSucDestino and txtTipo. chkTodas, set by the hub of every branch type, lists
    ''' every branch in the origin and destination combos; otherwise those of the warehouse types.
    ''' </summary>
    Private Sub FrmTraspasosDet_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DpFecha.Format = DateTimePickerFormat.Custom
        DpFecha.CustomFormat = "dd/MM/yyyy HH:mm:ss"

        If chkTodas.Checked Then
            pubRellenarCboSucursales(cboOrigen, False)
            pubRellenarCboSucursales(cboDestino, False)
        Else
            pubRellenarCboSucursales(cboOrigen, False, Glb_TipoSucursales_Almacen)
            pubRellenarCboSucursales(cboDestino, False, Glb_TipoSucursales_Almacen)
        End If
        If cboOrigen.Items.Count > 0 Then cboOrigen.SelectedIndex = 0
        If cboDestino.Items.Count > 1 Then cboDestino.SelectedIndex = 1

        CrearDtDetalleArticulos()

        MovimientoInv = txtMovimiento.Text.Trim
        sId_SucursalO = txtSucOrigen.Text.Trim
        sId_SucursalD = txtSucDestino.Text.Trim
        sTipoMovto = txtTipo.Text.Trim
        Acciones(glb_iAccionTraspasos)
    End Sub

    Private Sub FrmTraspasosDet_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        ' Any error while resizing is skipped, so the following lines still run.
        On Error Resume Next
        SSTab.Height = Me.Height - FrameAcciones.Height - 40
        GridArti.Height = SSTab.Height - FrameVenta.Height - FrameArticulos.Height - 30
    End Sub

    ''' <summary>
    ''' Adds the detail-line columns to dtDetalleMovtosInv, once (Load calls it; Reset only clears
    ''' rows).
    ''' </summary>
    Public Sub CrearDtDetalleArticulos()
        RowTemDetalle = dtDetalleMovtosInv.NewRow
        dtDetalleMovtosInv.Columns.Add("Renglon", GetType(Int32))
        dtDetalleMovtosInv.Columns.Add("Articulo", GetType(String))
        dtDetalleMovtosInv.Columns.Add("Descripcion", GetType(String))
        dtDetalleMovtosInv.Columns.Add("unidadvta", GetType(String))
        dtDetalleMovtosInv.Columns.Add("solicitada", GetType(Decimal))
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

    Private Sub Reset()
        DpFecha.Value = Pub_Muestra_Fecha(Now.Date, 0)
        TxtConcepto.Text = ""
        txtComentarios.Text = ""
        TxtSubTotal.Text = FormatCurrency(0, 2)
        TxtImpIva.Text = FormatCurrency(0, 2)
        TxtImporte.Text = FormatCurrency(0, 2)

        TxtTotArticulos.Text = 0
        TxtTotRenglones.Text = 0
        txtTotImporte.Text = FormatCurrency(0, 2)
        TxtTotImpIva.Text = FormatCurrency(0, 2)
        TxtTotSubTotal.Text = FormatCurrency(0, 2)
        txtFolio.Text = ""
        txtMovimiento.Text = ""
        iPlazo = 0
        iOpcEx1 = 0

        dtDetalleMovtosInv.Rows.Clear()
        dtDetalleMovtosInvTempo.Rows.Clear()

        resetArticulo()
    End Sub

    Public Sub resetArticulo()
        TxtCodigoArticulo.Text = ""
        ' A new item starts with a quantity of 1.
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
        TxtImporte.Text = ""
        TxtExistencia.Text = ""
        txtPedida.Text = ""
        txtDisponible.Text = ""
        txtCostoMin.Text = ""
        txtCostoMax.Text = ""
    End Sub

    ''' <summary>
    ''' AccionMovtosInv decides what can be edited: with 1 only the header (origin, destination,
    ''' concept), the articles once it is saved; with 2 the concept, the comments and, for a
    ''' request, its articles; with 5 (receive) and 6 (accept) only the comments, and the grid's
    ''' quantity that those modes open.
    ''' </summary>
    Private Sub ActivaControles()
        FrameVenta.Enabled = True
        If AccionMovtosInv = 1 Then
            FrameArticulos.Enabled = False
            cboOrigen.Enabled = True
            cboDestino.Enabled = True
        ElseIf AccionMovtosInv = 2 Then
            TxtConcepto.Enabled = True
            txtComentarios.Enabled = True
            cboOrigen.Enabled = False
            cboDestino.Enabled = False
            FrameArticulos.Enabled = (sTipoMovto = "SOLTRA")
        ElseIf AccionMovtosInv = 5 Or AccionMovtosInv = 6 Then
            TxtConcepto.Enabled = False
            txtComentarios.Enabled = True
            cboOrigen.Enabled = False
            cboDestino.Enabled = False
            FrameArticulos.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Consult mode: the header and the article entry are locked; the grid stays readable.
    ''' </summary>
    Private Sub DesActivaControles()
        FrameArticulos.Enabled = False
        FrameVenta.Enabled = False
    End Sub

End Class
