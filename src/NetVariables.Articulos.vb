''' <summary>
''' Values that the article and brand catalogues hand between themselves and their dialogs.
''' </summary>
Partial Public Module NetVariables

    ''' <summary>The mode of frmArticulos / frmArticulosSinInv: 1 new, 2 modify, 3 consult, 4 delete.</summary>
    Public AccionArticulos As Integer

    ' The division, department, family and brand that the catalogues select after their dialogs
    ' (frmNuevaDivision, frmNuevoDepartamento, frmNuevaFamila, frmNuevaMarca) close.
    Public aDivision As String = ""
    Public aDepartamento As String = ""
    Public aFamilia As String = ""
    Public aMarca As String = ""

    ' The machine that frmSelMaquinaria returned (iId_MaquinariaSel 0 when none).
    Public iId_MaquinariaSel As Integer
    Public sTipoMaquinaria As String = ""
    Public sMarca As String = ""
    Public sModelo As String = ""
    Public sSerieMaquinaria As String = ""

End Module
