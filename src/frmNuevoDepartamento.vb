''' <summary>
''' Adds a department (alm.Departamentos) for the article catalogues; its name is left in
''' aDepartamento.
''' </summary>
Public Class frmNuevoDepartamento

    Protected Overrides Function Existe(ByVal sClave As String) As Integer
        Return ExisteDeptos(sClave)
    End Function

    Protected Overrides Function SqlInserta() As String
        Return "Insert Into alm.Departamentos (Depto, Nombre) Values (@Clave, @Nombre)"
    End Function

    Protected Overrides Sub Registrado(ByVal sNombre As String)
        aDepartamento = sNombre
    End Sub

End Class
