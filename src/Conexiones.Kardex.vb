Imports System.Data.SqlClient

''' <summary>
''' What the kardex screens (frmKardexPorArticulo, frmKardexPedimentoArticulo) read: months,
''' amounts read from the database, the stock of an article at a date, the user's right to see
''' costs and the recalculation of a movement's average cost.
''' </summary>
Partial Public Module Conexiones

    Private ReadOnly Meses() As String = {"ENERO", "FEBRERO", "MARZO", "ABRIL", "MAYO", "JUNIO", "JULIO", "AGOSTO", "SEPTIEMBRE", "OCTUBRE", "NOVIEMBRE", "DICIEMBRE"}

    ''' <summary>The number (1 to 12) of a month named as the period combos list it ("ENERO"...); 0 for any other text.</summary>
    Public Function NumMes(ByVal sMes As String) As Integer
        Return Array.IndexOf(Meses, UCase(Trim(sMes))) + 1
    End Function

    ''' <summary>The name of month iMes (1 to 12), as the period combos list it.</summary>
    Public Function NombreMes(ByVal iMes As Integer) As String
        Return Meses(iMes - 1)
    End Function

    ''' <summary>The last day (28 to 31) of the month named sMes of year iAnio.</summary>
    Public Function UltimoDiaMes(ByVal iAnio As Integer, ByVal sMes As String) As Integer
        Return Date.DaysInMonth(iAnio, NumMes(sMes))
    End Function

    ''' <summary>An amount read from the database: NULL (or anything not numeric) counts as 0.</summary>
    Public Function Valor(ByVal vValor As Object) As Decimal
        If vValor Is Nothing OrElse IsDBNull(vValor) OrElse Not IsNumeric(vValor) Then Return 0
        Return CDec(vValor)
    End Function

    ''' <summary>
    ''' The stock of an article in a branch of sEmpresa at the end of the day sFecha ("yyyy/MM/dd"),
    ''' or at the time sHora ("HH:mm:ss") of that day when given: entries less exits of the posted
    ''' movements up to then, leaving out the movement sMovimiento when given. Runs inside Trans
    ''' when one is given.
    ''' </summary>
    Public Function ExistenciaArticulo(ByVal sArticulo As String, ByVal sEmpresa As String, ByVal sSucursal As String, ByVal sFecha As String, ByVal sHora As String, ByVal sMovimiento As String, ByVal Trans As SqlTransaction) As Decimal
        Dim Cmd As New SqlCommand("Select Coalesce(Sum(D.Entrada - D.Salida), 0) From MovtosInvent M Inner Join MovtosInventDet D On D.Id_Empresa = M.Id_Empresa And D.Movimiento = M.Movimiento" &
                                  " Where M.Id_Empresa = @Id_Empresa And M.Estatus = 'ACTUALIZAD' And D.Id_Sucursal = @Id_Sucursal And D.Articulo = @Articulo" &
                                  " And M.Fecha <= @Fecha And M.Movimiento <> @Movimiento", Glb_cnnServer, Trans)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(sEmpresa))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@Articulo", Trim(sArticulo))
        Cmd.Parameters.AddWithValue("@Fecha", CDate(Trim(sFecha)).Date.Add(If(Trim(sHora) = "", New TimeSpan(23, 59, 59), TimeSpan.Parse(Trim(sHora)))))
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(sMovimiento))
        Return CDec(Cmd.ExecuteScalar())
    End Function

    ''' <summary>
    ''' "SI" when the user of the session may see the warehouse costs (Gob_Usuarios.Alm_Ver_Costos),
    ''' else "NO". The kardex hides its cost columns from the INCLUYENTE profiles that may not.
    ''' </summary>
    Public ReadOnly Property Glb_Alm_Ver_Costos As String
        Get
            Dim Cmd As New SqlCommand("Select Alm_Ver_Costos From Gob_Usuarios Where Usuario = @Usuario", Glb_cnnServer)
            Cmd.Parameters.AddWithValue("@Usuario", Trim(Glb_Usuario))
            Dim Ver As Object = Cmd.ExecuteScalar()
            Return If(Ver Is Nothing OrElse IsDBNull(Ver), "NO", UCase(Trim(Ver.ToString)))
        End Get
    End Property

    ''' <summary>
    ''' Recalculates the average cost (MovtosInventDet.CostoProm) of the lines of a movement of the
    ''' current company in a branch, from the stock and average cost that the posted movements
    ''' before it leave. Gives {error code ("0" when done), message}.
    ''' </summary>
    Public Function ALM_ACTUALIZA_COSTOS_MOVTOSINVENTDET_X_MOVTO(ByVal sSucursal As String, ByVal sMovimiento As String) As String()
        Dim Cmd As New SqlCommand("ALM_ACTUALIZA_COSTOS_MOVTOSINVENTDET_X_MOVTO", Glb_cnnServer)
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(sMovimiento))
        Cmd.Parameters.Add("@iError", SqlDbType.Int).Direction = ParameterDirection.Output
        Cmd.Parameters.Add("@msg", SqlDbType.VarChar, 500).Direction = ParameterDirection.Output
        Cmd.ExecuteNonQuery()
        Return {CStr(Cmd.Parameters("@iError").Value), CStr(Cmd.Parameters("@msg").Value)}
    End Function

End Module
