Imports System.Data.SqlClient

''' <summary>
''' The dialog that adds one entry (a key and a name) to a catalogue of the article structure:
''' frmNuevaDivision, frmNuevoDepartamento and frmNuevaFamila say which catalogue. Aceptar checks
''' that both are given and that the key is new, writes the entry, hands its name to the caller
''' (Registrado) and closes; Cancelar closes without writing.
''' </summary>
Public Class frmNuevoCatalogo

    ''' <summary>How many entries of the catalogue have the key.</summary>
    Protected Overridable Function Existe(ByVal sClave As String) As Integer
        Return 0
    End Function

    ''' <summary>The Insert of the entry, with the parameters @Clave, @Nombre and those of AgregaParametros.</summary>
    Protected Overridable Function SqlInserta() As String
        Return ""
    End Function

    ''' <summary>Checks and adds the catalogue's further values; False stops Aceptar.</summary>
    Protected Overridable Function AgregaParametros(ByVal Cmd As SqlCommand) As Boolean
        Return True
    End Function

    ''' <summary>Leaves the name of the entry just written where the caller reads it.</summary>
    Protected Overridable Sub Registrado(ByVal sNombre As String)
    End Sub

    Private Sub frmNuevoCatalogo_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        txtClave.Text = ""
        txtNombre.Text = ""
        ActiveControl = txtClave
    End Sub

    Private Sub CmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAceptar.Click
        If Trim(txtClave.Text) = "" Or Trim(txtNombre.Text) = "" Then
            MsgBox("La Clave y el Nombre son Obligatorios, Verifica ", MsgBoxStyle.Critical, "Faltan Datos")
            Exit Sub
        End If
        If Existe(Trim(txtClave.Text)) >= 1 Then
            MsgBox("La Clave : " & Trim(txtClave.Text) & " ya existe en la Base de Datos, Verifica ", MsgBoxStyle.Critical, "La Clave ya Existe")
            Exit Sub
        End If
        Dim Cmd As New SqlCommand(SqlInserta(), Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Clave", Trim(txtClave.Text))
        Cmd.Parameters.AddWithValue("@Nombre", Trim(txtNombre.Text))
        If Not AgregaParametros(Cmd) Then Exit Sub
        Try
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error ( " & Text & " )")
            Exit Sub
        End Try
        Registrado(Trim(txtNombre.Text))
        Close()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancelar.Click
        Close()
    End Sub

End Class
