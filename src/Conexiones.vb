Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' The database access that every screen shares.
''' </summary>
Public Module Conexiones

    Private cnnServer As SqlConnection

    ''' <summary>
    ''' The one connection of the program: the same instance on every call, open, and opened
    ''' again after a Dispose(). Its connection string is the setting "calvaTix" of app.config.
    ''' </summary>
    Public ReadOnly Property Glb_cnnServer() As SqlConnection
        Get
            If cnnServer Is Nothing Then cnnServer = New SqlConnection
            If cnnServer.State <> ConnectionState.Open Then
                cnnServer.ConnectionString = ConfigurationManager.ConnectionStrings("calvaTix").ConnectionString
                cnnServer.Open()
            End If
            Return cnnServer
        End Get
    End Property

    ''' <summary>
    ''' Sets the globals of the user that logged in.
    ''' </summary>
    Public Sub CargaDatosUsuario(ByVal sUsuario As String)
        Dim Cmd As New SqlCommand("Select Id, Usuario, Grupo, Perfil, TipoPerfil, Id_Sucursal From Gob_Usuarios Where Usuario = @Usuario", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Usuario", sUsuario)
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            Dr.Read()
            Glb_Id_Usuario = Dr("Id")
            Glb_Usuario = Dr("Usuario").ToString.Trim
            Glb_GrupoUsuario = Dr("Grupo")
            Glb_PerfilUsuario = Dr("Perfil").ToString.Trim
            Glb_TipoPerfil = Dr("TipoPerfil").ToString.Trim
            Glb_Id_Sucursal = Dr("Id_Sucursal").ToString.Trim
        End Using
        GlbRutaAccesoReportes = ConfigurationManager.AppSettings("RutaAccesoReportes")
        GlbXmlRutaAccesoReportes = ConfigurationManager.AppSettings("RutaXmlAccesoReportes")
        Glb_Modulo = ConfigurationManager.AppSettings("Modulo")
        Glb_Prefijo_Reporte = ConfigurationManager.AppSettings("PrefijoReporte")
    End Sub

    ' ---------------------------------------------------------------------------------------
    ' Dates as the screens' SQL and controls take them.
    ' ---------------------------------------------------------------------------------------

    ''' <summary>
    ''' A date as the text that the screens put into their SQL and hand to the movement
    ''' procedures: "yyyy/MM/dd HH:mm:ss". iOpcion 0 keeps the time of dFecha, 1 gives the start
    ''' of its day (00:00:00) and 2 the end of its day (23:59:59), so that 1 and 2 bound a range
    ''' of whole days.
    ''' </summary>
    Public Function Pub_FechayHora_Str(ByVal dFecha As Date, ByVal iOpcion As Integer) As String
        Select Case iOpcion
            Case 1
                dFecha = dFecha.Date
            Case 2
                dFecha = dFecha.Date.AddDays(1).AddSeconds(-1)
        End Select
        Return dFecha.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' A date read from the database (or taken from the clock) as a date picker shows it:
    ''' iOpcion 0 gives the day alone, any other value keeps the time. A NULL gives today.
    ''' </summary>
    Public Function Pub_Muestra_Fecha(ByVal vFecha As Object, ByVal iOpcion As Integer) As Date
        Dim dFecha As Date = If(IsDBNull(vFecha) OrElse vFecha Is Nothing, Date.Today, CDate(vFecha))
        Return If(iOpcion = 0, dFecha.Date, dFecha)
    End Function

    ' ---------------------------------------------------------------------------------------
    ' Company, users and permissions.
    ' ---------------------------------------------------------------------------------------

    ''' <summary>
    ''' Fills the company globals that the reports print (name, address, city, RFC, phone) from
    ''' Gob_Empresas. An unknown company leaves them empty.
    ''' </summary>
    Public Sub DatosEmpresa(ByVal sEmpresa As String)
        GLb_NombreEmpresa = ""
        Glb_DomicilioEmpresa = ""
        Glb_CiudadEdoPaisEmpresa = ""
        Glb_Rfc_Empresa = ""
        Glb_TelefonoEmpresa = ""
        Dim Cmd As New SqlCommand("Select Nombre, Domicilio, CiudadEdoPais, Rfc, Telefono From Gob_Empresas Where Id_Empresa = @Id_Empresa", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(sEmpresa))
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            If Dr.Read() Then
                GLb_NombreEmpresa = Dr("Nombre").ToString.Trim
                Glb_DomicilioEmpresa = Dr("Domicilio").ToString.Trim
                Glb_CiudadEdoPaisEmpresa = Dr("CiudadEdoPais").ToString.Trim
                Glb_Rfc_Empresa = Dr("Rfc").ToString.Trim
                Glb_TelefonoEmpresa = Dr("Telefono").ToString.Trim
            End If
        End Using
    End Sub

    ''' <summary>
    ''' True when the user (by name, as Glb_Usuario holds it) has the permission in
    ''' Gob_UsuariosPermisos.
    ''' </summary>
    Public Function ChecaPermisoDeUsuario(ByVal sUsuario As Object, ByVal sPermiso As String) As Boolean
        Dim Cmd As New SqlCommand("Select Count(*) From Gob_UsuariosPermisos Where Id_Usuario = @Usuario And TipoPermiso = @Permiso", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Usuario", Trim(CStr(If(sUsuario, ""))))
        Cmd.Parameters.AddWithValue("@Permiso", Trim(sPermiso))
        Return CInt(Cmd.ExecuteScalar()) > 0
    End Function

    ''' <summary>
    ''' Fills a combo with the active users. sCampo is the Gob_Usuarios column that becomes the
    ''' value (the screens pass "usuario", the name that the movements keep in id_usuario); the
    ''' text is the user name. bTodos puts a first "TODOS" entry of value 0, kept as the number
    ''' that the screens select (SelectedValue = 0) beside the users' text values.
    ''' </summary>
    Public Sub CargaUsuarios(ByVal Cbo As ComboBox, ByVal bTodos As Boolean, ByVal sCampo As String)
        Dim Cmd As New SqlCommand("Select " & Identificador(sCampo) & " As Valor, Usuario As Texto From Gob_Usuarios Where Estatus = 'ACTIVO' Order By Usuario", Glb_cnnServer)
        Dim Dt As New DataTable
        Dt.Columns.Add("Valor", GetType(Object))
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""), Dt)
    End Sub

    ' ---------------------------------------------------------------------------------------
    ' Companies and branches.
    ' ---------------------------------------------------------------------------------------

    ''' <summary>
    ''' Fills a combo with the companies (value: Gob_Empresas.Id, the key that the workshop tables
    ''' keep; text: Id_Empresa). bTodas puts a first "TODAS" entry of value 0.
    ''' </summary>
    Public Sub pubRellenarCboEmpresas(ByVal Cbo As ComboBox, ByVal bTodas As Boolean)
        Dim Cmd As New SqlCommand("Select Id As Valor, Id_Empresa As Texto From Gob_Empresas Order By Id", Glb_cnnServer)
        LlenaCombo(Cbo, Cmd, If(bTodas, "TODAS", ""))
    End Sub

    ''' <summary>
    ''' Fills a combo with the active branches of the current company (Glb_Id_Empresa): the text
    ''' is Id_Sucursal and the value Gob_Sucursales.Id, so that a value of 0 is the first
    ''' "TODAS" entry that bTodas adds. Tipos limits the list to those branch types (cve_Tipo):
    ''' an array or a comma-separated text; empty or Nothing gives every type.
    ''' </summary>
    Public Sub pubRellenarCboSucursales(ByVal Cbo As ComboBox, ByVal bTodas As Boolean, Optional ByVal Tipos As Object = Nothing)
        Dim Cmd As New SqlCommand("", Glb_cnnServer)
        Dim Sql As String = SqlSucursales(Cmd, Glb_Id_Empresa)
        Dim Lista As New List(Of String)
        If TypeOf Tipos Is String Then
            Lista.AddRange(CStr(Tipos).Split(","c))
        ElseIf TypeOf Tipos Is IEnumerable Then
            For Each Tipo As Object In CType(Tipos, IEnumerable)
                Lista.Add(CStr(Tipo))
            Next
        End If
        Lista.RemoveAll(Function(t) Trim(t) = "")
        If Lista.Count > 0 Then
            Dim Nombres As New List(Of String)
            For i As Integer = 0 To Lista.Count - 1
                Nombres.Add("@Tipo" & i)
                Cmd.Parameters.AddWithValue("@Tipo" & i, CInt(Val(Lista(i))))
            Next
            Sql &= " And S.Cve_Tipo In (" & String.Join(", ", Nombres) & ")"
        End If
        Cmd.CommandText = Sql & " Order By R.Id_Sucursal"
        LlenaCombo(Cbo, Cmd, If(bTodas, "TODAS", ""))
    End Sub

    ''' <summary>
    ''' Fills a combo with the active branches of sEmpresa that the user's group holds.
    ''' Opciones is {group of the user (Glb_GrupoUsuario), add a first "Todas" entry (Boolean)}.
    ''' The ADMINISTRADOR and AUDITORIA profiles see every branch of the company.
    ''' </summary>
    Public Sub pubRellenarCboSucursales(ByVal Cbo As ComboBox, ByVal sEmpresa As String, ByVal Opciones As Object())
        Dim Cmd As New SqlCommand("", Glb_cnnServer)
        Cmd.CommandText = SqlSucursales(Cmd, sEmpresa) & SqlGrupo(Cmd, Opciones(0)) & " Order By R.Id_Sucursal"
        LlenaCombo(Cbo, Cmd, If(CBool(Opciones(1)), "Todas", ""))
    End Sub

    ''' <summary>
    ''' Fills a branch combo of the transfer screens for sEmpresa: iOpcion 1 lists every active
    ''' branch of the company, 2 only those of the user's group Grupo (every one for the
    ''' ADMINISTRADOR and AUDITORIA profiles). bTodas adds a first "TODAS" entry of value 0;
    ''' sExcluir, when given, leaves that branch out. Text and value as in
    ''' pubRellenarCboSucursales.
    ''' </summary>
    Public Sub pubRellenarCboSucursalesTrapasos(ByVal Cbo As ComboBox, ByVal sEmpresa As String, ByVal Grupo As Object, ByVal iOpcion As Integer, ByVal bTodas As Boolean, ByVal sExcluir As String)
        Dim Cmd As New SqlCommand("", Glb_cnnServer)
        Dim Sql As String = SqlSucursales(Cmd, sEmpresa)
        If iOpcion = 2 Then Sql &= SqlGrupo(Cmd, Grupo)
        If Trim(sExcluir) <> "" Then
            Sql &= " And R.Id_Sucursal <> @Excluir"
            Cmd.Parameters.AddWithValue("@Excluir", Trim(sExcluir))
        End If
        Cmd.CommandText = Sql & " Order By R.Id_Sucursal"
        LlenaCombo(Cbo, Cmd, If(bTodas, "TODAS", ""))
    End Sub

    ''' <summary>
    ''' The key of a branch of the current company (Gob_Rel_DirEmpSuc.Clave), the store key that
    ''' Existencias uses (its Tienda column). "" when the branch is not the company's.
    ''' </summary>
    Public Function pubTraerClaveSucursal(ByVal sSucursal As String) As String
        Dim Cmd As New SqlCommand("Select Clave From Gob_Rel_DirEmpSuc Where Id_Empresa = @Id_Empresa And Id_Sucursal = @Id_Sucursal", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        Dim Clave As Object = Cmd.ExecuteScalar()
        Return If(Clave Is Nothing OrElse IsDBNull(Clave), "", Clave.ToString.Trim)
    End Function

    ''' <summary>The active branches of a company, for the branch combos.</summary>
    Private Function SqlSucursales(ByVal Cmd As SqlCommand, ByVal sEmpresa As String) As String
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(sEmpresa))
        Return "Select S.Id As Valor, R.Id_Sucursal As Texto From Gob_Rel_DirEmpSuc R Inner Join Gob_Sucursales S On S.Id_Sucursal = R.Id_Sucursal" &
               " Where R.Id_Empresa = @Id_Empresa And R.Estatus = 1 And S.Estatus = 'ACTIVO'"
    End Function

    ''' <summary>Limits the branches to those of a user group, except for the profiles that see every branch.</summary>
    Private Function SqlGrupo(ByVal Cmd As SqlCommand, ByVal Grupo As Object) As String
        If Glb_PerfilUsuario = "ADMINISTRADOR" Or Glb_PerfilUsuario = "AUDITORIA" Then Return ""
        Cmd.Parameters.AddWithValue("@Grupo", CInt(Val(If(Grupo, 0))))
        Return " And R.Id_Sucursal In (Select Elemento From Gob_Gruposdet Where Tipo = 'SUCURSAL' And Id_Grupo = @Grupo)"
    End Function

    ' ---------------------------------------------------------------------------------------
    ' Catalogues: articles, their structure, brands, suppliers, customers.
    ' ---------------------------------------------------------------------------------------

    ''' <summary>
    ''' The name of an article of alm.Articulos, "NO LOCALIZADO" when there is none, "" for an
    ''' empty code. It also leaves the article in the globals that the screens read right after:
    ''' Glb_Articulo (the code, "" when not found), Glb_NombreArticulo, Glb_EstatusArticulo,
    ''' Glb_DivisionArt, Glb_DeptoArt, Glb_FamiliaArt, Glb_UnidadVtaArticulo, and for the company
    ''' and sSucursal (every branch when "") its stock (Glb_ExistenciaArt) and its last average
    ''' cost of a posted movement (Glb_CostoPromArt).
    ''' </summary>
    Public Function TraeArticulo(ByVal sArticulo As String, ByVal sSucursal As String) As String
        Glb_Articulo = "" : Glb_NombreArticulo = "" : Glb_EstatusArticulo = ""
        Glb_DivisionArt = "" : Glb_DeptoArt = "" : Glb_FamiliaArt = "" : Glb_UnidadVtaArticulo = ""
        Glb_ExistenciaArt = "0" : Glb_CostoPromArt = "0"
        If Trim(sArticulo) = "" Then Return ""

        Dim Cmd As New SqlCommand("Select Articulo, Nombre, Estatus, Division, Depto, Familia, UnidadVta From alm.Articulos Where Articulo = @Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Articulo", Trim(sArticulo))
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            If Not Dr.Read() Then Return "NO LOCALIZADO"
            Glb_Articulo = Dr("Articulo").ToString.Trim
            Glb_NombreArticulo = Dr("Nombre").ToString.Trim
            Glb_EstatusArticulo = Dr("Estatus").ToString.Trim
            Glb_DivisionArt = Dr("Division").ToString.Trim
            Glb_DeptoArt = Dr("Depto").ToString.Trim
            Glb_FamiliaArt = Dr("Familia").ToString.Trim
            Glb_UnidadVtaArticulo = Dr("UnidadVta").ToString.Trim
        End Using

        Cmd = New SqlCommand("Select Coalesce(Sum(Existencia), 0) From Existencias Where Id_Empresa = @Id_Empresa And Articulo = @Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Articulo", Glb_Articulo)
        If Trim(sSucursal) <> "" Then
            Cmd.CommandText &= " And Tienda = @Tienda"
            Cmd.Parameters.AddWithValue("@Tienda", pubTraerClaveSucursal(sSucursal))
        End If
        Glb_ExistenciaArt = CStr(CDec(Cmd.ExecuteScalar()))

        Cmd = New SqlCommand("Select Top 1 D.CostoProm From MovtosInvent M Inner Join MovtosInventDet D On D.Id_Empresa = M.Id_Empresa And D.Movimiento = M.Movimiento" &
                             " Where M.Id_Empresa = @Id_Empresa And M.Estatus = 'ACTUALIZAD' And D.Articulo = @Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Articulo", Glb_Articulo)
        If Trim(sSucursal) <> "" Then
            Cmd.CommandText &= " And D.Id_Sucursal = @Id_Sucursal"
            Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        End If
        Cmd.CommandText &= " Order By M.Fecha Desc"
        Dim Costo As Object = Cmd.ExecuteScalar()
        If Costo IsNot Nothing AndAlso Not IsDBNull(Costo) Then Glb_CostoPromArt = CStr(CDec(Costo))

        Return Glb_NombreArticulo
    End Function

    ''' <summary>
    ''' How many articles of alm.Articulos have sValor in the column that sCampo names: "" or
    ''' "ARTICULO" the code, "codbarra_a1" the bar code. Runs inside Trans when one is given.
    ''' </summary>
    Public Function ExisteArticulo(ByVal sValor As String, ByVal sCampo As String, ByVal Trans As SqlTransaction) As Integer
        Dim Columna As String = If(LCase(Trim(sCampo)) = "codbarra_a1", "CodigoBarra", "Articulo")
        Dim Cmd As New SqlCommand("Select Count(*) From alm.Articulos Where " & Columna & " = @Valor", Glb_cnnServer, Trans)
        Cmd.Parameters.AddWithValue("@Valor", Trim(sValor))
        Return CInt(Cmd.ExecuteScalar())
    End Function

    ''' <summary>
    ''' Fills a combo with the divisions (value: code, text: name). bTodos puts a first "TODOS"
    ''' entry of value "0".
    ''' </summary>
    Public Sub CargaDivisiones(ByVal Cbo As ComboBox, ByVal bTodos As Boolean)
        Dim Cmd As New SqlCommand("Select Division As Valor, Nombre As Texto From alm.Divisiones Order By Nombre", Glb_cnnServer)
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>
    ''' Fills a combo with the departments (value: code, text: name); with a division other than
    ''' "" or "0", only those that have a family in it. bTodos puts a first "TODOS" entry.
    ''' </summary>
    Public Sub CargaDepartamentos(ByVal Cbo As ComboBox, ByVal sDivision As String, ByVal bTodos As Boolean)
        Dim Cmd As New SqlCommand("Select Depto As Valor, Nombre As Texto From alm.Departamentos", Glb_cnnServer)
        If Trim(sDivision) <> "" And Trim(sDivision) <> "0" Then
            Cmd.CommandText &= " Where Depto In (Select Depto From alm.Familias Where Division = @Division)"
            Cmd.Parameters.AddWithValue("@Division", Trim(sDivision))
        End If
        Cmd.CommandText &= " Order By Nombre"
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>
    ''' Fills a combo with the families (value: code, text: name) of a division and department;
    ''' a division or department that is Nothing, "" or "0" (the TODOS entry) does not filter.
    ''' bTodos puts a first "TODOS" entry.
    ''' </summary>
    Public Sub CargaFamilias(ByVal Cbo As ComboBox, ByVal Division As Object, ByVal Depto As Object, ByVal bTodos As Boolean)
        Dim Cmd As New SqlCommand("Select Familia As Valor, Nombre As Texto From alm.Familias Where 1 = 1", Glb_cnnServer)
        Dim sDivision As String = Trim(CStr(If(Division, "")))
        Dim sDepto As String = Trim(CStr(If(Depto, "")))
        If sDivision <> "" And sDivision <> "0" Then
            Cmd.CommandText &= " And Division = @Division"
            Cmd.Parameters.AddWithValue("@Division", sDivision)
        End If
        If sDepto <> "" And sDepto <> "0" Then
            Cmd.CommandText &= " And Depto = @Depto"
            Cmd.Parameters.AddWithValue("@Depto", sDepto)
        End If
        Cmd.CommandText &= " Order By Nombre"
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>
    ''' Fills a combo with the active brands of the current company that are shown for sTipo
    ''' ("ARTICULOS", "MAQUINARIA", "HERRAMIENTA", "VEHICULOS", "EQCOMPUTO" or "MOBILIARIO": the
    ''' Ver_ flag of Marcas). Value: Id_Marca as text (as the articles keep it in their Marca
    ''' column), text: Marca. bTodos puts a first "TODOS" entry.
    ''' </summary>
    Public Sub CargaMarcas(ByVal Cbo As ComboBox, ByVal sTipo As String, ByVal bTodos As Boolean)
        Dim Cmd As New SqlCommand("Select Cast(Id_Marca As VarChar(10)) As Valor, Marca As Texto From Marcas Where Id_Empresa = @Id_Empresa And Estatus = 1", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Select Case UCase(Trim(sTipo))
            Case "ARTICULOS", "MAQUINARIA", "HERRAMIENTA", "VEHICULOS", "EQCOMPUTO", "MOBILIARIO"
                Cmd.CommandText &= " And Ver_" & UCase(Trim(sTipo)) & " = 1"
        End Select
        Cmd.CommandText &= " Order By Marca"
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>
    ''' The name of a supplier of the company sEmpresa (the current one when "") looked up by the
    ''' Proveedores column that sCampo names (the screens pass "PROVEEDOR", the code). Leaves its
    ''' status in Glb_EstatusProveedor ("NORMAL" for one that may be used); "" and "" when there
    ''' is none.
    ''' </summary>
    Public Function TraeProveedor(ByVal sValor As String, ByVal sEmpresa As String, ByVal sCampo As String) As String
        Glb_EstatusProveedor = ""
        If Trim(sValor) = "" Then Return ""
        Dim Cmd As New SqlCommand("Select Nombre, Estatus From Proveedores Where Id_Empresa = @Id_Empresa And " & Identificador(sCampo) & " = @Valor", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", If(Trim(sEmpresa) = "", Trim(Glb_Id_Empresa), Trim(sEmpresa)))
        Cmd.Parameters.AddWithValue("@Valor", Trim(sValor))
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            If Not Dr.Read() Then Return ""
            Glb_EstatusProveedor = Dr("Estatus").ToString.Trim
            Return Dr("Nombre").ToString.Trim
        End Using
    End Function

    ''' <summary>
    ''' Looks a customer up by code and leaves it in Glb_IdCliente and Glb_NombreCliente (the
    ''' name is "" when there is no such customer).
    ''' </summary>
    Public Sub CLI_SP_TraerDatosxCliente(ByVal sCliente As String)
        Glb_IdCliente = Trim(sCliente)
        Glb_NombreCliente = ""
        Dim Cmd As New SqlCommand("Select Nombre From Clientes Where Id_Cliente = @Id_Cliente", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Cliente", Trim(sCliente))
        Dim Nombre As Object = Cmd.ExecuteScalar()
        If Nombre IsNot Nothing AndAlso Not IsDBNull(Nombre) Then Glb_NombreCliente = Nombre.ToString.Trim
    End Sub

    ' ---------------------------------------------------------------------------------------
    ' Warehouse movements.
    ' ---------------------------------------------------------------------------------------

    ''' <summary>
    ''' Fills a combo with the movement types (OperacionesInv.Tipo, as value and text) of the
    ''' company and branch (every branch when "" or TODAS) whose Entrada_Salida is one of
    ''' sEntradaSalida, written as the inside of a quoted SQL list ("E','S','TS','TE"); sTipo,
    ''' when given, keeps that type alone. bTodos puts a first "TODOS" entry of value "0".
    ''' </summary>
    Public Sub CargaTipoMovimientosAlmacen(ByVal Cbo As ComboBox, ByVal sEmpresa As String, ByVal sSucursal As String, ByVal sEntradaSalida As String, ByVal bTodos As Boolean, ByVal sTipo As String)
        Dim Cmd As New SqlCommand("Select Distinct Tipo As Valor, Tipo As Texto From OperacionesInv Where Id_Empresa = @Id_Empresa", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(sEmpresa))
        If Trim(sSucursal) <> "" And UCase(Trim(sSucursal)) <> "TODAS" And UCase(Trim(sSucursal)) <> "TODOS" Then
            Cmd.CommandText &= " And Id_Sucursal = @Id_Sucursal"
            Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        End If
        Dim Clases() As String = Split(Replace(Trim(sEntradaSalida), "'", " "), ",")
        If Trim(sEntradaSalida) <> "" Then
            Dim Nombres As New List(Of String)
            For i As Integer = 0 To Clases.Length - 1
                Nombres.Add("@ES" & i)
                Cmd.Parameters.AddWithValue("@ES" & i, Trim(Clases(i)))
            Next
            Cmd.CommandText &= " And Entrada_Salida In (" & String.Join(", ", Nombres) & ")"
        End If
        If Trim(sTipo) <> "" Then
            Cmd.CommandText &= " And Tipo = @Tipo"
            Cmd.Parameters.AddWithValue("@Tipo", Trim(sTipo))
        End If
        Cmd.CommandText &= " Order By Valor"
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>
    ''' One column (named by sCampo, e.g. "Estatus") of a movement of MovtosInvent, found by
    ''' company, branch and movement number; "" when there is no such movement or the value is
    ''' NULL.
    ''' </summary>
    Public Function DameValorMovtoAlmacen(ByVal sEmpresa As Object, ByVal sSucursal As String, ByVal sMovimiento As String, ByVal sCampo As String) As String
        Dim Cmd As New SqlCommand("Select " & Identificador(sCampo) & " From MovtosInvent Where Id_Empresa = @Id_Empresa And Id_Sucursal = @Id_Sucursal And Movimiento = @Movimiento", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(CStr(If(sEmpresa, ""))))
        Cmd.Parameters.AddWithValue("@Id_Sucursal", Trim(sSucursal))
        Cmd.Parameters.AddWithValue("@Movimiento", Trim(sMovimiento))
        Dim Valor As Object = Cmd.ExecuteScalar()
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), "", Valor.ToString.Trim)
    End Function

    ''' <summary>
    ''' The SQL of a movement's header for its printed report; the caller runs it as it is, so the
    ''' movement goes into the text (checked by LiteralSql). A custody movement (sTipo ENTRADA or
    ''' SALIDA, in movtosSinInv) gives Sucursal, TipoMovimiento, Folio, Fecha, Estatus, Concepto,
    ''' Recibe, Entrega and id_Usuario. Any other movement (MovtosInvent) gives one row with
    ''' what the transfer, conversion, receipt, return and daily-movement reports read: the
    ''' branches (id_sucursal, SucOrigen, SucDestino), type (Tipo, TipoMovimiento), folio (Folio,
    ''' FolioAlmacen), Fecha, Estatus, Concepto (= Coment1), Comentarios, the reference document
    ''' (DoctoRef, FolioDoctoRef: the linked movement, else the origin document), the origin
    ''' document (DoctoOrigen, FolioDoctoOrigen, FechaDoctoOrigen), Referencia and
    ''' MovimientoRecPed (the linked movement), the supplier and its address, the purchase order
    ''' (OC, FechaOC, Comprador, SolicitaPedido) and id_Usuario.
    ''' </summary>
    Public Function EstableceSqlReporteMovtosAlmacen(ByVal sMovimiento As String, ByVal sTipo As String) As String
        Select Case UCase(Trim(sTipo))
            Case "ENTRADA", "SALIDA"
                Return "Select M.Id_Sucursal As Sucursal, M.Tipo As TipoMovimiento, M.Folio, M.Fecha, M.Estatus, Coalesce(M.Concepto, '') As Concepto," &
                       " Coalesce(M.Recibe, '') As Recibe, Coalesce(M.Entrega, '') As Entrega, M.Id_Usuario" &
                       " From movtosSinInv M Where M.Movimiento = " & LiteralSql(sMovimiento)
        End Select
        Return "Select M.Movimiento, M.Id_Sucursal, M.Id_Sucursal As SucOrigen, Coalesce(M.Id_Sucursal1, '') As SucDestino," &
               " M.Tipo, M.Tipo As TipoMovimiento, M.Folio, M.Folio As FolioAlmacen, M.Fecha, M.Estatus," &
               " Coalesce(M.Coment1, '') As Concepto, Coalesce(M.Coment1, '') As Coment1, Coalesce(M.Coment2, '') As Comentarios," &
               " Coalesce(M1.Tipo, M.TipoFactura, '') As DoctoRef, Coalesce(M1.Folio, M.NumeroFactura, '') As FolioDoctoRef," &
               " Coalesce(M.TipoFactura, '') As DoctoOrigen, Coalesce(M.NumeroFactura, '') As FolioDoctoOrigen," &
               " Coalesce(M.FechaFactura, M1.Fecha, M.Fecha) As FechaDoctoOrigen," &
               " Coalesce(M.Movimiento1, '') As Referencia, Coalesce(M.Movimiento1, '') As MovimientoRecPed," &
               " Coalesce(M.Proveedor, '') As Proveedor, Coalesce(P.Nombre, '') As NombreProveedor, Coalesce(P.Direccion, '') As DireccionProveedor," &
               " Coalesce(P.Colonia, '') As ColoniaProveedor, Coalesce(P.Ciudad, '') As CiudadProveedor, Coalesce(P.Estado, '') As EstadoProveedor," &
               " Coalesce(P.Pais, '') As PaisProveedor," &
               " Coalesce(M.Pedido1, '') As OC, Coalesce(OC.Fecha, M.Fecha) As FechaOC, Coalesce(OC.Comprador, '') As Comprador," &
               " Coalesce(OC.Solicita, '') As SolicitaPedido, M.Id_Usuario" &
               " From MovtosInvent M" &
               " Left Join MovtosInvent M1 On M1.Id_Empresa = M.Id_Empresa And M1.Movimiento = M.Movimiento1" &
               " Left Join Proveedores P On P.Id_Empresa = M.Id_Empresa And P.Proveedor = M.Proveedor" &
               " Left Join Pedidos OC On OC.Id_Empresa = M.Id_Empresa And OC.Pedido = M.Pedido1" &
               " Where M.Movimiento = " & LiteralSql(sMovimiento)
    End Function

    ''' <summary>
    ''' The SQL of a movement's lines for its printed report (run by the caller as it is): renglon,
    ''' Tipo, Movimiento, Articulo, Division, Depto, Familia, UnidadVta, nombre, Cantidad, Costo
    ''' (unit cost), Importe (cost before tax), Iva (rate), Impuesto, Descuento, PorcDscto and
    ''' SubTotal (with tax), as the screens' own detail queries compute them. The lines of a
    ''' custody movement (movtosSinInvDet, articles of ArticulosSinInv) come with no amounts.
    ''' </summary>
    Public Function EstableceSqlReporteMovtosAlmacenDetalle(ByVal sMovimiento As String) As String
        Dim Movimiento As String = LiteralSql(sMovimiento)
        Return "Select D.Renglon, M.Tipo, D.Movimiento, D.Articulo, A.Division, A.Depto, A.Familia, A.UnidadVta, A.Nombre, D.Cantidad," &
               " D.CostoNeto As Costo, Round(D.CostoNeto * D.Cantidad, 4) As Importe, D.Iva, Round((D.CostoNeto * D.Cantidad) * (D.Iva / 100), 4) As Impuesto," &
               " 0 As Descuento, 0 As PorcDscto, Round((D.CostoNeto * D.Cantidad) * (1 + D.Iva / 100), 4) As SubTotal" &
               " From MovtosInventDet D" &
               " Inner Join MovtosInvent M On M.Id_Empresa = D.Id_Empresa And M.Movimiento = D.Movimiento" &
               " Inner Join alm.Articulos A On A.Articulo = D.Articulo" &
               " Where D.Movimiento = " & Movimiento &
               " Union All" &
               " Select D.Renglon, M.Tipo, D.Movimiento, D.Articulo, A.Division, A.Depto, A.Familia, A.Unidad_Operacion, A.Nombre, D.Cantidad," &
               " 0, 0, 0, 0, 0, 0, 0" &
               " From movtosSinInvDet D" &
               " Inner Join movtosSinInv M On M.Id_Empresa = D.Id_Empresa And M.Movimiento = D.Movimiento" &
               " Inner Join ArticulosSinInv A On A.Id_Empresa = D.Id_Empresa And A.Articulo = D.Articulo" &
               " Where D.Movimiento = " & Movimiento &
               " Order By 1"
    End Function

    ' ---------------------------------------------------------------------------------------
    ' Controls.
    ' ---------------------------------------------------------------------------------------

    ''' <summary>Selects the whole text of a box, so that typing replaces it.</summary>
    Public Sub pubResalta(ByVal Txt As TextBox)
        Txt.SelectionStart = 0
        Txt.SelectionLength = Len(Txt.Text)
    End Sub

    ''' <summary>
    ''' Binds a combo to the two columns (value, text) of Cmd's rows; sTodos, when given, is a
    ''' first entry of value 0 with that text. Dt, when given, is the table to fill, with the
    ''' value column its caller typed.
    ''' </summary>
    Friend Sub LlenaCombo(ByVal Cbo As ComboBox, ByVal Cmd As SqlCommand, ByVal sTodos As String, Optional ByVal Dt As DataTable = Nothing)
        If Dt Is Nothing Then Dt = New DataTable
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Dt)
        End Using
        If sTodos <> "" Then
            Dim Todos As DataRow = Dt.NewRow()
            Todos(0) = 0
            Todos(1) = sTodos
            Dt.Rows.InsertAt(Todos, 0)
        End If
        Cbo.DataSource = Nothing
        Cbo.DisplayMember = Dt.Columns(1).ColumnName
        Cbo.ValueMember = Dt.Columns(0).ColumnName
        Cbo.DataSource = Dt
    End Sub

    ''' <summary>A column name handed in by a caller, refused unless it is a plain identifier.</summary>
    Private Function Identificador(ByVal sNombre As String) As String
        If Not Regex.IsMatch(Trim(sNombre), "^[A-Za-z_][A-Za-z0-9_]*$") Then Throw New ArgumentException("Nombre de columna no valido: " & sNombre)
        Return Trim(sNombre)
    End Function

    ''' <summary>
    ''' A movement number as a quoted SQL literal, for the report SQL that the callers run
    ''' without parameters. Only letters, digits, spaces and - _ / . are accepted.
    ''' </summary>
    Private Function LiteralSql(ByVal sValor As String) As String
        If Not Regex.IsMatch(Trim(sValor), "^[A-Za-z0-9 _\-/.]*$") Then Throw New ArgumentException("Movimiento no valido: " & sValor)
        Return "'" & Trim(sValor) & "'"
    End Function

End Module
