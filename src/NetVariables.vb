''' <summary>
''' Global state of the session: the user and company set at login, and the values that the
''' screens hand on to each other.
''' </summary>
Public Module NetVariables

    ' The user and the company of the session (set at login and by MdiPrincipal.CboEmpresas).
    Public Glb_Usuario As String = ""
    Public Glb_Id_Usuario As Integer
    Public Glb_GrupoUsuario As Object = ""
    Public Glb_TipoPerfil As String = ""
    Public Glb_PerfilUsuario As String = ""
    Public Glb_Id_Empresa As String = ""
    Public Glb_Id_Sucursal As String = ""
    Public GLb_NombreEmpresa As String = ""
    Public Glb_DomicilioEmpresa As String = ""
    Public Glb_CiudadEdoPaisEmpresa As String = ""
    Public Glb_Rfc_Empresa As String = ""
    Public Glb_TelefonoEmpresa As String = ""
    Public Glb_TipoSucursales_Clientes As Object = ""
    ' Branch types (cve_Tipo) of the warehouse screens' branch lists; empty: every type.
    Public Glb_TipoSucursales_Almacen As Object = ""

    ' Reports.
    Public GlbRutaAccesoReportes As Object = ""
    Public GlbXmlRutaAccesoReportes As Object = ""
    Public Glb_Modulo As Object = ""
    Public Glb_Prefijo_Reporte As Object = ""
    Public NombreReporteCrystal As String = ""

    ' Values handed between screens.
    Public AccionClientes As Object
    Public AccionPedidos As Integer
    Public Columna As Integer
    Public Fila As Integer
    Public EstatusPedidoNew As String = ""
    Public Glb_EstatusProveedor As String = ""
    Public glb_iAccionTraspasos As Integer
    Public Glb_IdCliente As String = ""
    Public Glb_NombreCliente As String = ""
    Public Glb_Proveedor As String = ""
    Public glb_sMovimientoTraRec As String = ""
    Public GlbTipoPedido As String = ""
    Public NumPedido As String = ""
    Public RefrescaEstatusImpresionPedidoNew As Boolean
    Public RefrescaEstatusPedidoNew As Boolean

    ' The article that Conexiones.TraeArticulo looked up last, or that frmSelArticulo /
    ' FrmSelArtTaldedex returned ("" when none).
    Public Glb_Articulo As String = ""
    Public Glb_NombreArticulo As String = ""
    Public Glb_EstatusArticulo As String = ""
    Public Glb_DivisionArt As String = ""
    Public Glb_DeptoArt As String = ""
    Public Glb_FamiliaArt As String = ""
    Public Glb_UnidadVtaArticulo As String = ""
    Public Glb_CostoPromArt As String = ""
    Public Glb_ExistenciaArt As String = ""

    ' frmSupervisor: "SI" once a supervisor's user and password were accepted (the screens put
    ' it back to "NO" after use), and that supervisor's user.
    Public Supervisor As String = "NO"
    Public Glb_Reg_Supervisor As String = ""

End Module
