''' <summary>
''' Collects a brand name and type, rejects blank names and names that ExisteMarca counts as already
''' present, then saves through InsertaMarca. After a successful insert, or on cancel, the
''' identifier text is copied into aMarca before the fields are cleared. After saving, the user may
''' keep the form open to register another brand.
''' </summary>
Public Class frmNuevaMarca

    Private Sub frmNuevaMarca_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub CmdCancela_MouseEnter(sender As Object, e As EventArgs) Handles CmdCancela.MouseEnter
        ' BtnCancelar stays True while the pointer is over the cancel button and is reset on
        ' MouseLeave.
        BtnCancelar = True
    End Sub

    Private Sub CmdCancela_MouseHover(sender As Object, e As EventArgs) Handles CmdCancela.MouseHover
        BtnCancelar = True
    End Sub

    Private Sub CmdCancela_MouseLeave(sender As Object, e As EventArgs) Handles CmdCancela.MouseLeave
        BtnCancelar = False
    End Sub

    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click
        '1 valida escriban el marca 
        If Len(Trim(TxtNombre.Text)) <= 0 Then
            ' Whitespace-only names count as empty because the text is trimmed before its length
            ' is tested.
            MsgBox("El Nombre de la Marca es Obligatorio, Verifica ", vbCritical + vbOKOnly, "Falta Nombre MARCA")
            Exit Sub
        End If
        '2 valida que no exista la marca 
        If ExisteMarca(Trim(TxtNombre.Text)) >= 1 Then
            ' Any count of 1 or more blocks the insert, and the check uses the trimmed name.
            MsgBox("La MArca : " & Trim(TxtNombre.Text) & " ya existe en la Base de Datos, Verifica ", vbCritical + vbOKOnly, "La Marca ya Existe en el Sistema")
            Exit Sub
        End If

        ' 3 Inserta si pasa las condiciones previas 
        If InsertaMarca(Trim(TxtNombre.Text), Trim(txtTipo.Text)) = True Then

            ' If InsertaMarca returns False, no message appears and the form stays open with its
            ' fields unchanged.
            If MsgBox("La Marca : " & Trim(txtId_Marca.Text) & " Se Registro CorrectamenteDeseas registrar otra Marca en el Sistema ?", vbInformation + vbYesNo, "Marca Registrada Correctamente") = vbYes Then

                ' aMarca is read before txtId_Marca is cleared; reversing these lines would store
                ' an empty value.
                aMarca = Trim(txtId_Marca.Text)
                txtId_Marca.Text = ""
                ' txtTipo is not cleared, so the next brand keeps the same type.
                TxtNombre.Text = ""
                txtId_Marca.Focus()
            Else

                aMarca = Trim(txtId_Marca.Text)
                txtId_Marca.Text = ""
                TxtNombre.Text = ""
                Me.Close()

            End If

        End If

    End Sub

    Private Sub CmdCancela_Click(sender As Object, e As EventArgs) Handles CmdCancela.Click

        ' Cancelling also copies the current identifier text into aMarca before clearing the
        ' fields.
        aMarca = Trim(txtId_Marca.Text)
        txtId_Marca.Text = ""
        TxtNombre.Text = ""
        Me.Close()

    End Sub
End Class
