''' <summary>
''' The wait window of the long queries: IniciarModal shows it over the screen while the query
''' runs; CancelarModal closes it.
''' </summary>
Public Class miBackWorker

    Private Espera As Form

    ''' <summary>Shows the wait window (iTipo: the kind of wait; the screens pass 2, a query).</summary>
    Public Sub IniciarModal(ByVal iTipo As Integer)
        CancelarModal()
        Espera = New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .StartPosition = FormStartPosition.CenterScreen,
                                .Size = New Size(320, 90), .TopMost = True, .ShowInTaskbar = False, .ControlBox = False,
                                .Text = My.Application.Info.ProductName}
        Espera.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                            .Text = "Procesando, espere un momento..."})
        Espera.Show()
        Espera.Refresh()
    End Sub

    Public Sub CancelarModal()
        If Espera Is Nothing Then Exit Sub
        Espera.Close()
        Espera = Nothing
    End Sub

End Class
