Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' Product conversion (CONVER), packaging (ENVASE) and custody movements of articles kept
''' outside the inventory (movtosSinInv): the procedures of db/10-conversion.sql.
''' </summary>
Partial Public Module Conexiones

    ''' <summary>
    ''' Replaces the lines of a conversion in CAPTURA: each row of Detalle takes ArticuloS
    ''' (CantidadS at CostoS) out and puts ArticuloE (CantidadE at CostoE) in. Datos as in
    ''' ALM_SP_Modifica_MovtosInvent; returns (0) 0 when saved, else an error number, (1) why.
    ''' </summary>
    Public Function ALM_SP_ModificarMovtosInventConver(ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Return Modifica("ALM_SP_ModificarMovtosInventConver", Datos, Detalle)
    End Function

    ''' <summary>How many units of a packaged article the raw material at the branch allows.</summary>
    Public Function SP_DisponibilidadMP(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sArticulo As String, ByVal dCantidad As Double) As Double
        Dim Cmd As New SqlCommand("SP_DisponibilidadMP", Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(CStr(If(sEmpresa, ""))))
        Cmd.Parameters.AddWithValue("@pSucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@pArticulo", Trim(sArticulo))
        Cmd.Parameters.AddWithValue("@pCantidad", dCantidad)
        Return CDbl(Cmd.ExecuteScalar())
    End Function

    ''' <summary>(0) the packaging cost of an article at a store (the branch's key that the screen passes): its average cost there.</summary>
    Public Function TraeCostoEnvasado(ByVal sArticulo As String, ByVal sSucursal As String) As String()
        Dim Cmd As New SqlCommand("Select Coalesce(Max(CostoProm), 0) From Existencias Where Id_Empresa = @Id_Empresa And Tienda = @Tienda And Articulo = @Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Tienda", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(sArticulo))
        Return {CStr(CDbl(Cmd.ExecuteScalar()))}
    End Function

    ''' <summary>
    ''' Fills a branch combo of the packaging screen: iOpcion 10 the origin branches (those of the
    ''' user's group), 11 the destination ones (every active branch); sExcluir leaves one out and
    ''' bTodas adds a first "TODAS" entry.
    ''' </summary>
    Public Sub pubRellenarCboSucursales_MP_PT(ByVal Cbo As ComboBox, ByVal sEmpresa As Object, ByVal Grupo As Object, ByVal iOpcion As Integer, ByVal sExcluir As String, ByVal sNoUsado As String, ByVal bTodas As Boolean)
        pubRellenarCboSucursalesTrapasos(Cbo, CStr(sEmpresa), Grupo, If(iOpcion = 10, 2, 1), bTodas, sExcluir)
    End Sub

    ''' <summary>The lines of a conversion for its report: each out line beside its in line.</summary>
    Public Function EstableceSqlReporteMovtosAlmacenConverDetalle(ByVal sMovimiento As String) As String
        Return "Select S.Movimiento, S.Renglon As RenglonS, S.Articulo As ArticuloS, S.Cantidad As CantidadS, S.CostoNeto As CostoS," &
               " E.Renglon As RenglonE, E.Articulo As ArticuloE, E.Cantidad As CantidadE, E.CostoNeto As CostoE" &
               " From MovtosInventDet S Inner Join MovtosInventDet E On E.Id_Empresa = S.Id_Empresa And E.Movimiento = S.Movimiento And E.Renglon = S.Renglon1" &
               " Where S.Movimiento = " & LiteralSql(sMovimiento) & " And S.Salida > 0 Order By S.Renglon"
    End Function

    ''' <summary>The lines of a packaging movement for its report, as EstableceSqlReporteMovtosAlmacenDetalle.</summary>
    Public Function EstableceSqlReporteMovtosAlmacenDetalleEnvase(ByVal sMovimiento As String) As String
        Return EstableceSqlReporteMovtosAlmacenDetalle(sMovimiento)
    End Function

    ''' <summary>One column (sCampo) of a custody movement; "" when there is none.</summary>
    Public Function DameValorMovtoSinInvAlmacen(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String, ByVal sCampo As String) As String
        Dim Cmd As New SqlCommand("Select " & Identificador(sCampo) & " From movtosSinInv Where Id_Empresa = @Id_Empresa And Id_Sucursal = @Id_Sucursal And Movimiento = @Movimiento", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(CStr(If(sEmpresa, ""))))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(sMovimiento))
        Dim Valor As Object = Cmd.ExecuteScalar()
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), "", Valor.ToString.Trim)
    End Function

    ''' <summary>
    ''' A new custody movement in CAPTURA. Datos: (0) company, (1) branch, (2) type, (3) concept,
    ''' (4) employee who hands over, (5) employee who receives, (6) date. Returns (0) the
    ''' movement, (1) its folio, (2) 0 when saved, else an error number, (3) why.
    ''' </summary>
    Public Function SP_Insertar_Movtos_SinInv(ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Dim Cmd As SqlCommand = Procedimiento("SP_Insertar_Movtos_SinInv")
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Datos(0)))
        Cmd.Parameters.AddWithValue("@pSucursal", Trim(Datos(1)))
        Cmd.Parameters.AddWithValue("@pTipo", Trim(Datos(2)))
        Cmd.Parameters.AddWithValue("@pConcepto", Trim(Datos(3)))
        Cmd.Parameters.AddWithValue("@pEntrega", Trim(Datos(4)))
        Cmd.Parameters.AddWithValue("@pRecibe", Trim(Datos(5)))
        Cmd.Parameters.AddWithValue("@pFecha", Trim(Datos(6)))
        Cmd.Parameters.AddWithValue("@pUsuario", Glb_Usuario)
        Cmd.Parameters.AddWithValue("@pDetalle", DetalleJson(Detalle))
        Cmd.Parameters.Add("@pMovto", SqlDbType.NVarChar, 50).Direction = ParameterDirection.Output
        Cmd.Parameters.Add("@pFolio", SqlDbType.NVarChar, 50).Direction = ParameterDirection.Output
        Dim Res() As String = Ejecuta(Cmd)
        Return {Cmd.Parameters("@pMovto").Value.ToString, Cmd.Parameters("@pFolio").Value.ToString, Res(0), Res(1), ""}
    End Function

    ''' <summary>
    ''' Changes a custody movement in CAPTURA. Datos: (0) movement, (1) date, (2) employee who
    ''' hands over, (3) employee who receives, (4) concept, (5) user. Returns (0) 0 when saved,
    ''' else an error number, (1) why.
    ''' </summary>
    Public Function SP_ModificarMovtosSinInv(ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Dim Cmd As SqlCommand = Procedimiento("SP_ModificarMovtosSinInv")
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@pMovimiento", Trim(Datos(0)))
        Cmd.Parameters.AddWithValue("@pFecha", Trim(Datos(1)))
        Cmd.Parameters.AddWithValue("@pEntrega", Trim(Datos(2)))
        Cmd.Parameters.AddWithValue("@pRecibe", Trim(Datos(3)))
        Cmd.Parameters.AddWithValue("@pConcepto", Trim(Datos(4)))
        Cmd.Parameters.AddWithValue("@pUsuario", Trim(If(Datos(5), Glb_Usuario)))
        Cmd.Parameters.AddWithValue("@pDetalle", DetalleJson(Detalle))
        Return Ejecuta(Cmd)
    End Function

    ''' <summary>Posts a custody movement in CAPTURA (ACTUALIZAD).</summary>
    Public Function SP_ActualizarMovtoSinInv(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String) As Object
        Return Paso("SP_ActualizarMovtoSinInv", sEmpresa, sSucursal, sMovimiento, "Actualizar Movimiento")
    End Function

    ''' <summary>Cancels a custody movement in CAPTURA; deletes one already CANCELADO.</summary>
    Public Function SP_EliminarMovtoSinInv(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String) As Object
        Return Paso("SP_EliminarMovtoSinInv", sEmpresa, sSucursal, sMovimiento, "Eliminar Movimiento")
    End Function

    ''' <summary>
    ''' What a branch holds of an article kept outside the inventory: its posted custody entries
    ''' less its posted custody exits.
    ''' </summary>
    Public Function ValidaDisponibilidad_ArticuloSinInv(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sArticulo As String) As Object
        Dim Cmd As New SqlCommand("Select Coalesce(Sum(Case When M.Tipo = 'ENTRADA' Then D.Cantidad Else -D.Cantidad End), 0)" &
                                  " From movtosSinInv M Inner Join movtosSinInvDet D On D.Id_Empresa = M.Id_Empresa And D.Movimiento = M.Movimiento" &
                                  " Where M.Id_Empresa = @Id_Empresa And M.Id_Sucursal = @Id_Sucursal And M.Estatus = 'ACTUALIZAD' And D.Articulo = @Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(CStr(If(sEmpresa, ""))))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(sArticulo))
        Return CDec(Cmd.ExecuteScalar())
    End Function

    ''' <summary>
    ''' The name of an article of ArticulosSinInv ("NO LOCALIZADO" when there is none); leaves it
    ''' in Glb_Articulo, Glb_UnidadOpArticulo, Glb_DivisionArt, Glb_DeptoArt, Glb_FamiliaArt and
    ''' what the branch holds of it in Glb_ExistenciaArt.
    ''' </summary>
    Public Function TraeArticuloSinInv(ByVal sArticulo As String, ByVal sSucursal As String) As String
        Glb_Articulo = "" : Glb_UnidadOpArticulo = "" : Glb_DivisionArt = "" : Glb_DeptoArt = "" : Glb_FamiliaArt = "" : Glb_ExistenciaArt = "0"
        Dim Cmd As New SqlCommand("Select Articulo, Nombre, Unidad_Operacion, Division, Depto, Familia From ArticulosSinInv Where Id_Empresa = @Id_Empresa And Articulo = @Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(sArticulo))
        Dim sNombre As String
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            If Not Dr.Read() Then Return "NO LOCALIZADO"
            Glb_Articulo = Dr("Articulo").ToString.Trim
            sNombre = Dr("Nombre").ToString.Trim
            Glb_UnidadOpArticulo = Dr("Unidad_Operacion").ToString.Trim
            Glb_DivisionArt = Dr("Division").ToString.Trim
            Glb_DeptoArt = Dr("Depto").ToString.Trim
            Glb_FamiliaArt = Dr("Familia").ToString.Trim
        End Using
        Glb_ExistenciaArt = CStr(ValidaDisponibilidad_ArticuloSinInv(Glb_Id_Empresa, sSucursal, Glb_Articulo))
        Return sNombre
    End Function

End Module
