Imports CoreOficina.eNetServicio
''' <summary>
''' Equal MinimumSize and MaximumSize in the designer fix the window at 1200x714.
''' </summary>
Public Class PartesContenidores
    Inherits System.Windows.Forms.Form

#Region "      Methods Form"

    ''' <summary>
    ''' Create a new instance of class
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

End Class
