' Login form based on ModeloLogin, centred after its components initialise.
Imports CoreOficina
Public Class Login : Inherits ModeloLogin

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        CentrarContenedor(Me)
    End Sub

End Class
