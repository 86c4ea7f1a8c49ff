''' <summary>
''' The movement calls of the sent-transfers screen that the shared wrappers of
''' Conexiones.Movimientos.vb do not name.
''' </summary>
Partial Public Module Conexiones

    ''' <summary>
    ''' Changes a sent transfer still in CAPTURA, header and lines: the same as
    ''' ALM_SP_Modifica_MovtosInvent (Datos and the result as there).
    ''' </summary>
    Public Function ALM_SP_Modificar_MovtosInvent(ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Return ALM_SP_Modifica_MovtosInvent(Datos, Detalle)
    End Function

End Module
