''' <summary>
''' Partial-delivery authorisation. frmEntregasPrincipal only declares a field of this type and
''' never opens it, so nothing of it is used yet: the plainest form.
''' </summary>
Public Class frmEntregasParcialAutorizacion
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Name = "frmEntregasParcialAutorizacion"
        Me.Text = "Autorización de entregas parciales"
    End Sub
End Class
