''' <summary>
''' A search dialog that its opener fills in through events: PersonalizaForma (on load: labels,
''' filters and grid), FiltroUnoCambio (the first filter changed), Buscar (the search button or
''' Enter in the text), Aceptar (the accept button or a double click on a row), Cancelar (the
''' cancel button or Esc) and Cerrar (the dialog closed). The opener's handlers close it.
''' </summary>
Public Class frmBusquedaRegRep

    ''' <summary>
    ''' Every parameter is one of the dialog's own controls, so the opener can fill labels, filters
    ''' and grid. A handler that assigns a new object to a parameter changes only a local copy.
    ''' </summary>
    Public Event PersonalizaForma(ByRef grid As DataGridView, ByRef filtro1 As ComboBox, ByRef lblFiltro1 As Label, ByRef filtro2 As ComboBox, ByRef lblFiltro2 As Label, ByRef filtro3 As ComboBox, ByRef lblFiltro3 As Label, ByRef txtSugerencia As TextBox, ByRef lblSugerencia As Label)
    Public Event FiltroUnoCambio(ByRef filtro1 As ComboBox, ByRef lblFiltro1 As Label, ByRef filtro2 As ComboBox, ByRef lblFiltro2 As Label)
    Public Event Buscar(ByRef filtro1 As ComboBox, ByRef filtro2 As ComboBox, ByRef filtro3 As ComboBox, ByRef txtSugerencia As TextBox, ByRef grid As DataGridView)
    Public Event Aceptar(ByRef grid As DataGridView, ByRef sender As frmBusquedaRegRep)
    Public Event Cancelar(ByRef sender As frmBusquedaRegRep)
    Public Event Cerrar(ByRef sender As frmBusquedaRegRep)

    Private Sub frmBusquedaRegRep_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The controls are copied into locals before being passed ByRef. Reassigning a parameter
        ' then cannot replace the form's control fields.
        Dim G As DataGridView = grid, F1 As ComboBox = filtro1, F2 As ComboBox = filtro2, F3 As ComboBox = filtro3, Txt As TextBox = txtSugerencia
        Dim L1 As Label = lblFiltro1, L2 As Label = lblFiltro2, L3 As Label = lblFiltro3, LTxt As Label = lblSugerencia
        RaiseEvent PersonalizaForma(G, F1, L1, F2, L2, F3, L3, Txt, LTxt)
    End Sub

    Private Sub filtro1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles filtro1.SelectedIndexChanged
        Dim F1 As ComboBox = filtro1, F2 As ComboBox = filtro2, L1 As Label = lblFiltro1, L2 As Label = lblFiltro2
        ' Only the first two filters and their labels are passed. The handler can then refill or
        ' relabel the second filter from the first one's choice.
        RaiseEvent FiltroUnoCambio(F1, L1, F2, L2)
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscar.Click
        Dim G As DataGridView = grid, F1 As ComboBox = filtro1, F2 As ComboBox = filtro2, F3 As ComboBox = filtro3, Txt As TextBox = txtSugerencia
        RaiseEvent Buscar(F1, F2, F3, Txt, G)
    End Sub

    Private Sub txtSugerencia_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSugerencia.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress keeps Enter from reaching the text box. Going through the button
            ' means Enter and a click raise Buscar by the same path.
            e.SuppressKeyPress = True
            btnBuscar.PerformClick()
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        Dim G As DataGridView = grid, Yo As frmBusquedaRegRep = Me
        ' The dialog passes itself so the handler can close it; accepting does not close it here.
        RaiseEvent Aceptar(G, Yo)
    End Sub

    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        ' Header double clicks (RowIndex -1) are ignored. A row double click goes through the
        ' accept button, so both raise Aceptar the same way.
        If e.RowIndex >= 0 Then btnAceptar.PerformClick()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        Dim Yo As frmBusquedaRegRep = Me
        ' Cancel leaves the dialog open unless the handler closes it.
        RaiseEvent Cancelar(Yo)
    End Sub

    Private Sub frmBusquedaRegRep_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Dim Yo As frmBusquedaRegRep = Me
        ' This fires on every close, including one made by the Aceptar or Cancelar handlers. An
        ' opener handling both will see Cerrar after them.
        RaiseEvent Cerrar(Yo)
    End Sub

End Class
