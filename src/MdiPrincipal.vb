Imports System.Data.SqlClient

''' <summary>
''' The main window: the current company (CboEmpresas) and the menu that opens every screen.
''' </summary>
Public Class MdiPrincipal

    Private Sub MdiPrincipal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = My.Application.Info.ProductName & " - " & Glb_Usuario
        Dim Cmd As New SqlCommand("Select Id_Empresa From Gob_Empresas Order By Id", Glb_cnnServer)
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            While Dr.Read()
                CboEmpresas.Items.Add(Dr("Id_Empresa").ToString.Trim)
            End While
        End Using
        If CboEmpresas.Items.Count > 0 Then CboEmpresas.SelectedIndex = 0
    End Sub

    Private Sub CboEmpresas_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboEmpresas.SelectedIndexChanged
        Glb_Id_Empresa = CboEmpresas.Text.Trim
    End Sub

    ''' <summary>Opens a screen inside the main window.</summary>
    Private Sub Abrir(ByVal Forma As Form)
        Forma.MdiParent = Me
        Forma.Show()
        Forma.Activate()
    End Sub

    Private Sub MnuPartesContenidores_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPartesContenidores.Click
        Abrir(PartesContenidores)
    End Sub

    Private Sub MnuTraspasosTodoTipoSuc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuTraspasosTodoTipoSuc.Click
        Abrir(FrmTraspasosTodoTipoSuc)
    End Sub

    Private Sub MnuSeguimientoPedidos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSeguimientoPedidos.Click
        Abrir(FrmSeguimiento_Pedidos)
    End Sub

    Private Sub MnuPedidosVtaBackOrder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuPedidosVtaBackOrder.Click
        Abrir(frmPedidosVtaEnBackOrder)
    End Sub

    Private Sub MnuRecepcionPedidos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuRecepcionPedidos.Click
        Abrir(frmRececpionPedidos)
    End Sub

    Private Sub MnuEntradaPorAjuste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEntradaPorAjuste.Click
        Abrir(frmEntradaPorAjuste)
    End Sub

    Private Sub MnuDevolucionProveedor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuDevolucionProveedor.Click
        Abrir(frmDevolucion_Proveedor)
    End Sub

    Private Sub MnuExistenciasvsObjetivo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuExistenciasvsObjetivo.Click
        Abrir(FrmExistenciasvsObjetivo)
    End Sub

    Private Sub MnuInvFisicos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuInvFisicos.Click
        Abrir(frmInvFisicos)
    End Sub

    Private Sub MnuSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalir.Click
        Close()
    End Sub

End Class
