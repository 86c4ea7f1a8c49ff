' Shows a branch's deliveries for today so the user can tick which ones a salesperson picks up.
' OnLoad fills the branch combo and selects the global branch, and each branch change reloads the
' grid through BindGrid. Callers then read the ticked movements, the chosen branch and the
' selected salesperson through the public Obten functions, and can call Recarga to query again.
Imports calvaTix.RegistroReparto
Imports calvaTix.RegistroReparto.Salida

Public Class frmEntregasVendedor

    Private _utils As New Utils
    Private _controller As New SalidaController
    Private _catalogo As New CatalogoController

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        _utils.ConfiguraGrid(dgvEntregaVendedor, True)

        '   Carga sucursales
        Dim dataSucursales As DataTable = Nothing

        Try
            dataSucursales = _catalogo.Catalogo(Glb_Usuario, CatalogosRegistroReparto.SucursalesCombo, Glb_Id_Empresa, "", "", "")
        Catch ex As Exception
            ' If the branch catalog fails, the combo is disabled and the grid is never bound, so
            ' it stays empty.
            cbSucursal.Enabled = False
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Carga sucursales)")
            Exit Sub
        End Try

        ' The handler is detached while the combo is filled so that binding does not reload the
        ' grid; it is reattached before the default branch is chosen.
        RemoveHandler cbSucursal.SelectedValueChanged, AddressOf cbSucursal_SelectedValueChanged
        _utils.BindCombobox(cbSucursal, dataSucursales)
        AddHandler cbSucursal.SelectedValueChanged, AddressOf cbSucursal_SelectedValueChanged

        cbSucursal.SelectedValue = Glb_Id_Sucursal
        BindGrid()
    End Sub

    Private Sub BindGrid()

        Dim data As DataTable = Nothing
        Dim _idSucursal As String = _utils.ObtenValor(Me.cbSucursal)

        Try
            ' Always queries with today's date; on an error data stays Nothing, which empties the
            ' grid.
            data = CType(_controller.EntregaVendedorCarga(_idSucursal, Date.Today), DataTable)
        Catch ex As Exception
            Call _utils.MuestraMensajeAdvertencia("Error: " & ex.Message, "Error (Carga entregas vendedor)")
            data = Nothing
        End Try

        ' Column mappings are set again on every reload before the source is assigned; only the
        ' pickup column is editable.
        dgvEntregaVendedor.Columns("DgvVendedorRecoge").DataPropertyName = "recoge"
        dgvEntregaVendedor.Columns("DgvVendedorRecoge").ReadOnly = False
        dgvEntregaVendedor.Columns("DgvVendedorMovimiento").DataPropertyName = "movimiento"
        dgvEntregaVendedor.Columns("DgvVendedorFolio").DataPropertyName = "folio"
        dgvEntregaVendedor.Columns("DgvVendedorIdVendedor").DataPropertyName = "idVendedor"
        dgvEntregaVendedor.Columns("DgvVendedorVendedor").DataPropertyName = "vendedor"
        dgvEntregaVendedor.Columns("DgvVendedorCliente").DataPropertyName = "cliente"
        dgvEntregaVendedor.Columns("DgvVendedorEntrega").DataPropertyName = "domicilioEntrega"

        dgvEntregaVendedor.DataSource = data

    End Sub

    Public Function ObtenMovimientos() As List(Of String)
        Dim _movimientos As New List(Of String)

        For _i As Integer = 0 To dgvEntregaVendedor.Rows.Count - 1
            ' Collects the movement of each row whose pickup box is ticked, in grid order; if none
            ' are ticked the list is empty.
            If CType(dgvEntregaVendedor.Rows(_i).Cells("DgvVendedorRecoge").Value, Boolean) = True Then
                _movimientos.Add(CType(dgvEntregaVendedor.Rows(_i).Cells("DgvVendedorMovimiento").Value, String))
            End If
        Next

        Return _movimientos
    End Function

    Public Function ObtenSucursal() As String
        Return _utils.ObtenValor(Me.cbSucursal)
    End Function

    Public Function ObtenVendedor() As String
        ' With no selected row this gives an empty string; otherwise the id comes from the first
        ' selected row.
        If dgvEntregaVendedor.SelectedRows.Count = 0 Then
            Return String.Empty
        End If

        Dim _idVendedor As String = dgvEntregaVendedor.SelectedRows(0).Cells("DgvVendedorIdVendedor").Value
        Return _idVendedor
    End Function

    Public Sub Recarga()
        Call BindGrid()
    End Sub

    Private Sub cbSucursal_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbSucursal.SelectedValueChanged
        BindGrid()
    End Sub
End Class
