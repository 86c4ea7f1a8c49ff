''' <summary>
''' The branch types of the sent-transfers screen, and the sent transfer (TRAENV) that
''' frmSelTraEnv returns to the received-transfers screen.
''' </summary>
Partial Public Module NetVariables

    ' The branch types (cve_Tipo) that the sent-transfers screen offers as origin and destination;
    ' "" gives every type, as Glb_TipoSucursales_Almacen does.
    Public Glb_TipoSucursales_AlmacenTraspasos As Object = ""

    ' Its movement number ("" when none was chosen), concept and date.
    Public sTraEnv_Sel As String = ""
    Public sConceptoTraEnv_Sel As String = ""
    Public dFechaTraEnv_Sel As Object = Nothing

End Module
