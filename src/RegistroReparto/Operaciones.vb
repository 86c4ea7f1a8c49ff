Imports calvaTix.RegistroReparto.Configuracion

Namespace RegistroReparto
''' <summary>What the delivery controllers share to call their procedures.</summary>
Friend Module Operaciones
    ''' <summary>The run of a procedure that answers with @ParBitOpExitosa and @ParCadMsg.</summary>
    Friend Function EjecutaOperacion(conexion As CreacionCartaPorte.ConexionesCartaPorte, ByRef mensaje As String) As Boolean
        conexion.AnadeParametrosSalida()
        conexion.Cm.ExecuteNonQuery()
        Return conexion.ObtenSalida(mensaje)
    End Function

    ''' <summary>The skills of a result set: renglon, nombre, activo.</summary>
    Friend Function ListaSkills(tabla As DataTable) As List(Of Skill)
        Dim lista As New List(Of Skill)
        For Each r As DataRow In tabla.Rows
            lista.Add(New Skill With {.Renglon = r("renglon"), .Nombre = r("nombre"), .Activo = r("activo")})
        Next
        Return lista
    End Function

    ''' <summary>Skills as the table-valued parameter regrep.t_skillactivo: renglon, activo.</summary>
    Friend Function TablaSkills(skills As List(Of Skill)) As DataTable
        Dim tabla As New DataTable
        tabla.Columns.Add("renglon", GetType(Integer))
        tabla.Columns.Add("activo", GetType(Boolean))
        For Each s As Skill In skills
            tabla.Rows.Add(s.Renglon, s.Activo)
        Next
        Return tabla
    End Function
End Module
End Namespace
