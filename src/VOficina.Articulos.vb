''' <summary>
''' Keyboard filters of the article catalogue's capture boxes.
''' </summary>
Partial Public Module VOficina

    ''' <summary>
    ''' Lets into the box only digits, one decimal point and the editing keys (backspace and the
    ''' other control characters); any other key is dropped.
    ''' </summary>
    Public Sub Key_NumerosyDecimal(ByVal Caja As TextBox, ByVal e As KeyPressEventArgs)
        If Char.IsControl(e.KeyChar) Or Char.IsDigit(e.KeyChar) Then Exit Sub
        If e.KeyChar = "."c And Not Caja.Text.Contains(".") Then Exit Sub
        e.Handled = True
    End Sub

End Module
