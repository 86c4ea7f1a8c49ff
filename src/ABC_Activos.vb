Public Class ABC_Activos

    ''' <summary>
    ''' Single table instance built once per object in the constructor and returned by reference
    ''' from TableDatos, so rows a caller adds stay in this field.
    ''' </summary>
    Private TableC As DataTable
    ''' <summary>
    ''' Builds 48 columns in fixed order by group: 15 String nv, 5 String te, 5 Decimal de, 7 Date
    ''' da, 9 Integer in, 2 Boolean bit and 5 Byte vabi. When a table of this shape goes out as a
    ''' Structured parameter, SqlClient matches its columns by position, so inserting or reordering
    ''' a column shifts every value after it.
    ''' </summary>
    Public Sub New()
        TableC = New DataTable
        TableC.Columns.Add(New DataColumn("nv1", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv2", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv3", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv4", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv5", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv6", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv7", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv8", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv9", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv10", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv11", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv12", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv13", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv14", GetType(String)))
        TableC.Columns.Add(New DataColumn("nv15", GetType(String)))

        TableC.Columns.Add(New DataColumn("te1", GetType(String)))
        TableC.Columns.Add(New DataColumn("te2", GetType(String)))
        TableC.Columns.Add(New DataColumn("te3", GetType(String)))
        TableC.Columns.Add(New DataColumn("te4", GetType(String)))
        TableC.Columns.Add(New DataColumn("te5", GetType(String)))

        TableC.Columns.Add(New DataColumn("de1", GetType(Decimal)))
        TableC.Columns.Add(New DataColumn("de2", GetType(Decimal)))
        TableC.Columns.Add(New DataColumn("de3", GetType(Decimal)))
        TableC.Columns.Add(New DataColumn("de4", GetType(Decimal)))
        TableC.Columns.Add(New DataColumn("de5", GetType(Decimal)))

        TableC.Columns.Add(New DataColumn("da1", GetType(Date)))
        TableC.Columns.Add(New DataColumn("da2", GetType(Date)))
        TableC.Columns.Add(New DataColumn("da3", GetType(Date)))
        TableC.Columns.Add(New DataColumn("da4", GetType(Date)))
        TableC.Columns.Add(New DataColumn("da5", GetType(Date)))
        TableC.Columns.Add(New DataColumn("da6", GetType(Date)))
        TableC.Columns.Add(New DataColumn("da7", GetType(Date)))

        TableC.Columns.Add(New DataColumn("in1", GetType(Integer)))
        TableC.Columns.Add(New DataColumn("in2", GetType(Integer)))
        TableC.Columns.Add(New DataColumn("in3", GetType(Integer)))
        TableC.Columns.Add(New DataColumn("in4", GetType(Integer)))
        TableC.Columns.Add(New DataColumn("in5", GetType(Integer)))
        TableC.Columns.Add(New DataColumn("in6", GetType(Integer)))
        TableC.Columns.Add(New DataColumn("in7", GetType(Integer)))
        TableC.Columns.Add(New DataColumn("in8", GetType(Integer)))
        TableC.Columns.Add(New DataColumn("in9", GetType(Integer)))

        TableC.Columns.Add(New DataColumn("bit1", GetType(Boolean)))
        TableC.Columns.Add(New DataColumn("bit2", GetType(Boolean)))

        TableC.Columns.Add(New DataColumn("vabi1", GetType(Byte)))
        TableC.Columns.Add(New DataColumn("vabi2", GetType(Byte)))
        TableC.Columns.Add(New DataColumn("vabi3", GetType(Byte)))
        TableC.Columns.Add(New DataColumn("vabi4", GetType(Byte)))
        TableC.Columns.Add(New DataColumn("vabi5", GetType(Byte)))

    End Sub
    ''' <summary>
    ''' Returns the same TableC instance, not a copy; filling it and calling again gives back the
    ''' rows already added.
    ''' </summary>
    Public Function TableDatos() As DataTable
        Return TableC
    End Function
    Public Function InsertActivo(Categoria As Integer, Table As DataTable) As Integer
        Dim Comando As SqlClient.SqlCommand = Nothing
        On Error GoTo err
        ' Clone copies the columns but no rows, and ImportRow then copies row 0, so a table with
        ' three rows still sends just one; an empty table makes Rows(0) raise an error and the
        ' function returns 0.
        Dim TempVehiculosTC As DataTable = Table.Clone
        TempVehiculosTC.ImportRow(Table.Rows(0))

        Glb_cnnServer.Dispose()
        Comando = New SqlClient.SqlCommand("acf.ABC_ActivosFIjos", Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure

        Comando.Parameters.Add("@Categoria", SqlDbType.Int)
        Comando.Parameters("@Categoria").Value = Categoria
        Comando.Parameters("@Categoria").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@Accion", SqlDbType.Int)
        Comando.Parameters("@Accion").Value = 1
        Comando.Parameters("@Accion").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@IdEspecifico", SqlDbType.Int)
        Comando.Parameters("@IdEspecifico").Value = DBNull.Value
        Comando.Parameters("@IdEspecifico").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@ModEstatus", SqlDbType.Text)
        Comando.Parameters("@ModEstatus").Value = DBNull.Value
        Comando.Parameters("@ModEstatus").Direction = ParameterDirection.Input

        ' Structured sends the DataTable as a table-valued parameter, so the procedure receives
        ' the single copied row as a table.
        Comando.Parameters.Add("@Tabla", SqlDbType.Structured)
        Comando.Parameters("@Tabla").Value = TempVehiculosTC
        Comando.Parameters("@Tabla").Direction = ParameterDirection.Input


        Comando.Parameters.Add("@iError", SqlDbType.Int)
        Comando.Parameters("@iError").Direction = ParameterDirection.Output

        Comando.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        Comando.Parameters("@msg").Direction = ParameterDirection.Output
        Comando.ExecuteNonQuery()

        ' Any @iError other than 1, including 0, counts as success and returns 1.
        If Comando.Parameters("@iError").Value = 1 Then
            MsgBox(Comando.Parameters("@msg").Value, MsgBoxStyle.Critical, Application.ProductName)
        Else
            Return 1
        End If

        GoTo salir
err:
        Exit Function
salir:
    End Function
    Public Function UpdateActivo(Categoria As Integer, Tabla As DataTable, idActivo As Integer) As Integer
        Dim Comando As SqlClient.SqlCommand = Nothing

        On Error GoTo err
        ' As in InsertActivo, only the first row of Tabla is sent, and an empty Tabla ends in the
        ' handler with 0.
        Dim TempVehiculosTC As DataTable = Tabla.Clone
        TempVehiculosTC.ImportRow(Tabla.Rows(0))

        Glb_cnnServer.Dispose()
        Comando = New SqlClient.SqlCommand("acf.ABC_ActivosFIjos", Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure

        Comando.Parameters.Add("@Categoria", SqlDbType.Int)
        Comando.Parameters("@Categoria").Value = Categoria
        Comando.Parameters("@Categoria").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@Accion", SqlDbType.Int)
        Comando.Parameters("@Accion").Value = 2
        Comando.Parameters("@Accion").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@IdEspecifico", SqlDbType.Int)
        Comando.Parameters("@IdEspecifico").Value = idActivo
        Comando.Parameters("@IdEspecifico").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@ModEstatus", SqlDbType.Text)
        Comando.Parameters("@ModEstatus").Value = DBNull.Value
        Comando.Parameters("@ModEstatus").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@Tabla", SqlDbType.Structured)
        Comando.Parameters("@Tabla").Value = TempVehiculosTC
        Comando.Parameters("@Tabla").Direction = ParameterDirection.Input


        Comando.Parameters.Add("@iError", SqlDbType.Int)
        Comando.Parameters("@iError").Direction = ParameterDirection.Output

        Comando.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        Comando.Parameters("@msg").Direction = ParameterDirection.Output
        Comando.ExecuteNonQuery()

        If Comando.Parameters("@iError").Value = 1 Then
            MsgBox(Comando.Parameters("@msg").Value, MsgBoxStyle.Critical, Application.ProductName)
        Else
            Return 1
        End If

        GoTo salir
err:
        Exit Function
salir:
    End Function
    ''' <summary>
    ''' Closes one row of acf.RelacionesGeneral, the table InsertaRelacionNormal adds to, by setting
    ''' Estatus to IdEst and FechaRelacionFin to the server's current time.
    ''' </summary>
    Public Sub updateRelacionActivo(IdRel As Integer, IdEst As Integer)

        Dim strSql As String
        On Error GoTo err
        strSql = ""
        ' Both values are Integers, so they enter the text as plain digits; e.g. IdEst 2 and IdRel
        ' 15 give "... SET Estatus = 2, ... WHERE Id_Rel = 15". An IdRel that matches no row
        ' updates nothing and raises no error.
        strSql = strSql & "UPDATE acf.RelacionesGeneral SET Estatus = " & IdEst & ", FechaRelacionFin = GETDATE() WHERE Id_Rel = " & IdRel

        Dim comand As New SqlClient.SqlCommand
        comand = New SqlClient.SqlCommand(strSql, Glb_cnnServer)
        comand.ExecuteNonQuery()

        GoTo salir
err:
        MsgBox("Error ( ABC_Activos 'updateRelacionActivo' )" & Err.ToString)
salir:
    End Sub
    ''' <summary>
    ''' Adds one row to acf.RelacionesGeneral whose start date comes from the server's GETDATE(),
    ''' followed by NULL and then the literal 1.
    ''' </summary>
    Public Sub InsertaRelacionNormal(activoF As String, TipoActivo As String, Responsable As String, nombreActivo As String, nombreTipo As String)

        Dim strSql As String

        On Error GoTo err
        strSql = ""
        ' The VALUES list names no columns, so its eight values fill the table's columns in order
        ' and must stay aligned with the table's column layout.
        strSql = strSql & " INSERT INTO acf.RelacionesGeneral VALUES (@activoF, @nombreActivo, @TipoActivo,  @nombreTipo, @Responsable, GETDATE(), NULL, 1) "

        Dim comand As New SqlClient.SqlCommand
        comand = New SqlClient.SqlCommand(strSql, Glb_cnnServer)
        comand.Parameters.AddWithValue("@activoF", activoF)
        ' Only the two name arguments are replaced by an empty string when Nothing; activoF,
        ' TipoActivo and Responsable are passed exactly as given.
        comand.Parameters.AddWithValue("@nombreActivo", If(nombreActivo, ""))
        comand.Parameters.AddWithValue("@TipoActivo", TipoActivo)
        comand.Parameters.AddWithValue("@nombreTipo", If(nombreTipo, ""))
        comand.Parameters.AddWithValue("@Responsable", Responsable)
        comand.ExecuteNonQuery()

        GoTo salir
err:
        MsgBox("Error ( ABC_Activos 'InsertaRelacionNormal' )" & Err.ToString)
salir:
    End Sub
    ''' <summary>
    ''' Adds one row to acf.RelacionesVehiculos with the literals 'Personal' and 'Asignado',
    ''' GETDATE() in two date positions, two NULLs and the current Glb_Usuario as user.
    ''' </summary>
    Public Sub InsertaRelacionVehiculo(id_v As String, ByVal id_empl As String, oxxo As String, sivale As String, tipo As Integer, suc As String)
        Dim strSql As String

        On Error GoTo err
        strSql = ""
        ' Thirteen positional values with no column list, so their order must match the table's
        ' column order exactly.
        strSql = strSql & " INSERT INTO acf.RelacionesVehiculos VALUES (@id_v, @id_empl, @tipo, 'Personal', @oxxo, @sivale, GETDATE(), 'Asignado', GETDATE(), @usuario, NULL, NULL, @suc) "

        Dim comand As New SqlClient.SqlCommand
        comand = New SqlClient.SqlCommand(strSql, Glb_cnnServer)
        ' Each string argument, and Glb_Usuario, goes in as an empty string when Nothing; tipo is
        ' an Integer and is sent unchanged.
        comand.Parameters.AddWithValue("@id_v", If(id_v, ""))
        comand.Parameters.AddWithValue("@id_empl", If(id_empl, ""))
        comand.Parameters.AddWithValue("@tipo", tipo)
        comand.Parameters.AddWithValue("@oxxo", If(oxxo, ""))
        comand.Parameters.AddWithValue("@sivale", If(sivale, ""))
        comand.Parameters.AddWithValue("@usuario", If(Glb_Usuario, ""))
        comand.Parameters.AddWithValue("@suc", If(suc, ""))
        comand.ExecuteNonQuery()

        GoTo salir
err:
        MsgBox("Error ( ABC_Activos 'InsertaRelacionVehiculo' )" & Err.ToString)
salir:

    End Sub
    ''' <summary>
    ''' Sets seven columns of the row whose Id_Relacion matches from the arguments, and stamps
    ''' FechaFum with the server time and UsuarioFum with Glb_Usuario. All eight arguments, the key
    ''' included, are sent as strings, with Nothing becoming an empty string.
    ''' </summary>
    Public Sub updateRelacionVehiculo(idV As String, ByVal idE As String, Tipo As String, OxxoGas As String, SiVAle As String, Estatus As String, Id_Relacion As String, sucursal As String)
        Dim strSql As String
        On Error GoTo err
        strSql = ""
        strSql = strSql & " UPDATE acf.RelacionesVehiculos SET Id_Vehiculo = @idV, Id_Empleado = @idE, Tipo = @Tipo, OxxoGas = @OxxoGas, SiVAle = @SiVAle, "
        strSql = strSql & " Estatus = @Estatus, FechaFum= GETDATE(), UsuarioFum = @usuario, Sucursal = @sucursal WHERE Id_Relacion = @Id_Relacion "

        Dim comand As New SqlClient.SqlCommand
        comand = New SqlClient.SqlCommand(strSql, Glb_cnnServer)
        ' Parameters bind by name in a text command, so the order of these AddWithValue calls need
        ' not follow the order in the SQL text.
        comand.Parameters.AddWithValue("@idV", If(idV, ""))
        comand.Parameters.AddWithValue("@idE", If(idE, ""))
        comand.Parameters.AddWithValue("@Tipo", If(Tipo, ""))
        comand.Parameters.AddWithValue("@OxxoGas", If(OxxoGas, ""))
        comand.Parameters.AddWithValue("@SiVAle", If(SiVAle, ""))
        comand.Parameters.AddWithValue("@Estatus", If(Estatus, ""))
        comand.Parameters.AddWithValue("@usuario", If(Glb_Usuario, ""))
        comand.Parameters.AddWithValue("@sucursal", If(sucursal, ""))
        comand.Parameters.AddWithValue("@Id_Relacion", If(Id_Relacion, ""))
        comand.ExecuteNonQuery()

        GoTo salir
err:
        MsgBox("Error ( ABC_Activos 'updateRelacionVehiculo' )" & Err.ToString)
salir:
    End Sub
    Public Function ABC_solGAsolinas(Sucursal As String, id_vehiuclo As String, ByVal id_Empleado As String, ByVal sPedido As String, ByVal sTipoPedido As String, ByVal sFecha As Date, ByVal provedor As String, ByVal sConcepto As String, ByVal sSubtotal As Decimal, ByVal sIva As Decimal, ByVal sRetenciones As Decimal, ByVal sTotal As Decimal, ByVal sKilometraje As Decimal, ByVal sTemp As DataTable, ByVal sABC As String, sCantidadLitros As Decimal, sLitrosReales As Decimal, sPrestamo As Integer, Optional sRutaOdometro As String = "") As Boolean

        Dim Comando As SqlClient.SqlCommand = Nothing
        On Error GoTo err

        Glb_cnnServer.Dispose()
        Comando = New SqlClient.SqlCommand("acf.Pedidos_GASolians", Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure

        ' sPrestamo is an Integer placed in a Bit parameter, so SqlClient converts it to a Boolean
        ' before sending.
        Comando.Parameters.Add("@sPrestamo", SqlDbType.Bit)
        Comando.Parameters("@sPrestamo").Value = sPrestamo
        Comando.Parameters("@sPrestamo").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sId_Empresa", SqlDbType.NVarChar, 25)
        Comando.Parameters("@sId_Empresa").Value = Glb_Id_Empresa
        Comando.Parameters("@sId_Empresa").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sId_Sucursal", SqlDbType.NVarChar, 25)
        Comando.Parameters("@sId_Sucursal").Value = Sucursal
        Comando.Parameters("@sId_Sucursal").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sId_Vehiculo", SqlDbType.NVarChar, 25)
        Comando.Parameters("@sId_Vehiculo").Value = id_vehiuclo
        Comando.Parameters("@sId_Vehiculo").Direction = ParameterDirection.Input

        ' id_Empleado is a String but the parameter is Int, so SqlClient converts the text at
        ' execution; text such as "abc" raises an error that the handler turns into False.
        ' provedor below goes the same way into @sProveedor.
        Comando.Parameters.Add("@sId_Empleado", SqlDbType.Int)
        Comando.Parameters("@sId_Empleado").Value = id_Empleado
        Comando.Parameters("@sId_Empleado").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sPedido", SqlDbType.NVarChar, 18)
        Comando.Parameters("@sPedido").Value = sPedido
        Comando.Parameters("@sPedido").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sTipoPedido", SqlDbType.NVarChar, 25)
        Comando.Parameters("@sTipoPedido").Value = sTipoPedido
        Comando.Parameters("@sTipoPedido").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sFecha", SqlDbType.DateTime)
        Comando.Parameters("@sFecha").Value = sFecha
        Comando.Parameters("@sFecha").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sProveedor", SqlDbType.Int)
        Comando.Parameters("@sProveedor").Value = provedor
        Comando.Parameters("@sProveedor").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sConcepto", SqlDbType.NVarChar, 250)
        Comando.Parameters("@sConcepto").Value = sConcepto
        Comando.Parameters("@sConcepto").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sSubtotal", SqlDbType.Money)
        Comando.Parameters("@sSubtotal").Value = sSubtotal
        Comando.Parameters("@sSubtotal").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sIva", SqlDbType.Money)
        Comando.Parameters("@sIva").Value = sIva
        Comando.Parameters("@sIva").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sRetenciones", SqlDbType.Money)
        Comando.Parameters("@sRetenciones").Value = sRetenciones
        Comando.Parameters("@sRetenciones").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sTotal", SqlDbType.Money)
        Comando.Parameters("@sTotal").Value = sTotal
        Comando.Parameters("@sTotal").Direction = ParameterDirection.Input

        ' The Decimal sKilometraje travels as Money, which keeps four decimal places.
        Comando.Parameters.Add("@sKilometraje", SqlDbType.Money)
        Comando.Parameters("@sKilometraje").Value = sKilometraje
        Comando.Parameters("@sKilometraje").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sId_usuario", SqlDbType.NVarChar, 15)
        Comando.Parameters("@sId_usuario").Value = Glb_Usuario.ToString
        Comando.Parameters("@sId_usuario").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sTemp", SqlDbType.Structured)
        Comando.Parameters("@sTemp").Value = sTemp
        Comando.Parameters("@sTemp").Direction = ParameterDirection.Input

        ' Size 1 means only the first character of sABC is sent; e.g. "AB" arrives as "A".
        Comando.Parameters.Add("@sABC", SqlDbType.NVarChar, 1)
        Comando.Parameters("@sABC").Value = sABC
        Comando.Parameters("@sABC").Direction = ParameterDirection.Input

        ' The Decimal litre amounts go out as Float, so the procedure receives them as binary
        ' doubles rather than exact decimals.
        Comando.Parameters.Add("@sCantidadSolicitada", SqlDbType.Float)
        Comando.Parameters("@sCantidadSolicitada").Value = sCantidadLitros
        Comando.Parameters("@sCantidadSolicitada").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sCantidadReal", SqlDbType.Float)
        Comando.Parameters("@sCantidadReal").Value = sLitrosReales
        Comando.Parameters("@sCantidadReal").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sRutaOdometro", SqlDbType.NVarChar, 500)
        ' An empty or missing path is stored as NULL rather than as an empty string, and the
        ' optional default "" takes this branch.
        If String.IsNullOrEmpty(sRutaOdometro) Then
            Comando.Parameters("@sRutaOdometro").Value = DBNull.Value
        Else
            Comando.Parameters("@sRutaOdometro").Value = sRutaOdometro
        End If
        Comando.Parameters("@sRutaOdometro").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@iError", SqlDbType.Int)
        Comando.Parameters("@iError").Direction = ParameterDirection.Output

        Comando.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        Comando.Parameters("@msg").Direction = ParameterDirection.Output

        Comando.ExecuteNonQuery()

        ' A reported failure shows its message box and returns False without reaching the
        ' handler.
        If Comando.Parameters("@iError").Value = 1 Then
            MsgBox(Comando.Parameters("@msg").Value, MsgBoxStyle.Critical, Application.ProductName)
        Else
            MsgBox(Comando.Parameters("@msg").Value, MsgBoxStyle.Information, Application.ProductName)
            Return True
        End If
        Return False

' Reached only from a runtime error, since both outcomes above return before this label.
err:
        MsgBox("Error crear solicitud de gasolina: . " + Err.Description, MsgBoxStyle.Critical, Application.ProductName)
        Return False

    End Function
    Public Function UpdateEstatusSolGas(pedido As String, estatus As String) As Integer
        Dim Comando As SqlClient.SqlCommand = Nothing
        On Error GoTo err

        Glb_cnnServer.Dispose()
        Comando = New SqlClient.SqlCommand("acf.Confirmar_pedidos", Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure

        Comando.Parameters.Add("@sPedido", SqlDbType.NVarChar, 18)
        Comando.Parameters("@sPedido").Value = pedido
        Comando.Parameters("@sPedido").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sUsuario", SqlDbType.NVarChar, 15)
        Comando.Parameters("@sUsuario").Value = Glb_Usuario
        Comando.Parameters("@sUsuario").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sEstatus", SqlDbType.NVarChar, 15)
        Comando.Parameters("@sEstatus").Value = estatus
        Comando.Parameters("@sEstatus").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@iError", SqlDbType.Int)
        Comando.Parameters("@iError").Direction = ParameterDirection.Output

        Comando.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        Comando.Parameters("@msg").Direction = ParameterDirection.Output
        Comando.ExecuteNonQuery()

        If Comando.Parameters("@iError").Value = 1 Then
            MsgBox(Comando.Parameters("@msg").Value & " - err", MsgBoxStyle.Critical, Application.ProductName)
        Else
            Return 1
        End If

        GoTo salir
err:
        Exit Function
salir:
    End Function
    Public Function Importar_FoliosPortal(Proveedor As String, Temp As DataTable, tasaiva As Integer) As Boolean
        On Error GoTo err
        Dim cmd As New SqlClient.SqlCommand("acf.importarFolios_Portal", Glb_cnnServer)
        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.Add("@sIdEmpresa", SqlDbType.NVarChar, 15)
        cmd.Parameters("@sIdEmpresa").Value = Glb_Id_Empresa
        cmd.Parameters("@sIdEmpresa").Direction = ParameterDirection.Input

        cmd.Parameters.Add("@sProveedor", SqlDbType.NVarChar, 25)
        cmd.Parameters("@sProveedor").Value = Proveedor
        cmd.Parameters("@sProveedor").Direction = ParameterDirection.Input

        cmd.Parameters.Add("@sTasaIva", SqlDbType.Int)
        cmd.Parameters("@sTasaIva").Value = tasaiva
        cmd.Parameters("@sTasaIva").Direction = ParameterDirection.Input

        cmd.Parameters.Add("@sTemp", SqlDbType.Structured)
        cmd.Parameters("@sTemp").Value = Temp
        cmd.Parameters("@sTemp").Direction = ParameterDirection.Input

        cmd.Parameters.Add("@iError", SqlDbType.Int)
        cmd.Parameters("@iError").Direction = ParameterDirection.Output

        cmd.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        cmd.Parameters("@msg").Direction = ParameterDirection.Output

        cmd.ExecuteNonQuery()

        MsgBox(cmd.Parameters("@msg").Value.ToString, MsgBoxStyle.Information, "ACT_SP_IMP_Datos_Portal")

        If cmd.Parameters("@iError").Value = 0 Then
            Return True
        Else
            Return False
        End If

' A runtime error shows its description and then reaches End Function, so the Boolean default
' False is returned.
err:
        MsgBox("Error: " & Err.Description, MsgBoxStyle.Exclamation, "Importar_FoliosPortal")
    End Function
    Public Function Elimina_Datos_Portal_folio(folio As String) As Boolean
        On Error GoTo err
        Dim cmd As New SqlClient.SqlCommand("acf.Elimina_Datos_Portal", Glb_cnnServer)
        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.Add("@sFolio", SqlDbType.Int)
        ' CInt parses the text before anything is sent: "15" becomes 15 and "2.5" rounds to the
        ' even 2. Text that is not numeric raises an error, so the procedure never runs and False
        ' is returned.
        cmd.Parameters("@sFolio").Value = CInt(folio)
        cmd.Parameters("@sFolio").Direction = ParameterDirection.Input

        cmd.Parameters.Add("@iError", SqlDbType.Int)
        cmd.Parameters("@iError").Direction = ParameterDirection.Output

        cmd.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        cmd.Parameters("@msg").Direction = ParameterDirection.Output

        cmd.ExecuteNonQuery()

        MsgBox(cmd.Parameters("@msg").Value.ToString, MsgBoxStyle.Information, "Elimina_Datos_Portal_folio")

        If cmd.Parameters("@iError").Value = 0 Then
            Return True
        Else
            Return False
        End If

err:
        MsgBox("Error: " & Err.Description, MsgBoxStyle.Exclamation, "Elimina_Datos_Portal_folio")
    End Function
    ''' <summary>
    ''' Recorta mensajes del SP que incluyen advertencias de transacciones huérfanas.
    ''' </summary>
    Private Function LimpiaMsgSP(ByVal msg As String) As String
        ' Nothing and "" both give "", so callers can pass the ToString of a DBNull output
        ' directly.
        If String.IsNullOrEmpty(msg) Then Return ""

        ' Corte por palabras clave (insensible a mayúsculas)
        Dim i As Integer = msg.IndexOf("El recuento de transacciones", StringComparison.OrdinalIgnoreCase)
        ' The English phrase is searched only when the Spanish one is absent.
        If i < 0 Then i = msg.IndexOf("Transaction count after EXECUTE", StringComparison.OrdinalIgnoreCase)
        ' A cut needs i > 0: a message that starts with the warning (i = 0) is kept whole, apart
        ' from the final Trim.
        If i > 0 Then
            msg = msg.Substring(0, i)
            ' Quita restos de terminador/“Error: ” pegado al final del prefijo útil
            msg = msg.TrimEnd()
            ' Trace "Sin saldo. Error: El recuento de transacciones ...": the cut leaves "Sin
            ' saldo. Error: " and TrimEnd gives "Sin saldo. Error:". The dot trim changes nothing
            ' because the text ends in a colon, and dropping the six characters of "Error:" leaves
            ' "Sin saldo.". For "Fallo. El recuento ..." the dot trim instead yields "Fallo".
            msg = msg.TrimEnd("."c).TrimEnd()
            If msg.EndsWith("Error:", StringComparison.OrdinalIgnoreCase) Then
                msg = msg.Substring(0, msg.Length - 6).TrimEnd()
            End If
        End If

        Return msg.Trim()
    End Function
    Public Function SP_ConciliacionCombustible(sFolio As Integer, Optional FechaPoliza As Date = Nothing) As Boolean
        Dim Comando As SqlClient.SqlCommand = Nothing
        On Error GoTo err

        Glb_cnnServer.Dispose()
        Comando = New SqlClient.SqlCommand("acf.ConciliacionCombustible", Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure

        Comando.Parameters.Add("@sFolio", SqlDbType.Int)
        Comando.Parameters("@sFolio").Value = sFolio
        Comando.Parameters("@sFolio").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@Id_Empresa", SqlDbType.NVarChar, 15)
        Comando.Parameters("@Id_Empresa").Value = Glb_Id_Empresa
        Comando.Parameters("@Id_Empresa").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@id_usuario", SqlDbType.NVarChar, 15)
        Comando.Parameters("@id_usuario").Value = Glb_Usuario.ToString.Trim
        Comando.Parameters("@id_usuario").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@iError", SqlDbType.Int)
        Comando.Parameters("@iError").Direction = ParameterDirection.Output

        Comando.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        Comando.Parameters("@msg").Direction = ParameterDirection.Output

        Comando.Parameters.Add("@FechaPoliza", SqlDbType.DateTime)
        ' An omitted FechaPoliza equals Date's default value and is sent as NULL, and so is that
        ' same default date when a caller passes it explicitly. CType to Object gives both If
        ' branches a common type, so either DBNull.Value or the Date can come out.
        Comando.Parameters("@FechaPoliza").Value = If(FechaPoliza = Nothing, DBNull.Value, CType(FechaPoliza, Object))
        Comando.Parameters("@FechaPoliza").Direction = ParameterDirection.Input

        Comando.ExecuteNonQuery()

        If Comando.Parameters("@iError").Value <> 0 Then
            ' Value.ToString turns a DBNull @msg into "", which LimpiaMsgSP returns as "", leaving
            ' empty brackets in the message.
            MsgBox("Error al Intenar Conciliar el folio [" + sFolio.ToString + "] [" & LimpiaMsgSP(Comando.Parameters("@msg").Value.ToString) & "]", MsgBoxStyle.Exclamation, "SP_ConciliacionCombustible")
            SP_ConciliacionCombustible = False
        Else
            MsgBox("Se Conciliaron los movimienos bajo el Folio " & sFolio.ToString + " ", MsgBoxStyle.Information, "Conciliacion de Movimientos Bancarios")
            SP_ConciliacionCombustible = True
        End If

        Comando = Nothing
        Exit Function
err:
        SP_ConciliacionCombustible = False
        Comando = Nothing
        MsgBox("Error: " & Err.Description, MsgBoxStyle.Exclamation, "SP_ConciliacionCombustible")
    End Function
    Public Function SP_ConciliacionAutomatica(Optional FechaPoliza As Date = Nothing) As Boolean
        Dim Comando As SqlClient.SqlCommand = Nothing
        On Error GoTo err
        Glb_cnnServer.Dispose()
        Comando = New SqlClient.SqlCommand("acf.ConciliacionAutomatica", Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure
        Comando.Parameters.Add("@Id_Empresa", SqlDbType.NVarChar, 15)
        Comando.Parameters("@Id_Empresa").Value = Glb_Id_Empresa
        Comando.Parameters("@Id_Empresa").Direction = ParameterDirection.Input
        Comando.Parameters.Add("@id_usuario", SqlDbType.NVarChar, 15)
        Comando.Parameters("@id_usuario").Value = Glb_Usuario.ToString.Trim
        Comando.Parameters("@id_usuario").Direction = ParameterDirection.Input
        Comando.Parameters.Add("@iError", SqlDbType.Int)
        Comando.Parameters("@iError").Direction = ParameterDirection.Output
        Comando.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        Comando.Parameters("@msg").Direction = ParameterDirection.Output
        ' Size -1 declares the output as NVARCHAR(MAX), so the returned list is not cut at a fixed
        ' length.
        Comando.Parameters.Add("@todosFolios", SqlDbType.NVarChar, -1)
        Comando.Parameters("@todosFolios").Direction = ParameterDirection.Output
        Comando.Parameters.Add("@FechaPoliza", SqlDbType.DateTime)
        Comando.Parameters("@FechaPoliza").Value = If(FechaPoliza = Nothing, DBNull.Value, CType(FechaPoliza, Object))
        Comando.Parameters("@FechaPoliza").Direction = ParameterDirection.Input

        Comando.ExecuteNonQuery()
        If Comando.Parameters("@iError").Value <> 0 Then
            MsgBox("Error al Intenar Conciliar automaticamente: " & LimpiaMsgSP(Comando.Parameters("@msg").Value.ToString), MsgBoxStyle.Exclamation, "SP_ConciliacionAutomatica")
            SP_ConciliacionAutomatica = False
        Else
            If Comando.Parameters("@todosFolios").Value.ToString.Length > 0 Then
                MsgBox("Se Conciliaron los movimienos: " & Comando.Parameters("@todosFolios").Value.ToString & " ", MsgBoxStyle.Information, "Conciliacion de Movimientos Bancarios")
            End If
            SP_ConciliacionAutomatica = True
        End If

        Comando = Nothing
        Exit Function
err:
        SP_ConciliacionAutomatica = False
        Comando = Nothing
        MsgBox("Error: " & Err.Description, MsgBoxStyle.Exclamation, "SP_ConciliacionAutomatica")
    End Function
    ''' <summary>
    ''' Same flow as ABC_solGAsolinas: True only on success, while a reported failure shows its
    ''' message box and returns False.
    ''' </summary>
    Public Function Deconciliar_Folios(sFolio As Integer) As Boolean
        Dim Comando As SqlClient.SqlCommand = Nothing

        On Error GoTo err
        Glb_cnnServer.Dispose()
        Comando = New SqlClient.SqlCommand("acf.desconciliar_folios", Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure

        Comando.Parameters.Add("@sFolio", SqlDbType.Int)
        Comando.Parameters("@sFolio").Value = sFolio
        Comando.Parameters("@sFolio").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@sId_usuario", SqlDbType.NVarChar, 15)
        Comando.Parameters("@sId_usuario").Value = Glb_Usuario
        Comando.Parameters("@sId_usuario").Direction = ParameterDirection.Input

        Comando.Parameters.Add("@iError", SqlDbType.Int)
        Comando.Parameters("@iError").Direction = ParameterDirection.Output

        Comando.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        Comando.Parameters("@msg").Direction = ParameterDirection.Output

        Comando.ExecuteNonQuery()

        ' Any @iError other than 1 counts as success, and @msg is shown in both branches with only
        ' the icon differing.
        If Comando.Parameters("@iError").Value = 1 Then
            MsgBox(Comando.Parameters("@msg").Value, MsgBoxStyle.Critical, Application.ProductName)
        Else
            MsgBox(Comando.Parameters("@msg").Value, MsgBoxStyle.Information, Application.ProductName)
            Return True
        End If
        Return False

err:
        MsgBox("Error(Deconciliar_Folios): . " + Err.Description, MsgBoxStyle.Critical, Application.ProductName)
        Return False
    End Function

    Public Function GetConsultaSP(ByRef params As Dictionary(Of String, Object)) As DataTable
        On Error GoTo err
        Glb_cnnServer.Dispose()
        Dim Comando As SqlClient.SqlCommand = Nothing

        Comando = New SqlClient.SqlCommand(params("nameProcedure").ToString, Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure
        ' A timeout of 0 lets the command run with no time limit.
        Comando.CommandTimeout = 0

        ' Recorremos los parámetros de manera dinámica
        For Each paramName As String In params.Keys.Skip(1).ToArray() ' Skip(1) porque el primer valor es el nombre del procedimiento
            ' Entries whose value is Nothing are left out, so the procedure sees them as not
            ' supplied; DBNull.Value is not Nothing and is sent, typed NVarChar by GetSqlDbType.
            If params.ContainsKey(paramName) AndAlso params(paramName) IsNot Nothing Then
                ' Agregar el parámetro dinámicamente
                Comando.Parameters.Add(paramName, GetSqlDbType(params(paramName)))

                ' Asignamos el valor del parámetro
                Comando.Parameters(paramName).Value = params(paramName)

                ' Dirección de parámetro: salida o entrada
                Comando.Parameters(paramName).Direction = If(paramName = "@iError" Or paramName = "@msg", ParameterDirection.Output, ParameterDirection.Input)
            End If
        Next

        ' Ejecutar el procedimiento almacenado y cargar los datos en un DataTable
        Dim drTemp As SqlClient.SqlDataReader = Comando.ExecuteReader()
        ' Only the reader's rows are kept; the @iError and @msg entries merely decide how those
        ' parameters are declared.
        Dim dtTemp As DataTable = New DataTable()
        dtTemp.Load(drTemp)

        ' Liberamos el comando
        Comando = Nothing

        ' Retornamos el DataTable
        Return dtTemp

err:
        MsgBox("Error en la consulta (GetConsultaSP). " + Err.Description, MsgBoxStyle.Critical, Application.ProductName)
    End Function

    Public Sub GetConsultaSPSinConsulta(ByRef params As Dictionary(Of String, Object))
        On Error GoTo err
        Glb_cnnServer.Dispose()
        Dim Comando As SqlClient.SqlCommand = Nothing

        Comando = New SqlClient.SqlCommand(params("nameProcedure").ToString, Glb_cnnServer)
        Comando.CommandType = CommandType.StoredProcedure
        Comando.CommandTimeout = 0

        ' Recorremos los parámetros de manera dinámica
        For Each paramName As String In params.Keys.Skip(1).ToArray() ' Skip(1) porque el primer valor es el nombre del procedimiento
            If params.ContainsKey(paramName) AndAlso params(paramName) IsNot Nothing Then
                ' Agregar el parámetro dinámicamente
                If GetSqlDbType(params(paramName)) = SqlDbType.NVarChar Then
                    Comando.Parameters.Add(paramName, GetSqlDbType(params(paramName)), 255)
                Else
                    Comando.Parameters.Add(paramName, GetSqlDbType(params(paramName)))
                End If

                ' Asignamos el valor del parámetro
                Comando.Parameters(paramName).Value = params(paramName)

                ' Dirección de parámetro: salida o entrada
                Comando.Parameters(paramName).Direction = If(paramName = "@iError" Or paramName = "@msg", ParameterDirection.Output, ParameterDirection.Input)
            End If
        Next

        Comando.ExecuteNonQuery()

        ' Seed @iError with an Integer such as 0 so it is declared Int; a NULL output raises an
        ' error on this conversion and lands in the handler.
        Dim iError As Integer = Comando.Parameters("@iError").Value
        Dim msg As String = Comando.Parameters("@msg").Value.ToString()

        ' params is the caller's own dictionary, so these writes are visible after the call; e.g.
        ' a procedure that sets @iError 1 and @msg "x" leaves params("@iError") = 1 and
        ' params("@msg") = "x".
        params("@iError") = iError
        params("@msg") = msg

        Exit Sub
err:
        MsgBox("Error en la consulta (GetConsultaSP). " + Err.Description, MsgBoxStyle.Critical, Application.ProductName)
    End Sub
    ''' <summary>
    ''' Maps a .NET value to the SqlDbType used to declare it: Integer to Int, String to NVarChar,
    ''' Date to DateTime and DataTable to Structured. Anything else, e.g. a Decimal 12.5, a Boolean,
    ''' a Long or DBNull.Value, falls to NVarChar and is left to SqlClient to convert.
    ''' </summary>
    Private Function GetSqlDbType(value As Object) As SqlDbType
        If TypeOf value Is Integer Then
            Return SqlDbType.Int
        ElseIf TypeOf value Is String Then
            Return SqlDbType.NVarChar
        ElseIf TypeOf value Is Date Then
            Return SqlDbType.DateTime
        ElseIf TypeOf value Is DataTable Then
            Return SqlDbType.Structured ' Para DataTable se debe usar el tipo estructurado
        Else
            Return SqlDbType.NVarChar ' Por defecto, para otros tipos (como objetos)
        End If
    End Function

End Class
