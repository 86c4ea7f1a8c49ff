' Subclass of ModeloAutenticacion that only calls its base constructor.
Imports CoreOficina
Public Class Autenticacion
    Inherits ModeloAutenticacion
#Region "      MÉTODOS DE INICIALIZACIÓN DE FORMULARIO"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

End Class
