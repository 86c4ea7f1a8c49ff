Namespace RegistroReparto
''' <summary>
''' The catalogues of the delivery screens (regrep.Catalogo, regrep.CatalogoClaveDescripcion).
''' </summary>
Public Class CatalogoController
    Private ReadOnly _conexion As New CreacionCartaPorte.ConexionesCartaPorte

    ''' <summary>
    ''' The rows of a catalogue, its key in the first column and its text in the second. The
    ''' filters by catalogue: SucursalesCombo (empresa), Pedidos (sucursal, solicita, -,
    ''' concepto), ComboSolicita (empresa, sucursal), Proveedores and Empleados (-, -, -, nombre).
    ''' </summary>
    Public Function Catalogo(usuario As String, tipo As CatalogosRegistroReparto, filtro1 As String, Optional filtro2 As String = "", Optional filtro3 As String = "", Optional sugerencia As String = "") As DataTable
        _conexion.CreaSp("regrep.Catalogo")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParCadUsuario", usuario)
            .AddWithValue("@ParIntCatalogo", CInt(tipo))
            .AddWithValue("@ParCadFiltro1", filtro1)
            .AddWithValue("@ParCadFiltro2", filtro2)
            .AddWithValue("@ParCadFiltro3", filtro3)
            .AddWithValue("@ParCadSugerencia", sugerencia)
        End With
        Return _conexion.ObtenDataSet().Tables(0)
    End Function

    ''' <summary>The text of one key of a catalogue, or "" when the key is not in it.</summary>
    Public Function CatalogoClaveDescripcion(usuario As String, tipo As CatalogosRegistroReparto, clave As String) As String
        _conexion.CreaSp("regrep.CatalogoClaveDescripcion")
        With _conexion.Cm.Parameters
            .AddWithValue("@ParCadUsuario", usuario)
            .AddWithValue("@ParIntCatalogo", CInt(tipo))
            .AddWithValue("@ParCadClave", clave)
            .Add("@ParCadDescripcion", SqlDbType.NVarChar, 4000).Direction = ParameterDirection.Output
        End With
        _conexion.Cm.ExecuteNonQuery()
        Return _conexion.Cm.Parameters("@ParCadDescripcion").Value.ToString()
    End Function

End Class
End Namespace
