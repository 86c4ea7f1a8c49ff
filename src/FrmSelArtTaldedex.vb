''' <summary>
''' The article picker of the conversion and kardex screens: frmSelArticulo over articles of
''' every status (a kardex also covers articles no longer active). It leaves the article in
''' Glb_Articulo.
''' </summary>
Public Class FrmSelArtTaldedex
    Inherits frmSelArticulo

    Public Sub New()
        MyBase.New()
        Name = "FrmSelArtTaldedex"
        cmbEstatus.Text = "TODOS"
    End Sub

End Class
