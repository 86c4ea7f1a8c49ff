Imports System.IO

Partial Public Module VOficina

    ''' <summary>
    ''' A picture as the bytes that a varbinary column keeps (PNG), or DBNull when there is none.
    ''' </summary>
    Public Function DameFoto(ByVal Foto As Image) As Object
        If Foto Is Nothing Then Return DBNull.Value
        Using Flujo As New MemoryStream()
            Foto.Save(Flujo, Imaging.ImageFormat.Png)
            Return Flujo.ToArray()
        End Using
    End Function

End Module
