Namespace RegistroReparto
''' <summary>
''' What the delivery screens share for their controls: grids, combos, text boxes and the
''' message boxes.
''' </summary>
Public Class Utils

    ''' <summary>
    ''' Binds a combo to a table: the first column is the value, the second (or the first, when
    ''' the table has one) is the text shown.
    ''' </summary>
    Public Sub BindCombobox(combo As ComboBox, tabla As DataTable)
        combo.DataSource = Nothing
        combo.ValueMember = tabla.Columns(0).ColumnName
        combo.DisplayMember = tabla.Columns(Math.Min(1, tabla.Columns.Count - 1)).ColumnName
        combo.DataSource = tabla
    End Sub

    ''' <summary>
    ''' Whole-row single selection with no new or deleted rows. Columns are made from the data
    ''' source only when generaColumnas is set (grids with no designed columns).
    ''' </summary>
    Public Sub ConfiguraGrid(grid As DataGridView, Optional generaColumnas As Boolean = False)
        grid.AutoGenerateColumns = generaColumnas
        grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grid.MultiSelect = False
        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
    End Sub

    ''' <summary>
    ''' Sets every column read-only or editable, so that a caller may still open one column
    ''' afterwards.
    ''' </summary>
    Public Sub ReadOnlyGrid(grid As DataGridView, soloLectura As Boolean)
        For Each columna As DataGridViewColumn In grid.Columns
            columna.ReadOnly = soloLectura
        Next
    End Sub

    Public Sub LimpiaActiva(texto As TextBox)
        texto.Text = String.Empty
        texto.Enabled = True
    End Sub

    Public Sub LimpiaActiva(combo As ComboBox)
        combo.DataSource = Nothing
        combo.Items.Clear()
        combo.Text = String.Empty
        combo.Enabled = True
    End Sub

    Public Sub LimpiaDesactiva(texto As TextBox)
        texto.Text = String.Empty
        texto.Enabled = False
    End Sub

    ''' <summary>The text without blanks at either end.</summary>
    Public Function ObtenValor(texto As TextBox) As String
        Return texto.Text.Trim()
    End Function

    ''' <summary>The selected value (the selected item for a combo with no data source), or "".</summary>
    Public Function ObtenValor(combo As ComboBox) As String
        If combo.SelectedValue IsNot Nothing Then Return combo.SelectedValue.ToString().Trim()
        If combo.SelectedItem IsNot Nothing Then Return combo.SelectedItem.ToString().Trim()
        Return String.Empty
    End Function

    ''' <summary>The outcome of an operation: information when it succeeded, a warning otherwise.</summary>
    Public Sub MuestraMensaje(mensaje As String, titulo As String, exito As Boolean)
        MsgBox(mensaje, If(exito, MsgBoxStyle.Information, MsgBoxStyle.Exclamation), titulo)
    End Sub

    Public Sub MuestraMensajeAdvertencia(mensaje As String, titulo As String)
        MsgBox(mensaje, MsgBoxStyle.Exclamation, titulo)
    End Sub

    Public Function MsgDialogYesNo(mensaje As String, titulo As String) As MsgBoxResult
        Return MsgBox(mensaje, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, titulo)
    End Function

End Class
End Namespace
