Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text

''' <summary>
''' The inventory movements (MovtosInvent / MovtosInventDet) as every movement screen handles
''' them: insert, modify, post (Actualizar), unpost, cancel and delete, the steps of a transfer
''' between branches (request, accept, send, reject, receive), the lists of the transfer hubs and
''' what an article has at a branch. The procedures are those of db/06-traspasos.sql.
''' </summary>
Partial Public Module Conexiones

    ''' <summary>
    ''' A new movement in CAPTURA. Datos: (0) company, (1) branch (Id_Sucursal), (2) second branch
    ''' (Id_Sucursal1: the other side of a transfer, "" when none), (3) date as Pub_FechayHora_Str
    ''' gives it, (5) movement type, (6) concept, (7) comments, (11) when given, the movement it
    ''' answers (Movimiento1); (4), (8), (9) and (10) are not used. Detalle, when not Nothing, gives
    ''' its lines (see DetalleJson). Returns (0) the new movement, (1) its folio, (2) 0 when it was
    ''' saved, else an error number, and (3) the reason.
    ''' </summary>
    Public Function ALM_SP_Insertar_MovtosInvent(ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Dim Cmd As SqlCommand = Procedimiento("ALM_SP_Insertar_MovtosInvent")
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Datos(0)))
        Cmd.Parameters.AddWithValue("@pSucursal", Trim(Datos(1)))
        Cmd.Parameters.AddWithValue("@pSucursal1", Trim(Datos(2)))
        Cmd.Parameters.AddWithValue("@pFecha", Trim(Datos(3)))
        Cmd.Parameters.AddWithValue("@pTipo", Trim(Datos(5)))
        Cmd.Parameters.AddWithValue("@pConcepto", Trim(Datos(6)))
        Cmd.Parameters.AddWithValue("@pComentarios", Trim(Datos(7)))
        Cmd.Parameters.AddWithValue("@pMovimiento1", If(Datos.Length > 11, Trim(Datos(11)), ""))
        Cmd.Parameters.AddWithValue("@pUsuario", Glb_Usuario)
        Cmd.Parameters.AddWithValue("@pDetalle", DetalleJson(Detalle))
        Cmd.Parameters.Add("@pMovto", SqlDbType.NVarChar, 50).Direction = ParameterDirection.Output
        Cmd.Parameters.Add("@pFolio", SqlDbType.NVarChar, 50).Direction = ParameterDirection.Output
        Dim Res() As String = Ejecuta(Cmd)
        Return {Cmd.Parameters("@pMovto").Value.ToString, Cmd.Parameters("@pFolio").Value.ToString, Res(0), Res(1), ""}
    End Function

    ''' <summary>
    ''' Changes a movement still in CAPTURA. Datos: (0) movement, (1) date, (3) concept,
    ''' (4) comments, (9) user; the others are not used. Detalle, when not Nothing, replaces its
    ''' lines. Returns (0) 0 when it was saved, else an error number, and (1) the reason.
    ''' </summary>
    Public Function ALM_SP_Modifica_MovtosInvent(ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Return Modifica("ALM_SP_Modifica_MovtosInvent", Datos, Detalle)
    End Function

    ''' <summary>
    ''' The sending branch accepts a PENDIENTE request (SOLTRA) with the quantities of Detalle's
    ''' enviada column. Datos and the result as in ALM_SP_Modifica_MovtosInvent.
    ''' </summary>
    Public Function ALM_SP_Acepta_SOLTRA(ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Return Modifica("ALM_SP_Acepta_SOLTRA", Datos, Detalle)
    End Function

    ''' <summary>
    ''' Posts a movement in CAPTURA: its stock goes in or out of its branch as its type says
    ''' (OperacionesInv), at average cost. An ACEPTADO request is sent instead: a posted TRAENV
    ''' takes the accepted quantities out of the sending branch. False (after saying why) when it
    ''' cannot be done.
    ''' </summary>
    Public Function ALM_SP_Actualizar_MovtosInvent(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String) As Boolean
        Return Paso("ALM_SP_Actualizar_MovtosInvent", sEmpresa, sSucursal, sMovimiento, "Actualizar Movimiento")
    End Function

    ''' <summary>Takes a posted movement back to CAPTURA, undoing its stock.</summary>
    Public Function SP_DesactualizarMovtoInvent(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String) As Boolean
        Return Paso("SP_DesactualizarMovtoInvent", sEmpresa, sSucursal, sMovimiento, "Desactualizar Movimiento")
    End Function

    ''' <summary>
    ''' Cancels a movement in CAPTURA (or a PENDIENTE request); deletes one already CANCELADO.
    ''' </summary>
    Public Function SP_EliminarMovtoInvent(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String) As Boolean
        Return Paso("SP_EliminarMovtoInvent", sEmpresa, sSucursal, sMovimiento, "Eliminar Movimiento")
    End Function

    ''' <summary>
    ''' Sends a request in CAPTURA with articles to the branch asked (sSucursal): PENDIENTE.
    ''' </summary>
    Public Function ALM_SP_Solicitar_Traspaso(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String) As Boolean
        Return Paso("ALM_SP_Solicitar_Traspaso", sEmpresa, sSucursal, sMovimiento, "Solicitar Traspaso")
    End Function

    ''' <summary>The sending branch turns down a PENDIENTE or ACEPTADO request.</summary>
    Public Function ALM_SP_Rechazar_SOLTRA(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String) As Boolean
        Return Paso("ALM_SP_Rechazar_SOLTRA", sEmpresa, sSucursal, sMovimiento, "Rechazar Solicitud")
    End Function

    ''' <summary>
    ''' The receiving branch takes in a posted TRAENV of the branch sSucursal: a posted TRAREC puts
    ''' its quantities into the receiving branch. Its number is left in glb_sMovimientoTraRec.
    ''' </summary>
    Public Function ALM_SP_Recibir_TRAENV(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String) As Boolean
        Dim Cmd As SqlCommand = PasoComando("ALM_SP_Recibir_TRAENV", sEmpresa, sSucursal, sMovimiento)
        Cmd.Parameters.Add("@pTraRec", SqlDbType.NVarChar, 50).Direction = ParameterDirection.Output
        glb_sMovimientoTraRec = ""
        If Not Resultado(Ejecuta(Cmd), "Recibir Traspaso") Then Return False
        glb_sMovimientoTraRec = Cmd.Parameters("@pTraRec").Value.ToString
        Return True
    End Function

    ''' <summary>
    ''' The requests (SOLTRA) of the current company, with the TRAENV that sent each and the
    ''' TRAREC that received it. sSolicita filters the requesting branch and sEnvia the branch
    ''' asked to send ("" = every one), sMovimiento one request, the dates (as
    ''' Pub_FechayHora_Str gives them) its date and sEstatus its status ("" = every one).
    ''' </summary>
    Public Function ALM_SP_Rpt_SolTra(ByVal sSolicita As String, ByVal sEnvia As String, ByVal sMovimiento As String, ByVal FechaIni As Object, ByVal FechaFin As Object, ByVal sEstatus As String) As SqlDataReader
        Return Lista("ALM_SP_Rpt_SolTra", sSolicita, sEnvia, sMovimiento, FechaIni, FechaFin, sEstatus)
    End Function

    ''' <summary>
    ''' What the sending branch sees: the requests past CAPTURA, each with the TRAENV that sent it
    ''' (Movimiento1). sRecibe filters the requesting branch, sEnvia the sending one; the rest as in
    ''' ALM_SP_Rpt_SolTra.
    ''' </summary>
    Public Function ALM_SP_Rpt_TraEnv(ByVal sRecibe As String, ByVal sEnvia As String, ByVal sMovimiento As String, ByVal FechaIni As Object, ByVal FechaFin As Object, ByVal sEstatus As String) As SqlDataReader
        Return Lista("ALM_SP_Rpt_TraEnv", sRecibe, sEnvia, sMovimiento, FechaIni, FechaFin, sEstatus)
    End Function

    ''' <summary>
    ''' What the receiving branch sees: the posted TRAENV bound for it, each with its TRAREC
    ''' (Movimiento1); ES is TRAENV while it waits to be received and TRAREC once it is.
    ''' sRecibe filters the receiving branch, sEnvia the sending one; the rest as in
    ''' ALM_SP_Rpt_SolTra.
    ''' </summary>
    Public Function ALM_SP_Rpt_TraRec(ByVal sRecibe As String, ByVal sEnvia As String, ByVal sMovimiento As String, ByVal FechaIni As Object, ByVal FechaFin As Object, ByVal sEstatus As String) As SqlDataReader
        Return Lista("ALM_SP_Rpt_TraRec", sRecibe, sEnvia, sMovimiento, FechaIni, FechaFin, sEstatus)
    End Function

    ''' <summary>
    ''' An article of alm.Articulos as a movement line takes it, at the branch sSucursal (whose
    ''' store key is sTienda) of the company sEmpresa: (0) its code ("0" when there is no such
    ''' article), (1) name, (2) status, (3) VAT rate, (4) sales unit, (5) family, (6) department,
    ''' (7) division, (8) stock at the branch, (9) available (stock less committed), (10) committed
    ''' (what pending or accepted requests to that branch ask of it, sMovimiento aside),
    ''' (11) average cost, (12) currency, (13) inventoried (1/0), (14) brand, (15) bar code,
    ''' (16) branch, (17) store key, (18) exchange rate, (19) lowest and (20) highest cost allowed.
    ''' sCliente, iPlazo and the first argument are not used.
    ''' </summary>
    Public Function TraeDatosArticuloVta(ByVal sCliente As String, ByVal sArticulo As String, ByVal sTienda As String, ByVal sSucursal As String, ByVal sEmpresa As String, ByVal sMovimiento As String, ByVal iPlazo As Integer, ByVal sMoneda As String) As String()
        Dim Datos(20) As String
        For i As Integer = 0 To 20
            Datos(i) = ""
        Next
        Datos(0) = "0"
        Dim Cmd As New SqlCommand("Select A.Articulo, A.Nombre, A.Estatus, A.Iva, A.UnidadVta, A.Familia, A.Depto, A.Division, A.Inventariable, A.Marca, A.CodigoBarra," &
                                  " A.CostoMinimo, A.CostoMaximo, Coalesce(E.Existencia, 0) As Existencia, Coalesce(E.CostoProm, 0) As CostoProm" &
                                  " From alm.Articulos A Left Join Existencias E On E.Id_Empresa = @Id_Empresa And E.Tienda = @Tienda And E.Articulo = A.Articulo" &
                                  " Where A.Articulo = @Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(sEmpresa))
        Cmd.Parameters.AddWithValue("@Tienda", Trim(sTienda))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(sArticulo))
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            If Not Dr.Read() Then Return Datos
            Datos(0) = Dr("Articulo").ToString.Trim
            Datos(1) = Dr("Nombre").ToString.Trim
            Datos(2) = Dr("Estatus").ToString.Trim
            Datos(3) = CStr(CDbl(Dr("Iva")))
            Datos(4) = Dr("UnidadVta").ToString.Trim
            Datos(5) = Dr("Familia").ToString.Trim
            Datos(6) = Dr("Depto").ToString.Trim
            Datos(7) = Dr("Division").ToString.Trim
            Datos(8) = CStr(CDbl(Dr("Existencia")))
            Datos(11) = CStr(CDbl(Dr("CostoProm")))
            Datos(13) = CStr(CInt(Dr("Inventariable")))
            Datos(14) = Dr("Marca").ToString.Trim
            Datos(15) = Dr("CodigoBarra").ToString.Trim
            Datos(19) = CStr(CDbl(Dr("CostoMinimo")))
            Datos(20) = CStr(CDbl(Dr("CostoMaximo")))
        End Using
        Dim dComprometido As Decimal = Comprometido(sEmpresa, sSucursal, sArticulo, sMovimiento)
        Datos(9) = CStr(CDbl(Datos(8)) - dComprometido)
        Datos(10) = CStr(CDbl(dComprometido))
        Datos(12) = Trim(sMoneda)
        Datos(16) = Trim(sSucursal)
        Datos(17) = Trim(sTienda)
        Datos(18) = "1"
        Return Datos
    End Function

    ''' <summary>
    ''' What a branch of a company can still give of an article: its stock less what pending or
    ''' accepted requests to that branch ask of it.
    ''' </summary>
    Public Function ValidaDisponibilidad_Articulo(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sArticulo As String) As Decimal
        Dim Cmd As New SqlCommand("Select Coalesce(Sum(Existencia), 0) From Existencias Where Id_Empresa = @Id_Empresa And Tienda = @Tienda And Articulo = @Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(CStr(If(sEmpresa, ""))))
        Cmd.Parameters.AddWithValue("@Tienda", pubTraerClaveSucursal(sSucursal))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(sArticulo))
        Return CDec(Cmd.ExecuteScalar()) - Comprometido(CStr(If(sEmpresa, "")), sSucursal, sArticulo, "")
    End Function

    ''' <summary>
    ''' What the PENDIENTE (requested) and ACEPTADO (to send) requests made to a branch ask of an
    ''' article, leaving out the movement sMovimiento.
    ''' </summary>
    Private Function Comprometido(ByVal sEmpresa As String, ByVal sSucursal As String, ByVal sArticulo As String, ByVal sMovimiento As String) As Decimal
        Dim Cmd As New SqlCommand("Select Coalesce(Sum(Case When M.Estatus = 'ACEPTADO' Then D.Cantidad Else D.Pedida End), 0)" &
                                  " From MovtosInvent M Inner Join MovtosInventDet D On D.Id_Empresa = M.Id_Empresa And D.Movimiento = M.Movimiento" &
                                  " Where M.Id_Empresa = @Id_Empresa And M.Id_Sucursal = @Id_Sucursal And M.Tipo = 'SOLTRA'" &
                                  " And M.Estatus In ('PENDIENTE', 'ACEPTADO') And D.Articulo = @Articulo And M.Movimiento <> @Movimiento", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(sEmpresa))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(sArticulo))
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(If(sMovimiento, "")))
        Return CDec(Cmd.ExecuteScalar())
    End Function

    ''' <summary>The modify-like procedures: the movement of Datos(0) with its header and lines.</summary>
    Private Function Modifica(ByVal sProcedimiento As String, ByVal Datos() As String, ByVal Detalle As DataTable) As String()
        Dim Cmd As SqlCommand = Procedimiento(sProcedimiento)
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@pMovimiento", Trim(Datos(0)))
        Cmd.Parameters.AddWithValue("@pFecha", Trim(Datos(1)))
        Cmd.Parameters.AddWithValue("@pConcepto", Trim(Datos(3)))
        Cmd.Parameters.AddWithValue("@pComentarios", Trim(Datos(4)))
        Cmd.Parameters.AddWithValue("@pUsuario", Trim(If(Datos(9), Glb_Usuario)))
        Cmd.Parameters.AddWithValue("@pDetalle", DetalleJson(Detalle))
        Return Ejecuta(Cmd)
    End Function

    ''' <summary>
    ''' A step on one movement (company, branch, movement): True when it was done; otherwise the
    ''' reason is shown under sTitulo.
    ''' </summary>
    Private Function Paso(ByVal sProcedimiento As String, ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String, ByVal sTitulo As String) As Boolean
        Return Resultado(Ejecuta(PasoComando(sProcedimiento, sEmpresa, sSucursal, sMovimiento)), sTitulo)
    End Function

    Private Function PasoComando(ByVal sProcedimiento As String, ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String) As SqlCommand
        Dim Cmd As SqlCommand = Procedimiento(sProcedimiento)
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(CStr(If(sEmpresa, ""))))
        Cmd.Parameters.AddWithValue("@pSucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@pMovimiento", Trim(sMovimiento))
        Cmd.Parameters.AddWithValue("@pUsuario", Glb_Usuario)
        Return Cmd
    End Function

    Private Function Resultado(ByVal Res() As String, ByVal sTitulo As String) As Boolean
        If Val(Res(0)) = 0 Then Return True
        MsgBox(Res(1), MsgBoxStyle.Exclamation, sTitulo)
        Return False
    End Function

    ''' <summary>A procedure of the movements, with the error number and reason it gives back.</summary>
    Private Function Procedimiento(ByVal sNombre As String) As SqlCommand
        Dim Cmd As New SqlCommand(sNombre, Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.Add("@iError", SqlDbType.Int).Direction = ParameterDirection.Output
        Cmd.Parameters.Add("@Msg", SqlDbType.NVarChar, 4000).Direction = ParameterDirection.Output
        Return Cmd
    End Function

    ''' <summary>
    ''' Runs a procedure of Procedimiento: (0) its error number ("0" when it was done) and (1) the
    ''' reason; an error of the server gives "-1" and its message.
    ''' </summary>
    Private Function Ejecuta(ByVal Cmd As SqlCommand) As String()
        Try
            Cmd.ExecuteNonQuery()
            Return {Cmd.Parameters("@iError").Value.ToString, Cmd.Parameters("@Msg").Value.ToString}
        Catch ex As SqlException
            Return {"-1", ex.Message}
        End Try
    End Function

    Private Function Lista(ByVal sProcedimiento As String, ByVal sRecibe As String, ByVal sEnvia As String, ByVal sMovimiento As String, ByVal FechaIni As Object, ByVal FechaFin As Object, ByVal sEstatus As String) As SqlDataReader
        Dim Cmd As New SqlCommand(sProcedimiento, Glb_cnnServer) With {.CommandType = CommandType.StoredProcedure}
        Cmd.Parameters.AddWithValue("@pEmpresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@p1", Trim(If(sRecibe, "")))
        Cmd.Parameters.AddWithValue("@p2", Trim(If(sEnvia, "")))
        Cmd.Parameters.AddWithValue("@pMovimiento", Trim(If(sMovimiento, "")))
        Cmd.Parameters.AddWithValue("@pFechaIni", If(FechaIni, DBNull.Value))
        Cmd.Parameters.AddWithValue("@pFechaFin", If(FechaFin, DBNull.Value))
        Cmd.Parameters.AddWithValue("@pEstatus", Trim(If(sEstatus, "")))
        Return Cmd.ExecuteReader()
    End Function

    ''' <summary>
    ''' A screen's detail table as the procedures read it: a json array with one object per row
    ''' (deleted rows left out) whose keys are the column names in lower case; DBNull.Value for
    ''' Nothing.
    ''' </summary>
    Private Function DetalleJson(ByVal Detalle As DataTable) As Object
        If Detalle Is Nothing Then Return DBNull.Value
        Dim Sb As New StringBuilder("[")
        For Each Renglon As DataRow In Detalle.Rows
            If Renglon.RowState = DataRowState.Deleted Or Renglon.RowState = DataRowState.Detached Then Continue For
            If Sb.Length > 1 Then Sb.Append(",")
            Sb.Append("{")
            For c As Integer = 0 To Detalle.Columns.Count - 1
                If c > 0 Then Sb.Append(",")
                Sb.Append(TextoJson(Detalle.Columns(c).ColumnName.ToLowerInvariant())).Append(":")
                Dim Valor As Object = Renglon(c)
                If Valor Is Nothing OrElse IsDBNull(Valor) Then
                    Sb.Append("null")
                ElseIf TypeOf Valor Is Date Then
                    Sb.Append(TextoJson(CDate(Valor).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)))
                ElseIf TypeOf Valor Is String Or TypeOf Valor Is Boolean Then
                    Sb.Append(TextoJson(Valor.ToString))
                Else
                    Sb.Append(TextoJson(Convert.ToString(Valor, CultureInfo.InvariantCulture)))
                End If
            Next
            Sb.Append("}")
        Next
        Return Sb.Append("]").ToString
    End Function

    Private Function TextoJson(ByVal sTexto As String) As String
        Dim Sb As New StringBuilder("""")
        For Each Ch As Char In sTexto
            Select Case Ch
                Case """"c, "\"c
                    Sb.Append("\").Append(Ch)
                Case Is < " "c
                    Sb.Append("\u").Append(AscW(Ch).ToString("x4"))
                Case Else
                    Sb.Append(Ch)
            End Select
        Next
        Return Sb.Append("""").ToString
    End Function

End Module
