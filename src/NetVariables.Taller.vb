''' <summary>
''' What a protected operation of the workshop orders (FrmPedidosServicioTaller) records with the
''' supervisor who authorised it (Glb_Reg_Supervisor): the permission, the table, the form and the
''' reason given.
''' </summary>
Partial Module NetVariables

    Public Glb_Reg_TipoPermiso As String = ""
    Public Glb_Reg_Tabla As String = ""
    Public Glb_Reg_Forma As String = ""
    Public Glb_Reg_Razon As String = ""

End Module
