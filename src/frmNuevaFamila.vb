Imports System.Data.SqlClient

''' <summary>
''' Adds a family (alm.Familias) of a division and department for the article catalogues; its
''' name is left in aFamilia.
''' </summary>
Public Class frmNuevaFamila

    Private Sub frmNuevaFamila_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Both combos are filled on load because AgregaParametros refuses to insert unless each
        ' has a selection.
        CargaDivisiones(cboDivision, False)
        CargaDepartamentos(cboDepto, "", False)
    End Sub

    Protected Overrides Function Existe(ByVal sClave As String) As Integer
        Return ExisteFamilia(sClave)
    End Function

    Protected Overrides Function SqlInserta() As String
        Return "Insert Into alm.Familias (Familia, Division, Depto, Nombre) Values (@Clave, @Division, @Depto, @Nombre)"
    End Function

    Protected Overrides Function AgregaParametros(ByVal Cmd As SqlCommand) As Boolean
        ' The base Aceptar calls this after adding @Clave and @Nombre and before running the
        ' insert. Returning False ends Aceptar without writing.
        If cboDivision.SelectedIndex < 0 Or cboDepto.SelectedIndex < 0 Then
            MsgBox("Selecciona la Division y el Departamento de la Familia", MsgBoxStyle.Critical, "Faltan Datos")
            Return False
        End If
        ' These fill the @Division and @Depto placeholders in the Insert that SqlInserta returns.
        Cmd.Parameters.AddWithValue("@Division", cboDivision.SelectedValue)
        Cmd.Parameters.AddWithValue("@Depto", cboDepto.SelectedValue)
        Return True
    End Function

    Protected Overrides Sub Registrado(ByVal sNombre As String)
        ' Runs only after the insert succeeded, just before the dialog closes.
        aFamilia = sNombre
    End Sub

End Class
