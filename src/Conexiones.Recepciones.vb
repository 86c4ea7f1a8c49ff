Imports System.Data.SqlClient

''' <summary>
''' The purchase receipts (RECPED), the adjustment entries taken from a purchase order (EAJ) and
''' the returns to supplier of a receipt (DEVPRO): their insert and modify. Posting, unposting
''' and deleting go through the movement wrappers of Conexiones.Movimientos.vb. The procedures
''' are those of db/09-recepciones.sql.
''' </summary>
Partial Public Module Conexiones

    ''' <summary>
    ''' A new receipt (or adjustment entry) of a purchase order in CAPTURA. Datos: (0) company,
    ''' (1) branch, (3) date as Pub_FechayHora_Str gives it, (4) supplier, (5) movement type,
    ''' (6) concept, (7) comments, (8) origin document, (9) its date, (10) its folio, (11) the
    ''' purchase order; (2), (12) and (13) are not used. Detalle gives its lines (Renglon of the
    ''' order, Articulo, enviada, recibida, costo, iva). Returns (0) the new movement, (1) its
    ''' folio, (2) 0 when it was saved, else an error number, and (3) the reason.
    ''' </summary>
    Public Function ALM_SP_Insertar_MovtosInvent_RecPed(ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Dim Cmd As SqlCommand = Procedimiento("ALM_SP_Insertar_MovtosInvent_RecPed")
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Datos(0)))
        Cmd.Parameters.AddWithValue("@pSucursal", Trim(Datos(1)))
        Cmd.Parameters.AddWithValue("@pFecha", Trim(Datos(3)))
        Cmd.Parameters.AddWithValue("@pProveedor", Trim(Datos(4)))
        Cmd.Parameters.AddWithValue("@pTipo", Trim(Datos(5)))
        Cmd.Parameters.AddWithValue("@pConcepto", Trim(Datos(6)))
        Cmd.Parameters.AddWithValue("@pComentarios", Trim(Datos(7)))
        Cmd.Parameters.AddWithValue("@pTipoFactura", Trim(Datos(8)))
        Cmd.Parameters.AddWithValue("@pFechaFactura", Trim(Datos(9)))
        Cmd.Parameters.AddWithValue("@pNumeroFactura", Trim(Datos(10)))
        Cmd.Parameters.AddWithValue("@pPedido", Trim(Datos(11)))
        Cmd.Parameters.AddWithValue("@pUsuario", Glb_Usuario)
        Cmd.Parameters.AddWithValue("@pDetalle", DetalleJson(Detalle))
        Cmd.Parameters.Add("@pMovto", SqlDbType.NVarChar, 50).Direction = ParameterDirection.Output
        Cmd.Parameters.Add("@pFolio", SqlDbType.NVarChar, 50).Direction = ParameterDirection.Output
        Dim Res() As String = Ejecuta(Cmd)
        If Val(Res(0)) <> 0 Then MsgBox(Res(1), MsgBoxStyle.Exclamation, "Movimiento de Almacen")
        Return {Convert.ToString(Cmd.Parameters("@pMovto").Value), Convert.ToString(Cmd.Parameters("@pFolio").Value), Res(0), Res(1), ""}
    End Function

    ''' <summary>
    ''' Changes a receipt (or adjustment entry) still in CAPTURA. Datos: (0) movement, (1) date,
    ''' (2) supplier, (3) concept, (4) comments, (5) origin document, (6) its date, (7) its folio,
    ''' (8) the purchase order, (9) user. Detalle replaces its lines. Returns (0) 0 when it was
    ''' saved, else an error number, and (1) the reason.
    ''' </summary>
    Public Function ALM_SP_Modificar_MovtosInvent_RecPed(ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Dim Cmd As SqlCommand = Procedimiento("ALM_SP_Modificar_MovtosInvent_RecPed")
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@pMovimiento", Trim(Datos(0)))
        Cmd.Parameters.AddWithValue("@pFecha", Trim(Datos(1)))
        Cmd.Parameters.AddWithValue("@pProveedor", Trim(Datos(2)))
        Cmd.Parameters.AddWithValue("@pConcepto", Trim(Datos(3)))
        Cmd.Parameters.AddWithValue("@pComentarios", Trim(Datos(4)))
        Cmd.Parameters.AddWithValue("@pTipoFactura", Trim(Datos(5)))
        Cmd.Parameters.AddWithValue("@pFechaFactura", Trim(Datos(6)))
        Cmd.Parameters.AddWithValue("@pNumeroFactura", Trim(Datos(7)))
        Cmd.Parameters.AddWithValue("@pPedido", Trim(Datos(8)))
        Cmd.Parameters.AddWithValue("@pUsuario", Trim(If(Datos(9), Glb_Usuario)))
        Cmd.Parameters.AddWithValue("@pDetalle", DetalleJson(Detalle))
        Dim Res() As String = Ejecuta(Cmd)
        If Val(Res(0)) <> 0 Then MsgBox(Res(1), MsgBoxStyle.Exclamation, "Movimiento de Almacen")
        Return Res
    End Function

    ''' <summary>
    ''' A new return to supplier (DEVPRO, in CAPTURA) of the receipt sMovtoRecPed, at its branch
    ''' and supplier, with the lines of Detalle whose CantDevPro is above zero. Returns (0) 0 when
    ''' it was saved, else an error number, (1) the reason and (2) the new movement.
    ''' </summary>
    Public Function ALM_SP_Genera_DevPro(ByVal Detalle As DataTable, ByVal sMovtoRecPed As String, ByVal sConcepto As String, ByVal sFecha As String) As String()
        Dim Cmd As SqlCommand = Procedimiento("ALM_SP_Genera_DevPro")
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@pMovimientoRecPed", Trim(sMovtoRecPed))
        Cmd.Parameters.AddWithValue("@pConcepto", Trim(sConcepto))
        Cmd.Parameters.AddWithValue("@pFecha", Trim(sFecha))
        Cmd.Parameters.AddWithValue("@pUsuario", Glb_Usuario)
        Cmd.Parameters.AddWithValue("@pDetalle", DetalleJson(Detalle))
        Cmd.Parameters.Add("@pMovto", SqlDbType.NVarChar, 50).Direction = ParameterDirection.Output
        Dim Res() As String = Ejecuta(Cmd)
        If Val(Res(0)) <> 0 Then MsgBox(Res(1), MsgBoxStyle.Exclamation, "Generacion de Devoluciones")
        Return {Res(0), Res(1), Convert.ToString(Cmd.Parameters("@pMovto").Value), ""}
    End Function

    ''' <summary>
    ''' Changes the concept, date and lines of a return still in CAPTURA. Returns as
    ''' ALM_SP_Genera_DevPro, with (2) the movement.
    ''' </summary>
    Public Function ALM_SP_Modificar_DevPro(ByVal Detalle As DataTable, ByVal sMovimiento As String, ByVal sConcepto As String, ByVal sFecha As String) As String()
        Dim Cmd As SqlCommand = Procedimiento("ALM_SP_Modificar_DevPro")
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@pMovimiento", Trim(sMovimiento))
        Cmd.Parameters.AddWithValue("@pConcepto", Trim(sConcepto))
        Cmd.Parameters.AddWithValue("@pFecha", Trim(sFecha))
        Cmd.Parameters.AddWithValue("@pUsuario", Glb_Usuario)
        Cmd.Parameters.AddWithValue("@pDetalle", DetalleJson(Detalle))
        Dim Res() As String = Ejecuta(Cmd)
        If Val(Res(0)) <> 0 Then MsgBox(Res(1), MsgBoxStyle.Exclamation, "Generacion de Devoluciones")
        Return {Res(0), Res(1), Trim(sMovimiento), ""}
    End Function

End Module
