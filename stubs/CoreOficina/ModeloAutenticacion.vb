' Stand-in for the maker's CoreOficina library (not to be had): the base form of the
' authentication prompt. Nothing in the program opens it; it is a plain form.
Imports System.Windows.Forms

Namespace CoreOficina

    Public Class ModeloAutenticacion
        Inherits Form

    End Class

End Namespace
