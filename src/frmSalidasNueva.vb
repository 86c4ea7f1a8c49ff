''' <summary>
''' A new exit, or the change of one not yet departed (New(idSalida)): branch, operator, day and
''' the invoices it delivers. Hosted by frmSalidasPrincipal in its manual tab.
''' </summary>
Public Class frmSalidasNueva

    Private _utils As New RegistroReparto.Utils
    Private _controller As New RegistroReparto.Salida.SalidaController
    ''' <summary>
    ''' Empty means a new exit; New(idSalida) sets it, OnLoad then loads that exit, and SalidaGuarda
    ''' receives it as it stands.
    ''' </summary>
    Private _idSalida As String = String.Empty
    ''' <summary>
    ''' The exit's invoices; the list box is bound to this BindingList, so adds and removals show at
    ''' once, and the same list goes whole to SalidaGuarda.
    ''' </summary>
    Private _facturas As New System.ComponentModel.BindingList(Of String)

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(idSalida As String)
        ' Chains to the parameterless constructor so InitializeComponent runs before the id is
        ' stored.
        Me.New()
        _idSalida = idSalida
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Both combos come from one Filtros call, each from the table picked by the controller's
        ' index constant.
        Dim ds = _controller.Filtros(Glb_Id_Empresa, Glb_Usuario)
        _utils.BindCombobox(cbSucursal, ds.Tables(_controller.INDICE_SUCURSALES))
        _utils.BindCombobox(cbOperador, ds.Tables(_controller.INDICE_OPERADORES))
        ' Defaults for a new exit: the user's branch, no operator and today; a loaded exit
        ' overwrites all three below.
        cbSucursal.SelectedValue = Glb_Id_Sucursal
        cbOperador.SelectedIndex = -1
        dtFecha.Value = Date.Today
        lstFacturas.DataSource = _facturas
        ' A blank or whitespace id means a new exit, so nothing is loaded.
        If String.IsNullOrWhiteSpace(_idSalida) Then
            lblSalida.Text = "Nueva salida"
            Exit Sub
        End If
        Dim salida As RegistroReparto.Salida.Salida
        Try
            salida = _controller.SalidaCarga(_idSalida)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Carga salida)")
            ' If loading fails the form keeps the defaults set above and an empty invoice list.
            Exit Sub
        End Try
        lblSalida.Text = "Salida " & salida.IdSalida
        cbSucursal.SelectedValue = salida.Sucursal
        cbOperador.SelectedValue = salida.IdEmpleado
        dtFecha.Value = salida.FechaSalida
        ' Each row of the exit's DtInfo gives one invoice, taken from its factura column.
        For Each r As DataRow In salida.DtInfo.Rows
            _facturas.Add(r("factura").ToString())
        Next
    End Sub

    Private Sub btnAgregarFactura_Click(sender As Object, e As EventArgs) Handles btnAgregarFactura.Click
        Dim factura = _utils.ObtenValor(txtFactura)
        ' A blank entry only shows the required-field warning and keeps the box as it is.
        If factura = String.Empty Then
            _utils.MuestraMensajeAdvertencia(String.Format(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("CAMPO_REQUERIDO"), "FACTURA"), "Error (Agregar factura)")
            Exit Sub
        End If
        ' A repeated invoice is skipped without a message, so the list never holds duplicates; the
        ' box is cleared after an add or a repeat.
        If Not _facturas.Contains(factura) Then _facturas.Add(factura)
        txtFactura.Text = String.Empty
    End Sub

    Private Sub btnQuitarFactura_Click(sender As Object, e As EventArgs) Handles btnQuitarFactura.Click
        If lstFacturas.SelectedItem Is Nothing Then
            _utils.MuestraMensajeAdvertencia(RegistroReparto.Reparto.Helpers.Mensajes.ObtenerMensaje("RENGLON_NO_SEL"), "Error (Quitar factura)")
            Exit Sub
        End If
        ' Remove deletes the first equal string, which is the only one since adds skip duplicates.
        _facturas.Remove(CStr(lstFacturas.SelectedItem))
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim mensaje As String = String.Empty
        Dim resultado As Boolean
        Try
            ' The combo values, the date and the whole invoice list go to SalidaGuarda, which
            ' fills mensaje by reference; the form stays open afterwards whatever the result.
            resultado = _controller.SalidaGuarda(_idSalida, _utils.ObtenValor(cbSucursal), _utils.ObtenValor(cbOperador), dtFecha.Value, _facturas, mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Guardar salida)")
            Exit Sub
        End Try
        _utils.MuestraMensaje(mensaje, "Guardar salida", resultado)
    End Sub

End Class
