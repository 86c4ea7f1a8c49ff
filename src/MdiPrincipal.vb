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

    Private Sub MnuMovtosDiariosAlmacen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuMovtosDiariosAlmacen.Click
        Abrir(frmMovtosDiariosAlmacen)
    End Sub

    Private Sub MnuKardexPorArticulo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuKardexPorArticulo.Click
        Abrir(frmKardexPorArticulo)
    End Sub

    Private Sub MnuKardexPedimentoArticulo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuKardexPedimentoArticulo.Click
        Abrir(frmKardexPedimentoArticulo)
    End Sub

    Private Sub MnuOperPorEstructura_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuOperPorEstructura.Click
        Abrir(frmOperPorEstructura)
    End Sub

    Private Sub MnuSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MnuSalir.Click
        Close()
    End Sub

End Class
