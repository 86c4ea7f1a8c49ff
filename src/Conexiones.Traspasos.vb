''' <summary>
''' What only the transfer hubs use.
''' </summary>
Partial Public Module Conexiones

    ''' <summary>
    ''' Fills a branch combo of the hub of every branch type: every active branch of the current
    ''' company, whatever its type, after a first "TODAS" entry of value 0; sExcluir, when given,
    ''' leaves that branch out.
    ''' </summary>
    Public Sub pubRellenarCboSucursalesTodas(ByVal Cbo As ComboBox, ByVal sExcluir As String)
        pubRellenarCboSucursalesTrapasos(Cbo, Glb_Id_Empresa, Nothing, 1, True, sExcluir)
    End Sub

End Module
