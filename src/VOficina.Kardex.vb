Imports System.Data.SqlClient

''' <summary>
''' The kardex queries (frmKardexPorArticulo, frmKardexPedimentoArticulo) and the operation types
''' of frmOperPorEstructura.
''' </summary>
Partial Public Module VOficina

    ''' <summary>
    ''' The SQL of an article's kardex in a branch of sEmpresa (the caller runs it as it is): one
    ''' row per movement line that is neither in capture nor cancelled, by date, with Movimiento,
    ''' Fecha, Tipo, Folio, Referencia (the purchase order), Entrada, Salida, Debe (entries at their
    ''' cost), Haber (exits at the average cost), CostoProm, CostoNeto, Movimiento1, Id_Sucursal1,
    ''' AutoNumSuc, Coment1, Folio_Recosteo, NumeroFactura, Estatus, Fum, Id_Usuario and the
    ''' article's Nombre, Division, Depto and Familia. bMensual takes the month sPeriodo ("ENERO"...)
    ''' of year iEjercicio, else the days sFechaIni to sFechaFin ("yyyy/MM/dd").
    ''' </summary>
    Public Function EstableceSqlKardex(ByVal sEmpresa As String, ByVal sSucursal As String, ByVal sArticulo As String, ByVal bMensual As Boolean, ByVal iEjercicio As Integer, ByVal sPeriodo As String, ByVal sFechaIni As String, ByVal sFechaFin As String) As String
        Return SqlKardex("MovtosInventDet", "Round(D.Entrada * D.CostoNeto, 2) As Debe, Round(D.Salida * D.CostoProm, 2) As Haber, D.CostoProm, D.CostoNeto,",
                         sEmpresa, sSucursal, sArticulo, bMensual, iEjercicio, sPeriodo, sFechaIni, sFechaFin, "")
    End Function

    ''' <summary>
    ''' The SQL of an article's kardex by customs entry (MovtosInventDetPedimento: the entries and
    ''' exits of the article under the pedimento sPedimento), with the columns and period of
    ''' EstableceSqlKardex but no costs.
    ''' </summary>
    Public Function EstableceSqlKardexPedimento(ByVal sEmpresa As String, ByVal sSucursal As String, ByVal sPedimento As String, ByVal sArticulo As String, ByVal bMensual As Boolean, ByVal iEjercicio As Integer, ByVal sPeriodo As String, ByVal sFechaIni As String, ByVal sFechaFin As String) As String
        Return SqlKardex("MovtosInventDetPedimento", "", sEmpresa, sSucursal, sArticulo, bMensual, iEjercicio, sPeriodo, sFechaIni, sFechaFin, " And D.Pedimento = " & Literal(sPedimento))
    End Function

    Private Function SqlKardex(ByVal sDetalle As String, ByVal sCostos As String, ByVal sEmpresa As String, ByVal sSucursal As String, ByVal sArticulo As String, ByVal bMensual As Boolean, ByVal iEjercicio As Integer, ByVal sPeriodo As String, ByVal sFechaIni As String, ByVal sFechaFin As String, ByVal sCondicion As String) As String
        Dim dIni, dFin As Date
        If bMensual Then
            dIni = New Date(iEjercicio, NumMes(sPeriodo), 1)
            dFin = dIni.AddMonths(1).AddDays(-1)
        Else
            dIni = Date.ParseExact(Trim(sFechaIni), "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
            dFin = Date.ParseExact(Trim(sFechaFin), "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        End If
        Return "Select M.Movimiento, M.Fecha, M.Tipo, Coalesce(M.Folio, '') As Folio, Coalesce(M.Pedido1, '') As Referencia, D.Entrada, D.Salida, " & sCostos &
               " Coalesce(M.Movimiento1, '') As Movimiento1, Coalesce(M.Id_Sucursal1, '') As Id_Sucursal1, Coalesce(M.AutoNumSuc, '') As AutoNumSuc," &
               " Coalesce(M.Coment1, '') As Coment1, Coalesce(M.Folio_Recosteo, '') As Folio_Recosteo, Coalesce(M.NumeroFactura, '') As NumeroFactura," &
               " M.Estatus, Coalesce(M.Fum, M.Fecha) As Fum, Coalesce(M.Id_Usuario, '') As Id_Usuario, A.Nombre, A.Division, A.Depto, A.Familia" &
               " From MovtosInvent M" &
               " Inner Join " & sDetalle & " D On D.Id_Empresa = M.Id_Empresa And D.Movimiento = M.Movimiento" &
               " Inner Join alm.Articulos A On A.Articulo = D.Articulo" &
               " Where M.Id_Empresa = " & Literal(sEmpresa) & " And D.Id_Sucursal = " & Literal(sSucursal) & " And D.Articulo = " & Literal(sArticulo) & sCondicion &
               " And M.Estatus Not In ('CAPTURA', 'CANCELADO')" &
               " And M.Fecha >= '" & Format(dIni, "yyyy-MM-dd") & " 00:00:00' And M.Fecha <= '" & Format(dFin, "yyyy-MM-dd") & " 23:59:59'" &
               " Order By M.Fecha, M.Movimiento, D.Renglon"
    End Function

    ''' <summary>A value as a quoted SQL literal (quotes doubled), for the SQL that the callers run as it is.</summary>
    Private Function Literal(ByVal sValor As String) As String
        Return "'" & Replace(Trim(sValor), "'", "''") & "'"
    End Function

    ''' <summary>
    ''' Fills a combo with the movement types (OperacionesInv.Tipo, as value and text) of the
    ''' current company; sSucursal and sEntradaSalida, when given, keep those of that branch and
    ''' that class (E, S, TS, TE). bTodos puts a first "Todos" entry of value 0.
    ''' </summary>
    Public Sub pubRellenarOperacionesInvOFI(ByVal Cbo As ComboBox, ByVal bTodos As Boolean, ByVal sSucursal As String, ByVal sEntradaSalida As String)
        Dim Cmd As New SqlCommand("Select Distinct Tipo As Valor, Tipo As Texto From OperacionesInv Where Id_Empresa = @Id_Empresa" &
                                  " And (@Id_Sucursal = '' Or Id_Sucursal = @Id_Sucursal) And (@Entrada_Salida = '' Or Entrada_Salida = @Entrada_Salida) Order By Valor", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@Entrada_Salida", Trim(sEntradaSalida))
        Conexiones.LlenaCombo(Cbo, Cmd, If(bTodos, "Todos", ""))
    End Sub

End Module
