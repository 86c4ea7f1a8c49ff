Namespace RegistroReparto

    ''' <summary>
    ''' Helpers of the screens' messages.
    ''' </summary>
    Public Class Utils

        ''' <summary>Shows a warning with its title.</summary>
        Public Sub MuestraMensajeAdvertencia(ByVal sMensaje As String, ByVal sTitulo As String)
            MsgBox(sMensaje, MsgBoxStyle.Exclamation, sTitulo)
        End Sub

    End Class

End Namespace
