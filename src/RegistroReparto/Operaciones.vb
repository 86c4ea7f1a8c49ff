Namespace RegistroReparto
''' <summary>The run of a procedure that answers with @ParBitOpExitosa and @ParCadMsg.</summary>
Friend Module Operaciones
    Friend Function EjecutaOperacion(conexion As CreacionCartaPorte.ConexionesCartaPorte, ByRef mensaje As String) As Boolean
        conexion.AnadeParametrosSalida()
        conexion.Cm.ExecuteNonQuery()
        Return conexion.ObtenSalida(mensaje)
    End Function
End Module
End Namespace
