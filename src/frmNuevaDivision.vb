''' <summary>
''' Adds a division (alm.Divisiones) for the article catalogues; its name is left in aDivision.
''' </summary>
Public Class frmNuevaDivision

    Protected Overrides Function Existe(ByVal sClave As String) As Integer
        Return ExisteDivisiones(sClave)
    End Function

    Protected Overrides Function SqlInserta() As String
        Return "Insert Into alm.Divisiones (Division, Nombre) Values (@Clave, @Nombre)"
    End Function

    Protected Overrides Sub Registrado(ByVal sNombre As String)
        aDivision = sNombre
    End Sub

End Class
