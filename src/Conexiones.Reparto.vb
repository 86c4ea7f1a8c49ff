Imports System.Data.SqlClient

''' <summary>
''' Deliveries: the delivery orders (Alm_OrdenesReparto, ALM_OrdenesRepartoDet), their drivers,
''' sellers and vehicles, and the region, zone and branch filters of the delivery reports.
''' </summary>
Partial Public Module Conexiones

    ''' <summary>
    ''' Creates a delivery order in CAPTURA through ALM_SP_GeneraOrdenReparto. vParam: 0 company,
    ''' 1 branch, 2 date ("yyyy/MM/dd HH:mm:ss"), 3 type (PROGRAMADO or URGENCIA), 4 driver
    ''' (Nom_Empleados.s_Empleado), 5 vehicle (ActFijos_Vehiculo.Id_Vehiculo). Returns {the new
    ''' order, error (0: none), message}.
    ''' </summary>
    Public Function ALM_SP_GeneraOrdenReparto(ByVal vParam() As String) As String()
        Dim Cmd As New SqlCommand("ALM_SP_GeneraOrdenReparto", Glb_cnnServer)
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(If(vParam(0), "")))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(If(vParam(1), "")))
        Cmd.Parameters.AddWithValue("@Fecha", If(vParam(2), ""))
        Cmd.Parameters.AddWithValue("@Tipo", Trim(If(vParam(3), "")))
        Cmd.Parameters.AddWithValue("@Id_Repartidor", Trim(If(vParam(4), "")))
        Cmd.Parameters.AddWithValue("@Id_Vehiculo", Trim(If(vParam(5), "")))
        Cmd.Parameters.AddWithValue("@Id_Usuario", Glb_Usuario)
        Cmd.Parameters.Add("@Orden", SqlDbType.VarChar, 20).Direction = ParameterDirection.Output
        Dim Resultado() As String = EjecutaSPReparto(Cmd)
        Return {Cmd.Parameters("@Orden").Value.ToString, Resultado(0), Resultado(1)}
    End Function

    ''' <summary>
    ''' Sets the vehicle and the invoices of an order (CAPTURA or TRANSITO) through
    ''' ALM_SP_ModificaFactura_Reparto: Facturas holds one column, the invoices' Movimiento.
    ''' The procedure refuses an invoice that another order not cancelled holds. Returns
    ''' {error (0: none), message}.
    ''' </summary>
    Public Function ALM_SP_ModificaFactura_Reparto(ByVal sOrden As String, ByVal Vehiculo As Object, ByVal Facturas As DataTable) As String()
        Dim Cmd As New SqlCommand("ALM_SP_ModificaFactura_Reparto", Glb_cnnServer)
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Orden", Trim(sOrden))
        Cmd.Parameters.AddWithValue("@Id_Vehiculo", Trim(CStr(If(Vehiculo, ""))))
        Cmd.Parameters.AddWithValue("@Facturas", Facturas)
        Cmd.Parameters.AddWithValue("@Id_Usuario", Glb_Usuario)
        Return EjecutaSPReparto(Cmd)
    End Function

    ''' <summary>
    ''' Applies an action to an order through ALM_SP_ActualizaEstausOrdenReparto. vParam: 0
    ''' company, 1 order, 2 action: the order's own next action (TempAccion: ENVIAR A REPARTO
    ''' takes a CAPTURA order with invoices to TRANSITO, FINALIZAR takes it to FINALIZADO) or
    ''' CANCELAR. Returns {error (0: none), message}.
    ''' </summary>
    Public Function ALM_SP_ActualizaEstausOrdenReparto(ByVal vParam() As String) As String()
        Dim Cmd As New SqlCommand("ALM_SP_ActualizaEstausOrdenReparto", Glb_cnnServer)
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(If(vParam(0), "")))
        Cmd.Parameters.AddWithValue("@Orden", Trim(If(vParam(1), "")))
        Cmd.Parameters.AddWithValue("@Accion", Trim(If(vParam(2), "")))
        Cmd.Parameters.AddWithValue("@Id_Usuario", Glb_Usuario)
        Return EjecutaSPReparto(Cmd)
    End Function

    ''' <summary>
    ''' The printed order of the current company: one row per invoice with the order's header
    ''' (ALM_SP_ImprimeOrdenReparto).
    ''' </summary>
    Public Function ALM_SP_ImprimeOrdenReparto(ByVal sOrden As String) As IDataReader
        Dim Cmd As New SqlCommand("ALM_SP_ImprimeOrdenReparto", Glb_cnnServer)
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@OrdenReparto", Trim(sOrden))
        Return Cmd.ExecuteReader()
    End Function

    ''' <summary>Runs a delivery-order procedure and gives back its outputs {iError, Msg}.</summary>
    Private Function EjecutaSPReparto(ByVal Cmd As SqlCommand) As String()
        Cmd.Parameters.Add("@iError", SqlDbType.Int).Direction = ParameterDirection.Output
        Cmd.Parameters.Add("@Msg", SqlDbType.VarChar, 500).Direction = ParameterDirection.Output
        Cmd.ExecuteNonQuery()
        Return {Cmd.Parameters("@iError").Value.ToString, Cmd.Parameters("@Msg").Value.ToString}
    End Function

    ''' <summary>
    ''' One column (named by sCampo, e.g. "Estatus") of a delivery order of the current company;
    ''' "" when there is no such order or the value is NULL.
    ''' </summary>
    Public Function DameValorOrdenReparto(ByVal sOrden As String, ByVal sCampo As String) As String
        Dim Cmd As New SqlCommand("Select " & Identificador(sCampo) & " From Alm_OrdenesReparto Where Id_Empresa = @Id_Empresa And Orden = @Orden", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Orden", Trim(sOrden))
        Dim Valor As Object = Cmd.ExecuteScalar()
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), "", Valor.ToString.Trim)
    End Function

    ''' <summary>
    ''' Fills a combo with the active vehicles of the current company kept at a branch (value:
    ''' Id_Vehiculo, text: "marca modelo Placa [matricula]"). bTodos puts a first "TODOS" entry.
    ''' </summary>
    Public Sub CargaVehiculoxSucursal(ByVal Cbo As ComboBox, ByVal sSucursal As String, ByVal bTodos As Boolean)
        Dim Cmd As New SqlCommand("Select Id_Vehiculo As Valor, Concat(Marca, ' ', Modelo, ' Placa [', Matricula, ']') As Texto From ActFijos_Vehiculo" &
                                  " Where Id_Empresa = @Id_Empresa And Sucursal = @Sucursal And Estatus = 'ACTIVO' Order By Id_Vehiculo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Sucursal", Trim(sSucursal))
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>
    ''' Fills a combo with the active drivers (Puesto REPARTIDOR) of the current company: value
    ''' s_Empleado (what the orders keep in Id_Repartidor), text the name. sSucursal, when given,
    ''' keeps that branch's alone; bTodos puts a first "TODOS" entry of value 0.
    ''' </summary>
    Public Sub pubRellenarCboRepartidores(ByVal Cbo As ComboBox, ByVal bTodos As Boolean, ByVal sSucursal As String)
        LlenaCombo(Cbo, CmdEmpleados("REPARTIDOR", sSucursal, ""), If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>
    ''' Fills a combo with the active sellers (Puesto VENDEDOR) of the current company: value
    ''' s_Empleado (what the invoices keep in Id_Vendedor), text the name. sSucursal and sNombre,
    ''' when given, keep that branch's and the names that hold the text; bTodos puts a first
    ''' "TODOS" entry of value 0.
    ''' </summary>
    Public Sub pubRellenarCboVendedores(ByVal Cbo As ComboBox, ByVal bTodos As Boolean, ByVal sSucursal As String, ByVal sNombre As String)
        LlenaCombo(Cbo, CmdEmpleados("VENDEDOR", sSucursal, sNombre), If(bTodos, "TODOS", ""))
    End Sub

    Private Function CmdEmpleados(ByVal sPuesto As String, ByVal sSucursal As String, ByVal sNombre As String) As SqlCommand
        Dim Cmd As New SqlCommand("Select NE.s_Empleado As Valor, NE.Nombre As Texto From Nom_Empleados NE Inner Join Nom_Rel_Emp_Emp REE On REE.Id_Empleado = NE.Id_Empleado" &
                                  " Where REE.Id_Empresa = @Id_Empresa And NE.Puesto = @Puesto And NE.Estatus = 'ACTIVO'", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Puesto", sPuesto)
        If Trim(sSucursal) <> "" Then
            Cmd.CommandText &= " And NE.Id_Sucursal = @Id_Sucursal"
            Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        End If
        If Trim(sNombre) <> "" Then
            Cmd.CommandText &= " And NE.Nombre Like @Nombre"
            Cmd.Parameters.AddWithValue("@Nombre", "%" & Trim(sNombre) & "%")
        End If
        Cmd.CommandText &= " Order By NE.Nombre"
        Return Cmd
    End Function

    ''' <summary>
    ''' The filters of the delivery reports, three tables of (id, descripcion "code - name"):
    ''' 0 the regions; 1 the zones of the regions in dtRegiones; 2 the branches of the company
    ''' sEmpresa in those regions and in the zones of dtZonas. dtRegiones and dtZonas hold the
    ''' chosen codes in their first column; one that is Nothing or empty does not filter.
    ''' </summary>
    Public Function RegistroRepartoCargaFiltros(ByVal sEmpresa As String, ByVal dtRegiones As DataTable, ByVal dtZonas As DataTable) As DataSet
        Dim Regiones As List(Of String) = CodigosFiltro(dtRegiones)
        Dim Zonas As List(Of String) = CodigosFiltro(dtZonas)
        Dim Ds As New DataSet

        Dim Cmd As New SqlCommand("Select Id_Region As id, Concat(Id_Region, ' - ', Region) As descripcion From regrep.Regiones Order By Id_Region", Glb_cnnServer)
        LlenaTablaFiltro(Ds, Cmd)

        Cmd = New SqlCommand("", Glb_cnnServer)
        Cmd.CommandText = "Select Z.Id_Zona As id, Concat(Z.Id_Zona, ' - ', Z.Zona) As descripcion From regrep.Zonas Z Where 1 = 1" &
                          FiltroCodigos(Cmd, "Z.Id_Region", "R", Regiones) & " Order By Z.Id_Zona"
        LlenaTablaFiltro(Ds, Cmd)

        Cmd = New SqlCommand("", Glb_cnnServer)
        Cmd.CommandText = "Select S.Id_Sucursal As id, Concat(S.Id_Sucursal, ' - ', S.Nombre) As descripcion From Gob_Sucursales S" &
                          " Inner Join Gob_Rel_DirEmpSuc R On R.Id_Sucursal = S.Id_Sucursal" &
                          " Inner Join regrep.SucursalesZona SZ On SZ.Id_Sucursal = S.Id_Sucursal" &
                          " Inner Join regrep.Zonas Z On Z.Id_Zona = SZ.Id_Zona" &
                          " Where R.Id_Empresa = @Id_Empresa" & FiltroCodigos(Cmd, "Z.Id_Region", "R", Regiones) &
                          FiltroCodigos(Cmd, "Z.Id_Zona", "Z", Zonas) & " Order By S.Id_Sucursal"
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(sEmpresa))
        LlenaTablaFiltro(Ds, Cmd)
        Return Ds
    End Function

    Private Function CodigosFiltro(ByVal Dt As DataTable) As List(Of String)
        Dim Codigos As New List(Of String)
        If Dt Is Nothing OrElse Dt.Columns.Count = 0 Then Return Codigos
        For Each Fila As DataRow In Dt.Rows
            If Trim(Fila(0).ToString) <> "" Then Codigos.Add(Trim(Fila(0).ToString))
        Next
        Return Codigos
    End Function

    ''' <summary>" And Columna In (@X0, @X1...)" with its parameters on Cmd; "" when there are no codes.</summary>
    Private Function FiltroCodigos(ByVal Cmd As SqlCommand, ByVal sColumna As String, ByVal sPrefijo As String, ByVal Codigos As List(Of String)) As String
        If Codigos.Count = 0 Then Return ""
        Dim Nombres As New List(Of String)
        For i As Integer = 0 To Codigos.Count - 1
            Nombres.Add("@" & sPrefijo & i)
            Cmd.Parameters.AddWithValue("@" & sPrefijo & i, Codigos(i))
        Next
        Return " And " & sColumna & " In (" & String.Join(", ", Nombres) & ")"
    End Function

    Private Sub LlenaTablaFiltro(ByVal Ds As DataSet, ByVal Cmd As SqlCommand)
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Ds, "Tabla" & Ds.Tables.Count)
        End Using
    End Sub

End Module
