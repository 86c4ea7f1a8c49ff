''' <summary>
''' The lists of the sales back-order query (frmPedidosVtaEnBackOrder): its selection tables and
''' its multi-selection lists.
''' </summary>
Partial Module VOficina

    ''' <summary>
    ''' Gives the table the one text column "valor" in which a screen keeps the items selected in
    ''' a list (companies, regions, zones, branches, segments, channels) for a query.
    ''' </summary>
    Public Sub CrearDtTempString(ByVal Dt As DataTable)
        Dt.Columns.Add("valor", GetType(String))
    End Sub

    ''' <summary>Selects every item of a multi-selection list.</summary>
    Public Sub seleccionarTodo(ByVal Lista As ListBox)
        For i As Integer = 0 To Lista.Items.Count - 1
            Lista.SetSelected(i, True)
        Next
    End Sub

End Module
