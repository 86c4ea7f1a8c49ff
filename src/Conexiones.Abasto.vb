Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' The sales back-order query (frmPedidosVtaEnBackOrder): its lists of companies, sales regions,
''' zones, branches, segments and channels, the sort of its grid and its procedure.
''' </summary>
Partial Module Conexiones

    ''' <summary>Fills a multi-selection list with the companies (Id_Empresa).</summary>
    Public Sub RellenarListaEmpresas(ByVal Lista As ListBox)
        LlenaLista(Lista, New SqlCommand("Select Id_Empresa From Gob_Empresas Order By Id", Glb_cnnServer))
    End Sub

    ''' <summary>
    ''' Fills a list with the sales regions (prov.Regiones) that hold branches of the companies of
    ''' dtEmpresas, as "code - name" with a two-character code.
    ''' </summary>
    Public Sub RellenarListaRegiones(ByVal Lista As ListBox, ByVal dtEmpresas As DataTable)
        Dim Cmd As New SqlCommand("", Glb_cnnServer)
        Cmd.CommandText = "Select Distinct R.Id_Region, R.Id_Region + ' - ' + R.Nombre As Texto From prov.Regiones R" &
                          " Inner Join prov.Zonas Z On Z.Id_Region = R.Id_Region Inner Join prov.ZonasSucursales S On S.Id_Zona = Z.Id_Zona" &
                          " Where S.Id_Empresa In (" & ListaParametros(Cmd, "@E", dtEmpresas) & ") Order By R.Id_Region"
        LlenaLista(Lista, Cmd, 1)
    End Sub

    ''' <summary>
    ''' Fills a list with the zones (prov.Zonas) of the regions of dtRegiones (their two-character
    ''' codes), as "code - name"; with dtEmpresas, only zones that hold branches of those companies.
    ''' </summary>
    Public Sub RellenarListaZonas(ByVal Lista As ListBox, ByVal dtRegiones As DataTable, Optional ByVal dtEmpresas As DataTable = Nothing)
        Dim Cmd As New SqlCommand("", Glb_cnnServer)
        Cmd.CommandText = "Select Distinct Z.Id_Zona, Z.Id_Zona + ' - ' + Z.Nombre As Texto From prov.Zonas Z" &
                          " Inner Join prov.ZonasSucursales S On S.Id_Zona = Z.Id_Zona" &
                          " Where Z.Id_Region In (" & ListaParametros(Cmd, "@R", dtRegiones) & ")" & FiltroEmpresas(Cmd, dtEmpresas) & " Order By Z.Id_Zona"
        LlenaLista(Lista, Cmd, 1)
    End Sub

    ''' <summary>
    ''' Fills a list with the active branches (Id_Sucursal) of the zones of dtZonas; with
    ''' dtEmpresas, only branches of those companies.
    ''' </summary>
    Public Sub RellenarListaSucursales(ByVal Lista As ListBox, ByVal dtZonas As DataTable, Optional ByVal dtEmpresas As DataTable = Nothing)
        Dim Cmd As New SqlCommand("", Glb_cnnServer)
        Cmd.CommandText = "Select Distinct S.Id_Sucursal From prov.ZonasSucursales S Inner Join Gob_Sucursales G On G.Id_Sucursal = S.Id_Sucursal" &
                          " Where G.Estatus = 'ACTIVO' And S.Id_Zona In (" & ListaParametros(Cmd, "@Z", dtZonas) & ")" & FiltroEmpresas(Cmd, dtEmpresas) & " Order By S.Id_Sucursal"
        LlenaLista(Lista, Cmd)
    End Sub

    ''' <summary>
    ''' Fills a list with the customers' segments (sTipo "SEGMENTO") or channels ("CANAL") of
    ''' prov.SegmentosCanales. bLimpiar empties the list first.
    ''' </summary>
    Public Sub pubRellenarSegmentosCanalaes(ByVal Lista As ListBox, ByVal sTipo As String, ByVal bLimpiar As Boolean)
        If bLimpiar Then Lista.Items.Clear()
        Dim Cmd As New SqlCommand("Select Clave From prov.SegmentosCanales Where Tipo = @Tipo Order By Clave", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Tipo", UCase(Trim(sTipo)))
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            While Dr.Read()
                Lista.Items.Add(Dr(0).ToString.Trim)
            End While
        End Using
    End Sub

    ''' <summary>
    ''' The sales-order lines in back order (prov.SPR_Listar_PedidosVta_BackOrderVtas) of the
    ''' branches of dtSucursales, dated from sFechaIni to sFechaFin (as Pub_FechayHora_Str gives
    ''' them); dtEmpresas, dtSegmentos and dtCanales (column "valor") limit them when they hold
    ''' rows. sCliente limits them when not "" nor "000000" (no customer), sEstatus ("BACKORDER",
    ''' "FACTURADO", "OMITIDO") when not "";
    ''' sMoneda is the currency of the orders (SAT code). The caller reads the rows.
    ''' </summary>
    Public Function Prov_SPR_Listar_PedidosVta_BackOrderVtas(ByVal dtEmpresas As DataTable, ByVal dtSegmentos As DataTable, ByVal dtCanales As DataTable,
                                                             ByVal dtSucursales As DataTable, ByVal sCliente As String, ByVal sEstatus As String,
                                                             ByVal sMoneda As String, ByVal sFechaIni As String, ByVal sFechaFin As String) As SqlDataReader
        Dim Cmd As New SqlCommand("Prov.SPR_Listar_PedidosVta_BackOrderVtas", Glb_cnnServer)
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.Add("@Empresas", SqlDbType.Structured).Value = dtEmpresas
        Cmd.Parameters.Add("@Segmentos", SqlDbType.Structured).Value = dtSegmentos
        Cmd.Parameters.Add("@Canales", SqlDbType.Structured).Value = dtCanales
        Cmd.Parameters.Add("@Sucursales", SqlDbType.Structured).Value = dtSucursales
        Cmd.Parameters.AddWithValue("@Cliente", Trim(sCliente))
        Cmd.Parameters.AddWithValue("@Estatus", Trim(sEstatus))
        Cmd.Parameters.AddWithValue("@Moneda", Trim(sMoneda))
        Cmd.Parameters.AddWithValue("@FechaIni", sFechaIni)
        Cmd.Parameters.AddWithValue("@FechaFin", sFechaFin)
        Return Cmd.ExecuteReader()
    End Function

    ''' <summary>
    ''' Sorts a grid column by value: numbers as numbers, dates written dd/MM/yyyy as dates, the
    ''' rest as text (empty cells first).
    ''' </summary>
    Public Sub OrdenaGrid(ByVal sender As Object, ByVal e As DataGridViewSortCompareEventArgs)
        Dim Texto1 As String = Convert.ToString(e.CellValue1).Trim
        Dim Texto2 As String = Convert.ToString(e.CellValue2).Trim
        Dim Fecha1, Fecha2 As Date
        If IsNumeric(Texto1) And IsNumeric(Texto2) Then
            e.SortResult = Decimal.Compare(CDec(Texto1), CDec(Texto2))
        ElseIf Date.TryParseExact(Texto1, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, Fecha1) And
               Date.TryParseExact(Texto2, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, Fecha2) Then
            e.SortResult = Date.Compare(Fecha1, Fecha2)
        Else
            e.SortResult = String.Compare(Texto1, Texto2, StringComparison.CurrentCultureIgnoreCase)
        End If
        e.Handled = True
    End Sub

    ''' <summary>Fills a list with column iColumna of Cmd's rows, as text.</summary>
    Private Sub LlenaLista(ByVal Lista As ListBox, ByVal Cmd As SqlCommand, Optional ByVal iColumna As Integer = 0)
        Lista.Items.Clear()
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            While Dr.Read()
                Lista.Items.Add(Dr(iColumna).ToString.Trim)
            End While
        End Using
    End Sub

    ''' <summary>
    ''' The parameters (named sPrefijo0, sPrefijo1...) of the "valor" column of Dt's rows, as the
    ''' inside of an In list; "Null", which matches nothing, when Dt has no rows.
    ''' </summary>
    Private Function ListaParametros(ByVal Cmd As SqlCommand, ByVal sPrefijo As String, ByVal Dt As DataTable) As String
        Dim Nombres As New List(Of String)
        For Each Renglon As DataRow In Dt.Rows
            Nombres.Add(sPrefijo & Nombres.Count)
            Cmd.Parameters.AddWithValue(Nombres.Last, Trim(Renglon("valor").ToString))
        Next
        If Nombres.Count = 0 Then Return "Null"
        Return String.Join(", ", Nombres)
    End Function

    ''' <summary>Limits a branch query (alias S of prov.ZonasSucursales) to the companies of dtEmpresas, when given.</summary>
    Private Function FiltroEmpresas(ByVal Cmd As SqlCommand, ByVal dtEmpresas As DataTable) As String
        If dtEmpresas Is Nothing Then Return ""
        Return " And S.Id_Empresa In (" & ListaParametros(Cmd, "@E", dtEmpresas) & ")"
    End Function

End Module
