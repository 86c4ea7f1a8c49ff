Partial Public Module NetVariables

    ' frmSelEmpleado: the employee picked (both "" when the dialog was closed without a choice).
    Public iId_EmpleadoSel As String = ""
    Public sNombreEmpleadoSel As String = ""

    ' TraeArticuloSinInv: the operating unit of the article looked up.
    Public Glb_UnidadOpArticulo As String = ""

End Module
