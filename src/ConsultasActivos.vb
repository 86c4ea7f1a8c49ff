' Reads the fixed-asset and fuel-order data from SQL Server and hands it to the screens in three
' ways: it binds catalog combo boxes, returns DataTables or a reader for grids, and exports grids
' to Excel through the clipboard. The queries run on the connection returned by Glb_cnnServer.
' Branch visibility and company scope come from the shared globals Glb_GrupoUsuario, Glb_Usuario,
' Glb_Id_Empresa, Glb_PerfilUsuario and Glb_TipoPerfil, so these must be set before any method is
' called. Failures are trapped by On Error or Try and shown in a message box instead of being
' rethrown, so callers get Nothing, False or an emptied combo. TraerTabla turns an asset-type
' number into a table name and is shared by the count, detail and listing queries.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
''' <summary>
''' Declares no fields. Each method builds its own command and adapter, so an instance carries no
''' state between calls and one instance can serve any form.
''' </summary>
Public Class ConsultasActivos

    Sub llenarEstatus(ByVal cmb As ComboBox, ByVal opc As Boolean)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        ' DataSource is cleared before Items because Items.Clear throws while the combo is
        ' data-bound. This order lets the same combo be refilled on every call.
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = "SELECT id_Estatus, UPPER(nombre) AS nombre FROM acf.Estatus"
        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        If opc = True Then
            Dim drNew As DataRow
            drNew = Dta.Tables(0).NewRow
            drNew(0) = 0
            drNew(1) = "TODOS"
            Dta.Tables(0).Rows.InsertAt(drNew, 0)
        End If
        ' Binding happens only when at least one row exists, so with opc False and an empty table
        ' the combo stays unbound and empty. DisplayMember and ValueMember come from column
        ' captions, which default to the column names returned by the SELECT, here nombre and
        ' id_Estatus.
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        ' Any failure in the query or the binding jumps here. The error is only displayed, so the
        ' combo stays cleared and the caller is not told.
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'llenarEstatus' )")
    End Sub
    ''' <summary>
    ''' Same pattern as llenarEstatus, over acf.RelacionesEstatus. The Descripcion column is loaded
    ''' into the table but is neither displayed nor used as the value.
    ''' </summary>
    Sub llenarEstatusRelacion(ByVal cmb As ComboBox, ByVal opc As Boolean)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = "SELECT Id_Rel, UPPER(Nombre), Descripcion FROM acf.RelacionesEstatus"
        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        If opc = True Then
            Dim drNew As DataRow
            drNew = Dta.Tables(0).NewRow
            drNew(0) = 0
            drNew(1) = "TODOS"
            Dta.Tables(0).Rows.InsertAt(drNew, 0)
        End If
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            ' The second column is the unaliased UPPER(Nombre), so the adapter gives it a
            ' generated column name. Reading the caption by index still finds that generated name,
            ' which a hard-coded member name would miss.
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'llenarEstatus' )")
    End Sub
    ''' <summary>
    ''' Lists the branches visible to the current user's group. A literal TODAS row comes from the
    ''' first SELECT of a UNION ALL instead of an inserted DataRow. Display and value are both
    ''' id_sucursal, so the selected value is either a branch id or the text TODAS.
    ''' </summary>
    Sub LlenaSucursalTodas(ByVal cmb As ComboBox)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        ' A branch must be ACTIVO, of cve_Tipo 1, linked with Estatus 1 to the company named in
        ' the query, and listed under a SUCURSAL group whose Id_Grupo equals the user's grupo in
        ' Gob_Usuarios. The WHERE tests on Rel make the LEFT JOIN act as an inner join. DISTINCT
        ' applies only to the second SELECT.
        SQLStr = "

                SELECT 
                    'TODAS' AS id_sucursal
                UNION ALL
                SELECT DISTINCT 
                	S.id_sucursal
                FROM
                	Gob_Sucursales AS S
                	LEFT JOIN Gob_Rel_DirEmpSuc AS Rel ON (S.id_sucursal = Rel.Id_Sucursal)
                	INNER JOIN Gob_Gruposdet AS Gd ON (S.id_sucursal = Elemento AND Gd.Tipo = 'SUCURSAL')
                WHERE	
                	S.Estatus = 'ACTIVO'
                	AND S.cve_Tipo = 1
                	AND Rel.Estatus = 1
                	AND Rel.Id_Empresa = 'EAGLE'
                	AND Gd.Id_Grupo = (SELECT grupo FROM Gob_Usuarios WHERE usuario = @usuario)
    
        "
        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        ' If(Glb_Usuario, "") sends an empty string instead of Nothing, because a parameter with
        ' no value makes the command fail. With an empty user the subquery finds no grupo, and
        ' only the TODAS row comes back.
        selectCMD.Parameters.AddWithValue("@usuario", If(Glb_Usuario, ""))
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaSucursalTodas' )")
    End Sub
    Sub LlenaCategoria(ByVal cmb As ComboBox, ByVal Tipo As Int32, ByVal opc As Integer)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        ' Tipo is an Int32 joined into the SQL text, so Tipo 4 produces WHERE ID_TipoAF = 4. It
        ' can only carry digits and a sign.
        SQLStr = "SELECT ID_CategoriaAF, Nombre FROM acf.CategoriaActivosFijos WHERE ID_TipoAF = " & Tipo
        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        If opc <> 0 Then
            Dim drNew As DataRow
            drNew = Dta.Tables(0).NewRow
            drNew(0) = 0
            drNew(1) = "Todos"
            Dta.Tables(0).Rows.InsertAt(drNew, 0)
        End If
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaCategoria' )")
    End Sub
    ''' <summary>
    ''' Shows id_empresa and uses the numeric id as the value, ordered by id. There is no all row,
    ''' so after binding the combo starts on the first company by id.
    ''' </summary>
    Sub LlenaEmpresa(ByVal cmb As ComboBox)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = "SELECT id, id_empresa FROM Gob_Empresas ORDER BY id"
        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaEmpresa' )")
    End Sub
    ''' <summary>
    ''' Picks the branch source by profile. ADMINISTRADOR and AUDITORIA see every cve_Tipo 1 branch
    ''' linked with Estatus 1 to the company in empr. Every other profile sees the branches listed
    ''' under its own group in Gob_Gruposdet, whatever empr says. Both queries return the branch id
    ''' twice, so display and value are the same text.
    ''' </summary>
    Sub LlenaSucursal(ByVal cmb As ComboBox, ByVal empr As String)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = ""
        If Glb_PerfilUsuario = "ADMINISTRADOR" Or Glb_PerfilUsuario = "AUDITORIA" Then
            SQLStr += " SELECT Rel.Id_Sucursal, Rel.Id_Sucursal "
            SQLStr += " FROM Gob_Rel_DirEmpSuc AS Rel "
            SQLStr += " LEFT JOIN Gob_Sucursales As S ON (Rel.Id_Sucursal = S.id_sucursal) "
            SQLStr += " WHERE Rel.Id_Empresa = @empr AND Rel.Estatus = 1 AND S.cve_Tipo = 1 ORDER BY Rel.Id_Sucursal"
        Else
            SQLStr += " SELECT GD.Elemento As Sucursal, GD.Elemento As Sucursal FROM Gob_Gruposdet AS GD LEFT JOIN Gob_Sucursales AS S ON (GD.Elemento = S.id_sucursal) WHERE Tipo = 'SUCURSAL' AND GD.Grupo = @grupo AND S.cve_Tipo = 1 "
        End If

        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        ' Both parameters are always added even though each query uses only one. The server
        ' ignores a parameter the text does not reference, so one command object serves both
        ' branches of the If.
        selectCMD.Parameters.AddWithValue("@empr", If(empr, ""))
        selectCMD.Parameters.AddWithValue("@grupo", If(Glb_GrupoUsuario, ""))
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)

            ' Both queries return two columns with the same name, so the DataTable gives the
            ' second one a suffixed name. Binding by column index keeps DisplayMember and
            ' ValueMember on two distinct columns.
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaSucursal' )")
    End Sub
    ''' <summary>
    ''' Returns a three-slot array for one relation in acf.RelacionesGeneral: index 0 is the
    ''' responsible employee's name, 1 the asset name and 2 the relation status, all as text. When
    ''' no row matches, slots 0 and 1 hold a not-found message and slot 2 holds "0". A missing
    ''' employee in the LEFT JOIN gives DBNull, whose ToString is an empty string.
    ''' </summary>
    Function TraerEmpActv(ByVal relacion As Integer) As String()
        On Error GoTo MError1
        ' The bound 2 declares the last index, so the array has three slots, 0 to 2.
        Dim bandera(2) As String
        Dim MyDataReader As SqlClient.SqlDataReader
        Dim SQLStr As String

        SQLStr = ""
        SQLStr += " SELECT E.Nombre, R.Nombre_Activo, R.Estatus FROM acf.RelacionesGeneral AS R  "
        SQLStr += " LEFT JOIN Nom_Empleados AS E ON (R.Id_Responsable = E.Id_Empleado) WHERE R.Id_Rel = " & relacion

        Dim mycmd As SqlClient.SqlCommand
        mycmd = New SqlClient.SqlCommand(SQLStr, Glb_cnnServer())
        ' ExecuteReader needs the connection returned by Glb_cnnServer to be open. The reader is
        ' closed on both paths before returning, because an open reader keeps the connection busy
        ' for other commands.
        MyDataReader = mycmd.ExecuteReader
        If MyDataReader.Read Then


            bandera(0) = MyDataReader.GetValue(0).ToString  'Nombre del responsable
            bandera(1) = MyDataReader.GetValue(1).ToString  'Nombre_Activo del responsable
            bandera(2) = MyDataReader.GetValue(2).ToString
            MyDataReader.Close()
            Return bandera      'Se devuelve el nombre del responsable

        Else
            bandera(0) = "No se encontro registro" 'Nombre del responsable
            bandera(1) = "No se encontro registro" 'Nombre_Activo del responsable
            bandera(2) = "0"
            MyDataReader.Close()
            Return bandera      'Se devuelve el nombre del responsable
        End If
        Exit Function
MError1:
        ' Closes a reader that a failure left open. After the message, the function ends without a
        ' Return, so the caller receives Nothing instead of an array.
        If MyDataReader IsNot Nothing AndAlso Not MyDataReader.IsClosed Then MyDataReader.Close()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'TraerEmpActv' )")
    End Function
    ''' <summary>
    ''' Maps asset types 1 to 8 to their tables in the acf schema; for example 4 gives acf.Vehiculos
    ''' and 8 gives acf.EquipoComputo. Any other number returns an empty string, and the callers
    ''' then build text such as "from  As Orr" that the server rejects, which sends them to their
    ''' own error handlers.
    ''' </summary>
    Private Function TraerTabla(ByVal opc As Int32) As String
        Dim tableAf As String = ""
        Select Case opc
            Case 1
                tableAf = "acf.TerrBienesRaices"
            Case 2
                tableAf = "acf.Maquinaria"
            Case 3
                tableAf = "acf.Mobiliario"
            Case 4
                tableAf = "acf.Vehiculos"
            Case 5
                tableAf = "acf.Almacenamiento"
            Case 6
                tableAf = "acf.Seguridad"
            Case 7
                tableAf = "acf.Herramientas"
            Case 8
                tableAf = "acf.EquipoComputo"

        End Select
        Return tableAf
    End Function
    ''' <summary>
    ''' Fills a ListView with one line per category of the chosen asset table: the category name is
    ''' the item text and the asset count is its first subitem. Assets whose category is missing
    ''' from acf.CategoriaActivosFijos still form their own group, with an empty name from the LEFT
    ''' JOIN.
    ''' </summary>
    Sub LlenaContador(ByVal lb As ListView, ByVal opc As Int32)
        On Error GoTo MError1
        lb.Items.Clear()
        Dim sqlstr As String = ""
        sqlstr += " select COUNT(Orr.Id_Categoria) AS tot, C.Nombre As Nm "
        sqlstr += " from " & TraerTabla(opc) & " As Orr "
        ' COUNT on Id_Categoria skips NULLs. Assets with no category therefore form a group whose
        ' count shows 0, even when such assets exist.
        sqlstr += " LEFT JOIN acf.CategoriaActivosFijos AS C ON (Orr.Id_Categoria = C.ID_CategoriaAF) "
        sqlstr += " GROUP BY Orr.Id_Categoria,C.Nombre "
        Dim selectCMD As New SqlCommand(sqlstr, Glb_cnnServer())
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dim dTable As New DataTable
        dAdapter.Fill(dTable)
        If (dTable.Rows.Count > 0) Then
            ' Cells are read by the aliases Nm and tot, so the SELECT aliases and these lookups
            ' must be changed together.
            For Each drow As DataRow In dTable.Rows
                Dim litem1 As New ListViewItem(drow.Item("Nm").ToString)
                litem1.SubItems.Add(drow.Item("tot").ToString)
                lb.Items.Add(litem1)

            Next
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaCategoria' )")
    End Sub
    ''' <summary>
    ''' Runs acf.Cons_ActivosFIjos with the asset type, two integer and two text filters and the
    ''' current user, and loads the first result set into a DataTable. What Variable1 to Variable4
    ''' mean is decided inside the procedure. llenarRelCli_Maq fills the same slots differently.
    ''' </summary>
    Function llenarRefresh(ByVal Tipo As Int32, ByVal v1int As Int32, ByVal v2int As Int32, ByVal v3string As String, ByVal v4string As String) As DataTable
        On Error GoTo MError1
        Dim cmm As New SqlClient.SqlCommand
        Dim dta As DataTable
        Dim dr As SqlClient.SqlDataReader
        Glb_cnnServer.Dispose()

        cmm = New SqlClient.SqlCommand("acf.Cons_ActivosFIjos", Glb_cnnServer)
        cmm.CommandType = CommandType.StoredProcedure

        ' CommandTimeout 0 removes the client-side limit, so a slow procedure blocks the calling
        ' thread until it returns.
        cmm.CommandTimeout = 0

        cmm.Parameters.Add("@IdTipo", SqlDbType.Int)
        cmm.Parameters("@IdTipo").Value = Tipo
        cmm.Parameters("@IdTipo").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Variable1", SqlDbType.Int)
        cmm.Parameters("@Variable1").Value = v1int
        cmm.Parameters("@Variable1").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Variable2", SqlDbType.Int)
        cmm.Parameters("@Variable2").Value = v2int
        cmm.Parameters("@Variable2").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Variable3", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Variable3").Value = v3string
        cmm.Parameters("@Variable3").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Variable4", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Variable4").Value = v4string
        cmm.Parameters("@Variable4").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Usario", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Usario").Value = Glb_Usuario
        cmm.Parameters("@Usario").Direction = ParameterDirection.Input

        ' @iError and @msg are registered as outputs, but this method never reads them back. Only
        ' exceptions raised by the call reach MError1.
        cmm.Parameters.Add("@iError", SqlDbType.Int)
        cmm.Parameters("@iError").Direction = ParameterDirection.Output

        cmm.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        cmm.Parameters("@msg").Direction = ParameterDirection.Output


        dr = cmm.ExecuteReader
        dta = New DataTable
        ' Load builds the table's columns from the reader's schema, so the returned columns are
        ' whatever the procedure's result set defines.
        dta.Load(dr)

        Return dta


        Exit Function
MError1:
        MsgBox("Error en al consulta (llenarRelCli_Maq) . " & Err.Description, MsgBoxStyle.Critical, Application.ProductName)
    End Function
    ''' <summary>
    ''' Same shape as llenarRefresh, for acf.Cons_ActivosFIjos_Vehiculos. It filters by employee
    ''' text, integer status, vehicle name, plates, economic number and branch, plus the current
    ''' user. What 0 or empty text means for each filter is decided in the procedure.
    ''' </summary>
    Function llenarVehiculos(ByVal Empleado As String, ByVal Estatus As Integer, ByVal NomVeh As String, ByVal Placas As String, ByVal Sucursal As String, ByVal numEc As Int32) As DataTable
        On Error GoTo MError1
        Dim cmm As New SqlClient.SqlCommand
        Dim dta As DataTable
        Dim dr As SqlClient.SqlDataReader
        Glb_cnnServer.Dispose()

        cmm = New SqlClient.SqlCommand("acf.Cons_ActivosFIjos_Vehiculos", Glb_cnnServer)
        cmm.CommandType = CommandType.StoredProcedure

        cmm.CommandTimeout = 0

        cmm.Parameters.Add("@Empleado", SqlDbType.NVarChar, 255)
        cmm.Parameters("@Empleado").Value = Empleado
        cmm.Parameters("@Empleado").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Estatus", SqlDbType.Int)
        cmm.Parameters("@Estatus").Value = Estatus
        cmm.Parameters("@Estatus").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@NomVeh", SqlDbType.NVarChar, 255)
        cmm.Parameters("@NomVeh").Value = NomVeh
        cmm.Parameters("@NomVeh").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Placas", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Placas").Value = Placas
        cmm.Parameters("@Placas").Direction = ParameterDirection.Input

        ' Stored-procedure parameters are matched by name, so the order of these Add calls does
        ' not matter. @NumEc is added before @Sucursal even though the method lists Sucursal
        ' first.
        cmm.Parameters.Add("@NumEc", SqlDbType.Int)
        cmm.Parameters("@NumEc").Value = numEc
        cmm.Parameters("@NumEc").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Sucursal", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Sucursal").Value = Sucursal
        cmm.Parameters("@Sucursal").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Usario", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Usario").Value = Glb_Usuario
        cmm.Parameters("@Usario").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@iError", SqlDbType.Int)
        cmm.Parameters("@iError").Direction = ParameterDirection.Output

        cmm.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        cmm.Parameters("@msg").Direction = ParameterDirection.Output


        dr = cmm.ExecuteReader
        dta = New DataTable
        dta.Load(dr)

        Return dta


        Exit Function
MError1:
        MsgBox("Error en al consulta (llenarRelCli_Maq) . " & Err.Description, MsgBoxStyle.Critical, Application.ProductName)
    End Function
    ''' <summary>
    ''' Returns every column of one asset from the table chosen by TraerTabla(opc). When no asset
    ''' has that id, the result is an empty table, not Nothing.
    ''' </summary>
    Function ConsultaCompleta(ByVal opc As Int32, ByVal id As Int32) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = ""
        ' The Int32 id is placed inside quotes, so id 15 gives WHERE ID_ActF = '15', and the
        ' server converts the text to the column's type.
        sqlstr += " SELECT * FROM " & TraerTabla(opc) & " WHERE ID_ActF = '" & id & "'"
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'ConsultaCompleta' )")
    End Function
    ''' <summary>
    ''' Reads one vehicle with its category name. The category join also requires ID_TipoAF 4, so a
    ''' vehicle whose category belongs to another type keeps its row but gets a NULL Nombre.
    ''' </summary>
    Function ConsultaCompletaVehiculo(ByVal id As Int32) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = " "
        sqlstr += " SELECT V.*, C.Nombre FROM acf.Vehiculos As V LEFT JOIN acf.CategoriaActivosFijos AS C "
        sqlstr += " ON (V.Id_Categoria = C.ID_CategoriaAF AND C.ID_TipoAF = 4) "
        sqlstr += " WHERE V.ID_ActF = " & id
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'ConsultaCompleta' )")
    End Function
    ''' <summary>
    ''' Searches vehicles in the user's group for a picker. With opc True, only vehicles with no
    ''' relation in status Asignado or En revisión are listed, since the LEFT JOIN plus IS NULL
    ''' keeps the unmatched ones. With opc False that filter is dropped, but the join stays, so a
    ''' vehicle with two such relations appears twice.
    ''' </summary>
    Function ConsultavehiculosModal(ByVal nomV As String, ByVal suc As String, ByVal mat As String, ByVal opc As Boolean) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = " "
        If opc = True Then
            ' Vehiculo is the text Nombre - Marca, Modelo; for example Nombre Van, Marca X, Modelo
            ' M1 gives "Van - X, M1". The name filter matches anywhere in that text, so typing a
            ' brand finds the vehicle too.
            sqlstr = "SELECT T.* FROM (
            SELECT 
	            V.ID_ActF AS Id, V.Empresa, V.Sucursal, CONCAT(V.Nombre, ' - ', V.Marca, ', ', V.Modelo) As Vehiculo, V.Placas, V.Año, V.NumeroEconomico, C.Nombre As Tipo, V.ID_Vehiculo 
            FROM 
            acf.Vehiculos V
            LEFT JOIN acf.CategoriaActivosFijos AS C ON (V.Id_Categoria = C.ID_CategoriaAF AND ID_TipoAF = 4)
            LEFT JOIN acf.RelacionesVehiculos As R ON (V.ID_Vehiculo = R.Id_Vehiculo AND (R.Estatus = 'Asignado' OR R.Estatus = 'En revisión'))
            WHERE R.Id_Vehiculo IS NULL
            ) T LEFT JOIN Gob_Gruposdet AS GD ON (T.Sucursal = GD.Elemento) WHERE GD.Grupo = @grupo 
            AND Vehiculo LIKE '%' + @nomV + '%' AND Sucursal LIKE '%' + @suc + '%' AND Placas LIKE '%' + @mat + '%' "
        Else
            sqlstr = "SELECT T.* FROM (
            SELECT 
	            V.ID_ActF AS Id, V.Empresa, V.Sucursal, CONCAT(V.Nombre, ' - ', V.Marca, ', ', V.Modelo) As Vehiculo, V.Placas, V.Año, V.NumeroEconomico, C.Nombre As Tipo, V.ID_Vehiculo 
            FROM 
            acf.Vehiculos V
            LEFT JOIN acf.CategoriaActivosFijos AS C ON (V.Id_Categoria = C.ID_CategoriaAF AND ID_TipoAF = 4)
            LEFT JOIN acf.RelacionesVehiculos As R ON (V.ID_Vehiculo = R.Id_Vehiculo AND (R.Estatus = 'Asignado' OR R.Estatus = 'En revisión'))
            ) T LEFT JOIN Gob_Gruposdet AS GD ON (T.Sucursal = GD.Elemento) WHERE GD.Grupo = @grupo 
            AND Vehiculo LIKE '%' + @nomV + '%' AND Sucursal LIKE '%' + @suc + '%' AND Placas LIKE '%' + @mat + '%' "

        End If
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        ' The filter texts are sent as parameters and joined into the LIKE pattern by the server.
        ' A % or _ typed by the user still acts as a wildcard, and an empty filter matches every
        ' non-NULL value.
        selectCMD.Parameters.AddWithValue("@grupo", If(Glb_GrupoUsuario, ""))
        selectCMD.Parameters.AddWithValue("@nomV", If(nomV, ""))
        selectCMD.Parameters.AddWithValue("@suc", If(suc, ""))
        selectCMD.Parameters.AddWithValue("@mat", If(mat, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'ConsultaCompleta' )")
        Return Nothing
    End Function

    ''' <summary>
    ''' Lists vehicle assignments in branches of the user's group, labelling Tipo 1 as Continuo and
    ''' any other value, NULL included, as Prestamo. Statuses HISTORIAL, Devuelto and Transferido
    ''' are left out, and so is a NULL Estatus, because &lt;&gt; against NULL is never true. Rows
    ''' with no matching employee or with NULL plates drop out, since NULL LIKE never matches.
    ''' </summary>
    Function ConsultaRelacionVehiculos(ByVal empleado As String, ByVal vehiculo As String, ByVal placas As String) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = " SELECT H.* FROM ( SELECT 
                            R.Id_Relacion As Relacion, R.Sucursal, CONCAT(V.Nombre, ' - ', V.Marca, ', ', V.Modelo) As Vehiculo, V.Placas,  
                            E.Nombre As Empleado, IIF(R.Tipo = 1, 'Continuo', 'Prestamo') As Tipo, Ca.Nombre As Categoría, R.Estatus   
                            FROM acf.RelacionesVehiculos R 
                            LEFT JOIN acf.Vehiculos V ON (R.Id_Vehiculo = V.ID_Vehiculo)
                            LEFT JOIN Nom_Empleados AS E ON (R.Id_Empleado = E.Id_Empleado)
                            LEFT JOIN acf.CategoriaActivosFijos AS Ca ON (V.Id_Categoria = Ca.ID_CategoriaAF AND Ca.ID_TipoAF = 4)
                            ) H INNER JOIN Gob_Gruposdet AS GD ON (H.Sucursal = GD.Elemento) WHERE GD.Id_Grupo = @grupo
                            AND Empleado LIKE '%' + @empleado + '%' AND Vehiculo LIKE '%' + @vehiculo + '%' AND Placas LIKE '%' + @placas + '%' 
                            AND Estatus <> 'HISTORIAL' AND Estatus <> 'Devuelto' AND Estatus <> 'Transferido' "
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@grupo", If(Glb_GrupoUsuario, ""))
        selectCMD.Parameters.AddWithValue("@empleado", If(empleado, ""))
        selectCMD.Parameters.AddWithValue("@vehiculo", If(vehiculo, ""))
        selectCMD.Parameters.AddWithValue("@placas", If(placas, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'ConsultaRelacionVehiculos' )")
    End Function
    ''' <summary>
    ''' Loads one vehicle assignment by Id_Relacion, with the full vehicle row, category name,
    ''' employee name and assignment fields. Category and employee both return a column named
    ''' Nombre, so the DataTable suffixes the duplicate, and callers must read it by position or by
    ''' the suffixed name.
    ''' </summary>
    Function DatosRelacion(ByVal id As String) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = "  "

        sqlstr += " SELECT DISTINCT V.*, C.Nombre, E.Nombre, R.OxxoGas, R.SiVAle, R.Estatus, R.Tipo, R.FechaAsignacion, R.Id_Empleado, R.Sucursal FROM acf.RelacionesVehiculos AS R
                 LEFT JOIN acf.Vehiculos AS V ON (R.Id_Vehiculo = V.ID_Vehiculo)
                 LEFT JOIN acf.CategoriaActivosFijos AS C ON (V.Id_Categoria = C.ID_CategoriaAF AND C.ID_TipoAF = 4)
                 LEFT JOIN Nom_Empleados AS E ON (R.Id_Empleado = E.Id_Empleado)
                 WHERE R.Id_Relacion = @id"

        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@id", If(id, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'DatosRelacion' )")
    End Function
    ''' <summary>
    ''' Returns a customer's name, segment, channel and salesperson for one company. The WHERE tests
    ''' on R and V turn both LEFT JOINs into inner joins. A customer with no salesperson link in
    ''' that company yields no row, and one with several links yields a row per salesperson.
    ''' </summary>
    Function llenarInfoBasica(ByVal id_cliente As String, ByVal id_empresa As String) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = ""
        sqlstr += " SELECT C.id_cliente, C.nombre, C.Segmento, C.Canal, V.nombre As nombreV FROM Clientes AS C  "
        sqlstr += " LEFT JOIN CLI_Rel_Suc_Ven_Cli AS R ON (C.id_cliente = R.Id_Cliente) "
        sqlstr += " LEFT JOIN vendedores AS V ON (R.Id_Vendedor = V.id_vendedor) "
        sqlstr += " WHERE C.id_cliente = @id_cliente AND R.Id_Empresa = @id_empresa AND V.id_empresa = @id_empresa "
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@id_cliente", If(id_cliente, ""))
        selectCMD.Parameters.AddWithValue("@id_empresa", If(id_empresa, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'llenarEstatus' )")
    End Function
    ''' <summary>
    ''' Calls acf.historialCliente for a company, a customer and a number of months, and returns the
    ''' first result set. Unlike the other procedure calls here, it keeps the default CommandTimeout
    ''' of 30 seconds, so a longer run raises a timeout that lands in MError1.
    ''' </summary>
    Function TraeDetalleCliente(ByVal id_Empresa As String, ByVal id_Cliente As String, ByVal Meses As Integer) As DataTable
        On Error GoTo MError1
        Dim cmm As New SqlClient.SqlCommand
        Dim dta As DataTable
        Dim dr As SqlClient.SqlDataReader
        Glb_cnnServer.Dispose()

        cmm = New SqlClient.SqlCommand("acf.historialCliente", Glb_cnnServer)
        cmm.CommandType = CommandType.StoredProcedure

        cmm.Parameters.Add("@Id_Empresa_I", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Id_Empresa_I").Value = id_Empresa
        cmm.Parameters("@Id_Empresa_I").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Id_Cliente_I", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Id_Cliente_I").Value = id_Cliente
        cmm.Parameters("@Id_Cliente_I").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Meses", SqlDbType.Int)
        cmm.Parameters("@Meses").Value = Meses
        cmm.Parameters("@Meses").Direction = ParameterDirection.Input

        dr = cmm.ExecuteReader
        dta = New DataTable
        dta.Load(dr)

        Return dta


        Exit Function
MError1:
        MsgBox("Error en al consulta (TraeDetalleCliente) . " & Err.Description, MsgBoxStyle.Critical, Application.ProductName)
    End Function
    Function llenarRelCli_Maq(ByVal Tipo As Int32, ByVal cliente As String, ByVal maquinaria As Integer) As DataTable
        On Error GoTo MError1
        Dim cmm As New SqlClient.SqlCommand
        Dim dta As DataTable
        Dim dr As SqlClient.SqlDataReader
        Glb_cnnServer.Dispose()

        cmm = New SqlClient.SqlCommand("acf.Cons_ActivosFIjos", Glb_cnnServer)
        cmm.CommandType = CommandType.StoredProcedure

        cmm.Parameters.Add("@IdTipo", SqlDbType.Int)
        cmm.Parameters("@IdTipo").Value = Tipo
        cmm.Parameters("@IdTipo").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Variable1", SqlDbType.Int)
        cmm.Parameters("@Variable1").Value = maquinaria
        cmm.Parameters("@Variable1").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Variable2", SqlDbType.Int)
        cmm.Parameters("@Variable2").Value = 0
        cmm.Parameters("@Variable2").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Variable3", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Variable3").Value = cliente
        cmm.Parameters("@Variable3").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Variable4", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Variable4").Value = ""
        cmm.Parameters("@Variable4").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@iError", SqlDbType.Int)
        cmm.Parameters("@iError").Direction = ParameterDirection.Output

        cmm.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        cmm.Parameters("@msg").Direction = ParameterDirection.Output


        dr = cmm.ExecuteReader
        dta = New DataTable
        dta.Load(dr)

        Return dta


        Exit Function
MError1:
        MsgBox("Error en al consulta (llenarRelCli_Maq) . " & Err.Description, MsgBoxStyle.Critical, Application.ProductName)
    End Function

    ''' <summary>
    ''' Lists the name and purchase cost of each machine linked to a customer in acf.Maq_Eqpo; any
    ''' totalling is left to the caller. Links to machines missing from acf.Maquinaria come back
    ''' with NULL name and cost. With no declared return type, the DataTable is returned as Object.
    ''' </summary>
    Function sumatoriaEquipo(ByVal id_Cliente As String)

        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = ""
        sqlstr += " SELECT M.Nombre, M.CostoCompra FROM acf.Maq_Eqpo AS ME "
        sqlstr += " LEFT JOIN acf.Maquinaria AS M ON (ME.Id_Maquinaria = M.ID_ActF) "
        sqlstr += " WHERE ME.Id_Cliente = @id_Cliente"

        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@id_Cliente", If(id_Cliente, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'sumatoriaEquipo' )")

    End Function
    ''' <summary>
    ''' Searches employees whose Estatus and EstatusOpe are both ACTIVO and whose id and name
    ''' contain the given text, limited to branches of the user's group. DISTINCT removes the
    ''' repeats that appear when a branch is listed more than once among the group's rows.
    ''' </summary>
    Function TraerEmpleados(ByVal id_Empleado As String, ByVal NomEmpleado As String) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = ""
        sqlstr += " SELECT DISTINCT T.* FROM( "
        sqlstr += " SELECT Id_Empleado, Nombre, Id_Sucursal FROM Nom_Empleados WHERE Estatus = 'ACTIVO' AND EstatusOpe = 'ACTIVO'  "
        sqlstr += " AND Id_Empleado LIKE '%' + @id_Empleado + '%' AND Nombre LIKE '%' + @NomEmpleado + '%' "
        sqlstr += " ) T INNER JOIN Gob_Gruposdet GD ON (GD.Elemento = T.Id_Sucursal) WHERE GD.Id_Grupo = @grupo "
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@id_Empleado", If(id_Empleado, ""))
        selectCMD.Parameters.AddWithValue("@NomEmpleado", If(NomEmpleado, ""))
        selectCMD.Parameters.AddWithValue("@grupo", If(Glb_GrupoUsuario, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'TraerEmpleados' )")
    End Function
    ''' <summary>
    ''' Lists assets of one type and category in the user's branches. With filro True, an asset is
    ''' dropped if it has a relation with the same Id_Tipo and Estatus 1; the LEFT JOIN plus IS NULL
    ''' keeps only the unmatched ones. With filro False, every asset of the category is returned.
    ''' </summary>
    Function TraerActivosF(ByVal tipo_af As Int32, ByVal catego As String, ByVal filro As Boolean) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = ""

        If filro = True Then
            sqlstr += " SELECT J.* FROM( "
            sqlstr += " SELECT T.* FROM " & TraerTabla(tipo_af) & " AS T   "
            ' tipo_af is placed inside quotes, so type 3 becomes Id_Tipo = '3', and the server
            ' converts it to the column's type.
            sqlstr += " LEFT JOIN acf.RelacionesGeneral AS R ON (T.ID_ActF = R.ID_ActF AND R.Id_Tipo = '" & tipo_af & "' AND R.Estatus = '1') "
            sqlstr += " WHERE T.Id_Categoria = @catego AND R.ID_ActF IS NULL "
            sqlstr += "  )J INNER JOIN Gob_Gruposdet GD ON (GD.Elemento = J.Sucursal) WHERE GD.Id_Grupo = @grupo "
        Else
            sqlstr += " SELECT J.* FROM( "
            sqlstr += " SELECT T.* FROM " & TraerTabla(tipo_af) & " AS T   "
            sqlstr += " WHERE T.Id_Categoria = @catego "
            sqlstr += "  )J INNER JOIN Gob_Gruposdet GD ON (GD.Elemento = J.Sucursal) WHERE GD.Id_Grupo = @grupo "
        End If

        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@catego", If(catego, ""))
        selectCMD.Parameters.AddWithValue("@grupo", If(Glb_GrupoUsuario, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'TraerActivosF' )")
    End Function

    ''' <summary>
    ''' Binds the asset types. With filtro True, type 4 is left out, which is the type TraerTabla
    ''' maps to acf.Vehiculos. SELECT * means the binding by index depends on the table's first
    ''' column being the id and the second the name.
    ''' </summary>
    Sub LlenaTipoAcf(ByVal cmb As ComboBox, ByVal filtro As Boolean)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = ""
        If filtro = False Then
            SQLStr = "SELECT * FROM acf.TipoActivosFijos"
        Else
            SQLStr = "SELECT * FROM acf.TipoActivosFijos WHERE ID_TipoAF <> 4"
        End If

        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaTipoAcf' )")
    End Sub
    Sub LlenaCategoriaAcf(ByVal cmb As ComboBox, ByVal tipoAcf As String)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = " SELECT ID_CategoriaAF, Nombre FROM acf.CategoriaActivosFijos WHERE ID_TipoAF = @tipoAcf"

        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@tipoAcf", If(tipoAcf, ""))
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaCategoriaAcf' )")
    End Sub
    ''' <summary>
    ''' Lists asset relations for a grid, filtered by responsible id and name, with status name and
    ''' dates. Sucursal comes from the employee's Id_Sucursal, so branch scoping follows where the
    ''' responsible person works, not where the asset is. Rows whose employee is missing drop out,
    ''' because NULL LIKE never matches.
    ''' </summary>
    Function llenarGridRelacionesAdd(ByVal id As String, ByVal nombre As String) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = ""
        ' EXCLUYENTE profiles get the query without the group condition, so they see relations in
        ' every branch that appears in Gob_Gruposdet. Other profiles see only their own group's
        ' branches. @grupo is added in both cases and is simply unused in the first.
        If Glb_TipoPerfil = "EXCLUYENTE" Then
            sqlstr += " SELECT DISTINCT
	                        T.*
                        FROM(
	                        SELECT 
	                        R.Id_Rel AS [Movimiento], R.ID_ActF AS [Clave Activo], E.Id_Sucursal As Sucursal  , R.Nombre_Activo AS [Activo], R.Nombre_Tipo As Tipo,    R.Id_Responsable As [Id_Empleado], E.Nombre AS [Nombre], R.FechaRelacionIn AS [Fecha Asignacion], R.FechaRelacionFin AS [Fecha Modificacion],  Re.Nombre AS Estatus

	                    FROM 
		                    acf.RelacionesGeneral AS R 
		                    LEFT JOIN Nom_Empleados AS E ON (R.Id_Responsable = E.Id_Empleado)  
		                    LEFT JOIN acf.RelacionesEstatus AS Re ON (R.Estatus = Re.Id_Rel)   "
            sqlstr += " WHERE R.Id_Responsable LIKE '%' + @id + '%' AND E.Nombre LIKE '%' + @nombre + '%' 	) T"
            sqlstr += " INNER JOIN Gob_Gruposdet GD ON (GD.Elemento = T.Sucursal)  "
        Else
            sqlstr += " SELECT DISTINCT
	                        T.*
                        FROM(
	                        SELECT 
	                        R.Id_Rel AS [Movimiento], R.ID_ActF AS [Clave Activo], E.Id_Sucursal As Sucursal  , R.Nombre_Activo AS [Activo], R.Nombre_Tipo As Tipo,    R.Id_Responsable As [Id_Empleado], E.Nombre AS [Nombre], R.FechaRelacionIn AS [Fecha Asignacion], R.FechaRelacionFin AS [Fecha Modificacion],  Re.Nombre AS Estatus

	                    FROM 
		                    acf.RelacionesGeneral AS R 
		                    LEFT JOIN Nom_Empleados AS E ON (R.Id_Responsable = E.Id_Empleado)  
		                    LEFT JOIN acf.RelacionesEstatus AS Re ON (R.Estatus = Re.Id_Rel)   "
            sqlstr += " WHERE R.Id_Responsable LIKE '%' + @id + '%' AND E.Nombre LIKE '%' + @nombre + '%' 	) T"
            sqlstr += " INNER JOIN Gob_Gruposdet GD ON (GD.Elemento = T.Sucursal) WHERE GD.Id_Grupo = @grupo "
        End If
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@id", If(id, ""))
        selectCMD.Parameters.AddWithValue("@nombre", If(nombre, ""))
        selectCMD.Parameters.AddWithValue("@grupo", If(Glb_GrupoUsuario, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)
        Return dTbl
        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'llenarGridRelacionesAdd' )")
    End Function

    ''' <summary>
    ''' Returns every vehicle assignment with employee and vehicle data, with no group or status
    ''' filter. The employee and vehicle columns are both named Nombre, so the vehicle name arrives
    ''' under a suffixed column name.
    ''' </summary>
    Function TraerEmpleadosVehiculos() As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = ""
        sqlstr += " SELECT 
	                R.id_Empleado, E.Nombre, V.ID_ActF, V.Nombre, V.Kilometraje, V.Placas  
                FROM 
	                acf.RelacionesVehiculos AS R
	                LEFT JOIN Nom_Empleados As E ON (R.Id_Empleado = E.Id_Empleado)
	                LEFT JOIn Acf.Vehiculos AS V ON (R.id_Vehiculo = V.ID_Vehiculo) 
                "
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)
        Return dTbl
        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'TraerEmpleados' )")
    End Function
    ''' <summary>
    ''' Returns basic data for every row of acf.Vehiculos, with no filter, including vehicles that
    ''' have no assignment.
    ''' </summary>
    Function TraerVehiculos() As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = ""
        sqlstr += " SELECT ID_ActF, Nombre, Marca, Modelo, Placas, Kilometraje FROM acf.Vehiculos

                "
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)
        Return dTbl
        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'TraerEmpleados' )")
    End Function
    ''' <summary>
    ''' Lists vehicles that are currently ASIGNADO and have Estado 1, in branches of the user's
    ''' group. Driver name, plates and the Nombre - Modelo text are matched by containment. Because
    ''' the filters test E and V, rows missing an employee or a vehicle drop out, which turns those
    ''' LEFT JOINs into inner joins.
    ''' </summary>
    Function TraerVehiculosEmpleados(ByVal nombre_Empleado As String, ByVal nombre_vehiculo As String, ByVal placas_Vehiculo As String) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = ""
        sqlstr += "  SELECT   "
        sqlstr += "  	R.Id_Vehiculo, E.Id_Empleado, E.Nombre AS Conductor, CONCAT(V.Nombre, ' - ', V.Modelo) AS Vehiculo, V.Placas, V.NumeroEconomico, R.Sucursal, V.Kilometraje  "
        sqlstr += "  FROM  "
        sqlstr += "  	acf.RelacionesVehiculos AS R  "
        sqlstr += "  	LEFT JOIN Nom_Empleados AS E ON (R.Id_Empleado = E.Id_Empleado)  "
        sqlstr += "  	LEFT JOIN acf.Vehiculos AS V ON (R.Id_Vehiculo = V.ID_Vehiculo)  "
        sqlstr += "  	INNER JOIN Gob_Gruposdet AS GD ON (R.Sucursal = GD.Elemento)  "
        sqlstr += "  WHERE  "
        sqlstr += "  	E.Nombre LIKE '%' + @nombre_Empleado + '%' AND  "
        sqlstr += "    V.Placas LIKE '%' + @placas_Vehiculo + '%' AND  "
        sqlstr += "  	CONCAT(V.Nombre, ' - ', V.Modelo) LIKE '%' + @nombre_vehiculo + '%' AND  "
        sqlstr += "  	R.Estatus = 'ASIGNADO'  "
        sqlstr += "    AND GD.Id_Grupo = @grupo "
        sqlstr += "    AND V.Estado = 1 "

        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@nombre_Empleado", If(nombre_Empleado, ""))
        selectCMD.Parameters.AddWithValue("@placas_Vehiculo", If(placas_Vehiculo, ""))
        selectCMD.Parameters.AddWithValue("@nombre_vehiculo", If(nombre_vehiculo, ""))
        selectCMD.Parameters.AddWithValue("@grupo", If(Glb_GrupoUsuario, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)
        Return dTbl
        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'TraerVehiculosEmpleados' )")
    End Function
    ''' <summary>
    ''' Binds the current company's fuel suppliers, stored in the generic tablas catalog under
    ''' PROVEDORESGASOLINAS. Only rows whose campo1 is ACTIVO are listed, sorted by description,
    ''' with clave as the value.
    ''' </summary>
    Sub LlenaProvedores(ByVal cmb As ComboBox)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = ""
        SQLStr = "SELECT clave, descripcion FROM tablas WHERE tabla ='PROVEDORESGASOLINAS' and Id_Empresa = @empresa AND campo1 = 'ACTIVO' ORDER BY descripcion ASC"
        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@empresa", If(Glb_Id_Empresa, ""))
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaProvedores' )")
    End Sub

    Function ConsultaSolGasolinasTable(ByVal sucursal As String, ByVal provedor As String, ByVal estatus As String, ByVal nombre As String, ByVal vehiculo As String, ByVal f1 As String, ByVal f2 As String, ByVal filtroCarga As String) As DataTable
        On Error GoTo MError1
        Dim sqlstr As String = " "
        sqlstr += " SELECT  "
        sqlstr += "    tempAccion As [Opcion], "
        sqlstr += "    P.Id_Empresa As Empresa, "
        sqlstr += "    P.id_sucursal As Sucursal, "
        sqlstr += "    P.pedido As Pedido, "
        sqlstr += "    V.Placas As Placas, "
        sqlstr += "    P.observ1 As Kilometraje, "
        sqlstr += "    T.descripcion As Provedor, "
        sqlstr += "    P.solicita As Solicita, "
        sqlstr += "    IIF(P.Es_T1 = 1, 'SI', 'NO') AS [Prestamo], "
        sqlstr += "    P.estatus As Estatus, "
        sqlstr += "    CASE WHEN C.tiene_carga = 1 THEN 'CARGADO' ELSE '' END AS [Estado de Carga], "
        sqlstr += "    P.cantidad As Litros, "
        sqlstr += "    P.Compensacion As LitrosReales, "
        ' Total is the sum of the order's detail lines, formatted by FORMAT as Mexican-peso
        ' currency text. The column is a string and needs parsing before any arithmetic.
        sqlstr += "    (SELECT FORMAT(SUM(total), 'C', 'es-MX') FROM pedidosdet WHERE pedido = P.pedido) As Total,  "


        'LitrosGastados
        sqlstr += " CASE WHEN P.estatus IN ('Actualizad', 'Confirmado', 'Captura', 'Cancelado') THEN "
        ' Litres used are computed only for orders in Actualizad, Confirmado, Captura or
        ' Cancelado; other statuses show 0. The value adds Compensacion over every Confirmado or
        ' Actualizad fuel order of the same requester, year and month name, this order included.
        ' For example, confirmed orders of 20 and 35 litres in one month put 55 on each of that
        ' month's rows.
        sqlstr += "     ISNULL((SELECT SUM(CAST(subP.Compensacion AS DECIMAL(18,4))) "
        sqlstr += "             FROM pedidos subP "
        sqlstr += "             WHERE subP.id_solicita = P.id_solicita "
        sqlstr += "             AND YEAR(subP.fecha) = YEAR(P.fecha) "
        sqlstr += "             AND UPPER(FORMAT(subP.fecha, 'MMMM', 'es-ES')) = UPPER(FORMAT(P.fecha, 'MMMM', 'es-ES')) "
        sqlstr += "             AND subP.tipo = 'COMBUSTIBLE' "
        sqlstr += "             AND subP.estatus IN ('Confirmado', 'Actualizad') "
        sqlstr += "            ), 0) "
        sqlstr += " ELSE 0 END AS LitrosGastados, "

        'LitrosDisponibles
        sqlstr += " CASE WHEN P.estatus IN ('Actualizad', 'Confirmado', 'Captura', 'Cancelado') THEN "
        ' Available litres are the first matching budget in acf.Vehiculos_Presupuesto minus the
        ' same used total, and ISNULL turns either missing side into 0. A budget of 100 with 55
        ' used shows 45, and no budget row shows -55. Mes holds a month name and is compared
        ' upper-cased with the Spanish month name of the order date.
        sqlstr += "   ( "
        sqlstr += "     ISNULL((SELECT TOP 1 VP.LitrosPresupuesto "
        sqlstr += "             FROM acf.Vehiculos_Presupuesto VP "
        sqlstr += "             WHERE VP.id_Empleado = P.id_solicita "
        sqlstr += "             AND VP.Anio = YEAR(P.fecha) "
        sqlstr += "             AND UPPER(VP.Mes) = UPPER(FORMAT(P.fecha, 'MMMM', 'es-ES')) "
        sqlstr += "            ), 0) "
        sqlstr += "     - "
        sqlstr += "     ISNULL((SELECT SUM(CAST(subP.Compensacion AS DECIMAL(18,4))) "
        sqlstr += "             FROM pedidos subP "
        sqlstr += "             WHERE subP.id_solicita = P.id_solicita "
        sqlstr += "             AND YEAR(subP.fecha) = YEAR(P.fecha) "
        sqlstr += "             AND UPPER(FORMAT(subP.fecha, 'MMMM', 'es-ES')) = UPPER(FORMAT(P.fecha, 'MMMM', 'es-ES')) "
        sqlstr += "             AND subP.tipo = 'COMBUSTIBLE' "
        sqlstr += "             AND subP.estatus IN ('Confirmado', 'Actualizad') "
        sqlstr += "            ), 0) "
        sqlstr += "   ) "
        sqlstr += " ELSE 0 END AS LitrosDisponibles, "

        sqlstr += "    P.fecha As Fecha, "
        sqlstr += "    P.concepto_gasto As Concepto "
        sqlstr += " FROM  "
        sqlstr += "    pedidos AS P "
        sqlstr += "    LEFT JOIN tablas AS T ON (P.proveedor = T.clave AND T.tabla = 'PROVEDORESGASOLINAS' AND P.Id_Empresa = T.Id_Empresa) "
        ' Orders point to a vehicle through the text column Referencia, so the vehicle id is cast
        ' to NVARCHAR for the join. An order whose Referencia matches no vehicle keeps its row,
        ' with NULL plates.
        sqlstr += "    LEFT JOIN acf.Vehiculos AS V ON (P.Referencia = CAST(V.ID_Vehiculo AS NVARCHAR(50))) "
        sqlstr += "    INNER JOIN Gob_Gruposdet AS GD ON (P.id_sucursal = GD.Elemento) "
        sqlstr += "    LEFT JOIN cargas AS C ON (P.pedido = C.pedido) "
        sqlstr += " WHERE "
        sqlstr += "    P.tipo = 'COMBUSTIBLE' "
        sqlstr += "    AND p.Id_Empresa = @empresa "
        sqlstr += "    AND GD.Id_Grupo = @grupo "
        ' @f1 and @f2 are strings converted with style 111, year/month/day. A date with no time
        ' converts to midnight, so orders later on the last day fall outside BETWEEN unless f2
        ' carries a time.
        sqlstr += "    AND P.fecha  BETWEEN CONVERT(DATETIME, @f1, 111)  AND  CONVERT(DATETIME, @f2, 111)   "

        ' Each optional clause uses its own parameter. All parameters are added below whatever the
        ' filters are, and any that the final text does not mention are ignored by the server.
        If sucursal <> "0" Then sqlstr += "  AND   P.id_sucursal = @sucursal "
        If provedor <> "0" Then sqlstr += "  AND   P.proveedor = @provedor "
        If estatus <> "TODOS" Then sqlstr += "  AND   P.estatus = @estatus "
        If nombre <> "" Then sqlstr += "  AND   P.solicita LIKE '%' + @nombre + '%' "
        If vehiculo <> "" Then sqlstr += "  AND   CONCAT(V.Nombre, ' - ', V.Modelo) LIKE '%' + @vehiculo + '%' "
        If filtroCarga = "CARGADO" Then
            sqlstr += " AND C.tiene_carga = 1 "
        ElseIf filtroCarga = "SIN CARGA" Then
            sqlstr += " AND (C.tiene_carga = 0 OR C.tiene_carga IS NULL) "
        End If


        Dim selectCMD As New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@empresa", If(Glb_Id_Empresa, ""))
        selectCMD.Parameters.AddWithValue("@grupo", If(Glb_GrupoUsuario, ""))
        selectCMD.Parameters.AddWithValue("@f1", If(f1, ""))
        selectCMD.Parameters.AddWithValue("@f2", If(f2, ""))
        selectCMD.Parameters.AddWithValue("@sucursal", If(sucursal, ""))
        selectCMD.Parameters.AddWithValue("@provedor", If(provedor, ""))
        selectCMD.Parameters.AddWithValue("@estatus", If(estatus, ""))
        selectCMD.Parameters.AddWithValue("@nombre", If(nombre, ""))
        selectCMD.Parameters.AddWithValue("@vehiculo", If(vehiculo, ""))
        Dim adp As New SqlClient.SqlDataAdapter(selectCMD)
        Dim dTbl As New DataTable
        adp.Fill(dTbl)
        Return dTbl
        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'ConsultaSolGasolinasTable' )")
        Return Nothing
    End Function
    ''' <summary>
    ''' Runs a two-statement batch. It first reads the requester and date of the given order into
    ''' variables, then returns a single row with that requester's budget for the month and the
    ''' litres used by their other fuel orders in the same year and month.
    ''' </summary>
    Function ConsultaPresupuestoLitros(ByVal pedido As String) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = " "
        sqlstr += " DECLARE @idSol INT, @fechaPed DATETIME "
        ' If the order does not exist, @idSol and @fechaPed stay NULL and every subquery finds
        ' nothing. The result is one row with Presupuesto 0 and ConsumidoOtros 0, not an empty
        ' table.
        sqlstr += " SELECT @idSol = id_solicita, @fechaPed = fecha FROM pedidos WHERE pedido = @pedido "
        sqlstr += " SELECT "
        sqlstr += "    ISNULL((SELECT TOP 1 VP.LitrosPresupuesto "
        sqlstr += "            FROM acf.Vehiculos_Presupuesto VP "
        sqlstr += "            WHERE VP.Id_Empleado = @idSol "
        sqlstr += "              AND VP.Anio = YEAR(@fechaPed) "
        sqlstr += "              AND UPPER(VP.Mes) = UPPER(FORMAT(@fechaPed, 'MMMM', 'es-ES')) "
        sqlstr += "           ), 0) AS Presupuesto, "
        ' Each other order counts its Compensacion when that parses to a non-zero decimal, and its
        ' cantidad otherwise. For example, one order with Compensacion 18.5 and another with 0 and
        ' cantidad 20 give 38.5. Cancelado and Captura orders and @pedido itself are left out, so
        ' the order being checked is not counted in ConsumidoOtros.
        sqlstr += "    ISNULL((SELECT SUM(IIF(TRY_CAST(P.Compensacion AS DECIMAL(18,4)) IS NULL OR TRY_CAST(P.Compensacion AS DECIMAL(18,4)) = 0, "
        sqlstr += "                           P.cantidad, "
        sqlstr += "                           TRY_CAST(P.Compensacion AS DECIMAL(18,4)))) "
        sqlstr += "            FROM pedidos P "
        sqlstr += "            WHERE P.id_solicita = @idSol "
        sqlstr += "              AND YEAR(P.fecha) = YEAR(@fechaPed) "
        sqlstr += "              AND MONTH(P.fecha) = MONTH(@fechaPed) "
        sqlstr += "              AND P.tipo = 'COMBUSTIBLE' "
        sqlstr += "              AND P.estatus NOT IN ('Cancelado', 'Captura') "
        sqlstr += "              AND P.pedido <> @pedido "
        sqlstr += "           ), 0) AS ConsumidoOtros "


        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@pedido", pedido)
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)

        Return dTbl

        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'ConsultaPresupuestoLitros' )")
        Return Nothing
    End Function

    ''' <summary>
    ''' Overload that applies the same profile rule as LlenaSucursal and then inserts a first row
    ''' with value 0 and text TODAS. The value matches the "0" marker that ConsultaSolGasolinasTable
    ''' treats as no branch filter. The columns are aliased Sucursal1 and Sucursal2 so the new row
    ''' can address them by name.
    ''' </summary>
    Sub LlenaSucursalTodas(ByVal cmb As ComboBox, ByVal empr As String)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = ""
        If Glb_PerfilUsuario = "ADMINISTRADOR" Or Glb_PerfilUsuario = "AUDITORIA" Then
            SQLStr += " SELECT Rel.Id_Sucursal As Sucursal1, Rel.Id_Sucursal As Sucursal2 "
            SQLStr += " FROM Gob_Rel_DirEmpSuc AS Rel "
            SQLStr += " LEFT JOIN Gob_Sucursales As S ON (Rel.Id_Sucursal = S.id_sucursal) "
            SQLStr += " WHERE Rel.Id_Empresa = @empr AND Rel.Estatus = 1 AND S.cve_Tipo = 1 ORDER BY Rel.Id_Sucursal"
        Else
            SQLStr += " SELECT GD.Elemento As Sucursal1, GD.Elemento As Sucursal2 FROM Gob_Gruposdet AS GD LEFT JOIN Gob_Sucursales AS S ON (GD.Elemento = S.id_sucursal) WHERE Tipo = 'SUCURSAL' AND GD.Grupo = @grupo AND S.cve_Tipo = 1 "
        End If

        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@empr", If(empr, ""))
        selectCMD.Parameters.AddWithValue("@grupo", If(Glb_GrupoUsuario, ""))
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        Dim drNew As DataRow
        drNew = Dta.Tables(0).NewRow
        ' Sucursal1 holds text from the query, so the integer 0 is stored as the string "0".
        drNew("Sucursal1") = 0
        drNew("Sucursal2") = "TODAS"
        Dta.Tables(0).Rows.InsertAt(drNew, 0)
        ' The inserted row makes the count at least 1, so once this line is reached the combo is
        ' always bound, even when the query returned no branches.
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaSucursalTodas' )")
    End Sub
    Sub LlenaProvedoresTodos(ByVal cmb As ComboBox)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = ""
        SQLStr = "SELECT clave, descripcion FROM tablas WHERE tabla ='PROVEDORESGASOLINAS' and Id_Empresa = @empresa ORDER BY descripcion ASC"
        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@empresa", If(Glb_Id_Empresa, ""))
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        Dim drNew As DataRow
        drNew = Dta.Tables(0).NewRow
        drNew("clave") = 0
        drNew("descripcion") = "TODOS"
        Dta.Tables(0).Rows.InsertAt(drNew, 0)
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'LlenaProvedoresTodos' )")
    End Sub

    ''' <summary>
    ''' Counts the rows in Gob_UsuariosPermisos that grant the given TipoPermiso to the current
    ''' user. Only a count of exactly 1 returns True; two identical grant rows give 2 and return
    ''' False, and so does any error.
    ''' </summary>
    Function PermisoConfirmar(ByVal permiso As String) As Boolean
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        sqlstr = "select COUNT(*) PERMISO from Gob_UsuariosPermisos where Id_Usuario=@usuario " & " AND TipoPermiso=@permiso"
        selectCMD = New SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@usuario", If(Glb_Usuario, ""))
        selectCMD.Parameters.AddWithValue("@permiso", If(permiso, ""))
        Dim dataA As Integer
        ' ExecuteScalar returns the COUNT as Object, and the assignment converts it implicitly to
        ' Integer.
        dataA = selectCMD.ExecuteScalar
        If dataA = 1 Then
            Return True
        Else
            Return False
        End If
        Exit Function
MError1:
        PermisoConfirmar = False
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error ( PermisoConfirmar )")
    End Function
    ''' <summary>
    ''' Loads the header of one fuel order with its linked vehicle and requesting employee, without
    ''' the detail lines, which ConsultaDetallePedido returns. TOP 1 keeps a single row even if the
    ''' joins match several vehicles or employees.
    ''' </summary>
    Function ObtienePedidoSinDetalle(ByVal pedido As String) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = " "
        sqlstr += " SELECT TOP 1 "
        sqlstr += " 	P.pedido, "
        sqlstr += " 	E.Nombre, "
        sqlstr += " 	V.Kilometraje AS Kilometraje, "
        sqlstr += " 	CONCAT(V.Nombre, ' - ', V.Modelo) AS NomVeh, "
        sqlstr += " 	V.Placas, "
        sqlstr += " 	V.ID_Vehiculo, "
        sqlstr += " 	E.Id_Empleado, "
        sqlstr += " 	P.Es_T1, "
        sqlstr += " 	P.solicita, "
        sqlstr += " 	P.id_solicita, "
        sqlstr += " 	P.id_sucursal, "
        sqlstr += " 	P.fecha, "
        sqlstr += " 	P.observ1, "
        sqlstr += " 	P.proveedor, "
        sqlstr += " 	P.concepto_gasto, "
        ' RutaOdometro has no table alias, so it must exist in only one of the joined tables;
        ' otherwise the server rejects the query as ambiguous.
        sqlstr += " 	P.cantidad, RutaOdometro"
        sqlstr += " FROM  "
        sqlstr += " 	pedidos AS P  "
        sqlstr += " 	LEFT JOIN acf.Vehiculos AS V ON (P.Referencia = CAST(V.ID_Vehiculo AS NVARCHAR(50))) "
        sqlstr += " 	LEFT JOIN Nom_Empleados AS E ON (P.id_solicita = E.Id_Empleado)  "
        sqlstr += " WHERE  "
        sqlstr += " 	P.TIPO = 'COMBUSTIBLE' AND  "
        sqlstr += " 	P.pedido = @pedido "
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@pedido", If(pedido, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)
        Return dTbl
        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'ObtienePedidoSinDetalle' )")
    End Function
    ''' <summary>
    ''' Returns the detail lines of one order from pedidosdet, with quantities, taxes, discounts,
    ''' totals and the stored file path. There is no ORDER BY, so lines come back in whatever order
    ''' the server chooses.
    ''' </summary>
    Function ConsultaDetallePedido(ByVal pedido As String) As DataTable
        On Error GoTo MError1
        Dim selectCMD As SqlCommand
        Dim sqlstr As String
        Dim adpt As SqlDataAdapter
        Dim dTbl As DataTable
        sqlstr = " "
        sqlstr += "  SELECT  "
        sqlstr += "  	renglon,  "
        sqlstr += "  	articulo,  "
        sqlstr += "  	fum,  "
        sqlstr += "  	Descripcion,  "
        sqlstr += "  	recibida,  "
        sqlstr += "  	subtotal,  "
        sqlstr += "  	impiva,  "
        sqlstr += "  	descto2,  "
        sqlstr += "  	total,  "
        sqlstr += "  	iva,  "
        sqlstr += "  	descto1,  "
        sqlstr += "  	tyc, "
        sqlstr += "  	Cve_Documento, "
        sqlstr += "  	rutaArchivo "
        sqlstr += "  FROM  "
        sqlstr += "  	pedidosdet  "
        sqlstr += "  WHERE "
        sqlstr += "  	pedido = @pedido"
        selectCMD = New SqlClient.SqlCommand(sqlstr, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@pedido", If(pedido, ""))
        adpt = New SqlClient.SqlDataAdapter(selectCMD)
        dTbl = New DataTable
        adpt.Fill(dTbl)
        Return dTbl
        Exit Function
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'ConsultaDetallePedido' )")
    End Function
    ''' <summary>
    ''' Builds the SELECT text over acf.Portal_Conciliaciones_Gasolians for the current company but
    ''' does not run it; only rows whose Folio_con is NULL, empty or at most 0 are selected. Since
    ''' the text goes back to the caller to execute, values are escaped inline: single quotes are
    ''' doubled, and a numeric folio is written as a number.
    ''' </summary>
    Public Function MostrarDatosPortal(ByVal Folio As String, ByVal FilFecha As Boolean, FechaIni As Date, FechaFin As Date) As String
        Dim strQuery As String

        strQuery = ""
        strQuery += " SELECT Id_Empresa, 
	                Movimiento,
	                Folio,
	                Provedor,
	                FECHA,
	                Precio_unitario,
	                Litros,
	                Subtotal,
	                Iva,
	                Total,
	                Folio_con,
	                Fecha_conciliacion,
	                Usuario,
	                Tasa_Iva  "
        strQuery += " FROM acf.Portal_Conciliaciones_Gasolians  "
        ' COALESCE turns a NULL Folio_con into an empty string before the comparison with 0. The
        ' server converts that string to 0, so rows not yet conciliated pass the <= 0 test.
        strQuery += " WHERE Id_Empresa = '" + If(Glb_Id_Empresa, "").Replace("'", "''") + "' AND COALESCE(Folio_con, '') <= 0  "
        ' Folio "" and "0" both mean no folio filter. A folio such as " 125 " is trimmed and
        ' parsed, which gives AND Folio =125, while text that does not parse is quoted instead.
        If Folio <> "" And Folio <> "0" Then
            Dim folioNum As Long
            If Long.TryParse(Folio.Trim(), folioNum) Then
                strQuery += " AND Folio =" + folioNum.ToString()
            Else
                strQuery += " AND Folio = '" + Folio.Replace("'", "''") + "'"
            End If
        End If

        If FilFecha = True Then
            strQuery = strQuery + "And  FECHA >= '" + Pub_FechayHora_Str(FechaIni, 1) + "' and FECHA <='" + Pub_FechayHora_Str(FechaFin, 2) + "'"
        End If
        Return strQuery

    End Function

    ''' <summary>
    ''' Copies a series' start and end dates for the current company into the ByRef arguments. It
    ''' returns True only when a row exists and both dates are non-NULL, and with several rows it
    ''' uses the first one returned. In every other case, errors included, it returns False and
    ''' leaves FechaIni and FechaFin as the caller passed them.
    ''' </summary>
    Function GetVentanaSerie(ByVal serie As String, ByRef FechaIni As Date, ByRef FechaFin As Date) As Boolean
        On Error GoTo ManjeoError

        Dim bandera As Boolean = False
        Dim strSQL As String

        strSQL = ""
        strSQL += " SELECT fechainicio, fechafin "
        strSQL += " FROM Series "
        strSQL += " WHERE id_empresa = @empresa AND serie = @serie "

        Dim selectCMD As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@empresa", If(Glb_Id_Empresa, ""))
        selectCMD.Parameters.AddWithValue("@serie", If(serie, ""))
        Dim adaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(selectCMD)
        Dim dtbl As DataTable = New DataTable

        adaptador.Fill(dtbl)
        If dtbl.Rows.Count > 0 Then
            If Not IsDBNull(dtbl.Rows(0).Item("fechainicio")) AndAlso Not IsDBNull(dtbl.Rows(0).Item("fechafin")) Then
                FechaIni = Convert.ToDateTime(dtbl.Rows(0).Item("fechainicio"))
                FechaFin = Convert.ToDateTime(dtbl.Rows(0).Item("fechafin"))
                bandera = True
            End If

        End If

        Return bandera
        Exit Function
ManjeoError:

        selectCMD = Nothing
        GetVentanaSerie = False
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'GetVentanaSerie' )")
    End Function
    ''' <summary>
    ''' Returns the FECHA of a portal ticket for the current company and folio. When no row matches
    ''' or the date is NULL, it returns the default DateTime, DateTime.MinValue. The error path
    ''' returns the same value without showing any message.
    ''' </summary>
    Function GetFechaTicketPortal(ByVal folio As Integer) As DateTime
        On Error GoTo ManjeoError

        Dim fecha As DateTime = Nothing
        Dim selectCMD As SqlClient.SqlCommand
        Dim strSQL As String

        strSQL = ""
        strSQL += " SELECT TOP 1 FECHA FROM acf.Portal_Conciliaciones_Gasolians "
        strSQL += " WHERE Id_Empresa = @empresa AND Folio = " & folio.ToString

        selectCMD = New SqlClient.SqlCommand(strSQL, Glb_cnnServer())
        selectCMD.Parameters.AddWithValue("@empresa", If(Glb_Id_Empresa, ""))
        Dim nfecha As Object = selectCMD.ExecuteScalar()
        If nfecha Is Nothing Or IsDBNull(nfecha) Then
            Return fecha
        Else
            Return Convert.ToDateTime(nfecha)
        End If

        Exit Function
ManjeoError:

        Return Nothing
    End Function


    ''' <summary>
    ''' Runs acf.InfoParaConciliar with the company, supplier, folio, date strings, conciliated flag
    ''' and option, and returns the open SqlDataReader instead of a table. The caller owns the
    ''' reader and must read and close it before the connection runs another command. On error it
    ''' returns Nothing.
    ''' </summary>
    Function consulta_foliosConciliar(ByVal Id_proveedor As String, ByVal fecha_inicio As String, ByVal fechafin As String, ByVal Opcion As Integer, ByVal folio As Integer, ByVal mconciliados As Integer) As SqlClient.SqlDataReader
        On Error GoTo MError1
        ' CommandTimeout is in seconds, so 60000 lets the procedure run about 16.7 hours before
        ' the client gives up.
        Dim tm_str As Integer = 60000
        Glb_cnnServer.Dispose()

        Dim cmm As SqlClient.SqlCommand


        cmm = New SqlClient.SqlCommand("acf.InfoParaConciliar", Glb_cnnServer)
        cmm.CommandTimeout = tm_str
        cmm.CommandType = CommandType.StoredProcedure

        cmm.Parameters.Add("@Id_Empresa", SqlDbType.NVarChar, 15)
        cmm.Parameters("@Id_Empresa").Value = Glb_Id_Empresa
        cmm.Parameters("@Id_Empresa").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Id_proveedor", SqlDbType.NVarChar, 15)
        cmm.Parameters("@Id_proveedor").Value = Id_proveedor
        cmm.Parameters("@Id_proveedor").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@sFolio", SqlDbType.Int)
        ' @sFolio is typed Int but receives folio.ToString. SqlClient converts the string back to
        ' an integer when it sends the value, so 42 still travels as 42.
        cmm.Parameters("@sFolio").Value = folio.ToString
        cmm.Parameters("@sFolio").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Fecha_Inicio", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Fecha_Inicio").Value = fecha_inicio
        cmm.Parameters("@Fecha_Inicio").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Fecha_Fin", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Fecha_Fin").Value = fechafin
        cmm.Parameters("@Fecha_Fin").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@conciliados", SqlDbType.Int)
        cmm.Parameters("@conciliados").Value = mconciliados
        cmm.Parameters("@conciliados").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Opcion", SqlDbType.Int)
        cmm.Parameters("@Opcion").Value = Opcion
        cmm.Parameters("@Opcion").Direction = ParameterDirection.Input

        Return cmm.ExecuteReader()
        Exit Function
MError1:
        MsgBox("Error al intentar generar  la informacion del reporte (consulta_foliosConciliar). " & Err.Description, MsgBoxStyle.Critical, Application.ProductName)
        Return Nothing
    End Function

    ''' <summary>
    ''' Exports a DataGridView to a new Excel workbook by copying every cell with headers to the
    ''' clipboard and pasting at A1. It then highlights rows, makes the header bold and grey, and
    ''' autofits columns A to AF. The workbook is left open and visible and is never saved.
    ''' </summary>
    Sub Exporta_a_Excel_Resuemn(ByVal Grid As DataGridView)
        Dim xlApp As New Microsoft.Office.Interop.Excel.Application
        Dim xlWorkBook As Excel.Workbook
        Dim xlWorkSheet As Excel.Worksheet
        Dim i As Int32
        Try
            xlWorkBook = xlApp.Workbooks.Add
            xlWorkSheet = xlWorkBook.Worksheets(1)
            Dim iRow As Int32 = Grid.Rows.Count

            ' SelectAll changes the grid's selection, and SetDataObject replaces whatever the user
            ' had on the clipboard.
            Grid.SelectAll()
            Grid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Clipboard.SetDataObject(Grid.GetClipboardContent())
            xlApp.Visible = True
            xlWorkBook.Worksheets(1).range("A1").Select()
            xlWorkBook.Worksheets(1).Paste()

            ' Highlighting runs only when the grid has at least 21 columns. It reads column 21 (U)
            ' in each pasted data row from row 2 under the header, and paints the whole row light
            ' salmon when the cell reads 0. For a grid with 10 rows the loop visits rows 2 to 11.
            If Grid.ColumnCount - 1 >= 20 Then
                Dim lastRow As Integer = Grid.Rows.Count
                For i = 2 To lastRow + 1
                    If Not xlWorkSheet.Cells(i, 21).Value Is Nothing AndAlso xlWorkSheet.Cells(i, 21).Value.ToString = "0" Then
                        xlWorkSheet.Rows(i).Interior.Color = Color.LightSalmon
                    End If
                Next
            End If

            'Formato para la primer fila (encabezado)
            xlWorkSheet.Rows(1).Font.Bold = 1
            xlWorkSheet.Rows(1).Interior.Color = RGB(192, 192, 192)
            xlWorkSheet.Rows(1).HorizontalAlignment = 3

            xlWorkSheet.Rows.WrapText = False

            xlWorkSheet.Columns("A:AF").Autofit
            xlApp.Application.Visible = True

            ' Setting these to Nothing drops only this method's references. Excel stays open and
            ' visible with the pasted data for the user to work with.
            xlWorkSheet = Nothing
            xlWorkBook = Nothing
            xlApp = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error al exportar a Excel")
        End Try
    End Sub

    ''' <summary>
    ''' Puts two grids side by side on one sheet. The orders are pasted with headers at A3 under a
    ''' PEDIDOS label in A2, and the portal rows at K3 under PORTAL in K2. A row is painted light
    ''' salmon when the seventh column of either block reads 0, and row 3 is formatted as the header
    ''' for both.
    ''' </summary>
    Sub Exporta_a_Excel_Pedidos_Folio(ByVal GridPedidos As DataGridView, ByVal GridPortal As DataGridView)
        Dim xlApp As New Microsoft.Office.Interop.Excel.Application
        Dim xlWorkBook As Excel.Workbook
        Dim xlWorkSheet As Excel.Worksheet
        Dim i As Int32
        Try
            xlWorkBook = xlApp.Workbooks.Add
            xlWorkSheet = xlWorkBook.Worksheets(1)
            Dim iRow As Int32 = GridPedidos.Rows.Count

            GridPedidos.SelectAll()
            GridPedidos.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Clipboard.SetDataObject(GridPedidos.GetClipboardContent())
            xlApp.Visible = True
            xlWorkBook.Worksheets(1).Range("A3").Select()
            xlWorkBook.Worksheets(1).Paste()

            ' For the orders block the check reads column 7 (G) from row 4, the first data row
            ' under the header at row 3, down to the row count plus 3; a grid with 5 rows is
            ' checked on rows 4 to 8. Math.Min always yields 7 here, because the If already
            ' requires at least 7 columns.
            If GridPedidos.ColumnCount >= 7 Then
                Dim primerasFilas As Integer = Math.Min(7, GridPedidos.ColumnCount)
                Dim lastRow As Integer = GridPedidos.Rows.Count + 3
                For i = 4 To lastRow
                    If Not xlWorkSheet.Cells(i, primerasFilas).Value Is Nothing Then
                        If xlWorkSheet.Cells(i, primerasFilas).Value.ToString = "0" Then
                            xlWorkSheet.Rows(i).Interior.Color = Color.LightSalmon
                        End If
                    End If
                Next
            End If

            'Formato para la primer fila (encabezado)
            xlWorkSheet.Rows(3).Font.Bold = 1
            xlWorkSheet.Rows(3).Interior.Color = RGB(192, 192, 192)
            xlWorkSheet.Rows(3).HorizontalAlignment = 3

            xlWorkSheet.Rows.WrapText = False

            xlWorkSheet.Rows(2).Cells(1).Value = "PEDIDOS"

            Dim iRowPortal As Int32 = GridPortal.Rows.Count
            GridPortal.SelectAll()
            GridPortal.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Clipboard.SetDataObject(GridPortal.GetClipboardContent())
            xlApp.Visible = True
            xlWorkBook.Worksheets(1).Range("K3").Select()
            xlWorkBook.Worksheets(1).Paste()

            If GridPortal.ColumnCount >= 7 Then
                Dim primerasFilas As Integer = Math.Min(7, GridPortal.ColumnCount)
                Dim lastRow As Integer = GridPortal.Rows.Count + 3
                For i = 4 To lastRow
                    ' The portal block starts at column K (11), so its seventh column is 10 + 7 =
                    ' 17, column Q. A 0 there paints the whole sheet row, including the orders
                    ' block beside it.
                    If Not xlWorkSheet.Cells(i, 10 + primerasFilas).Value Is Nothing Then
                        If xlWorkSheet.Cells(i, 10 + primerasFilas).Value.ToString = "0" Then
                            xlWorkSheet.Rows(i).Interior.Color = Color.LightSalmon
                        End If
                    End If
                Next
            End If

            'Formato para la primer fila (encabezado)
            xlWorkSheet.Rows(3).Font.Bold = 1
            xlWorkSheet.Rows(3).Interior.Color = RGB(192, 192, 192)
            xlWorkSheet.Rows(3).HorizontalAlignment = 3

            xlWorkSheet.Rows.WrapText = False
            xlWorkSheet.Rows(2).Cells(11).Value = "PORTAL"

            ' AutoFit stops at Q, the last column reached by a portal grid of 7 columns, so wider
            ' portal grids keep their default widths past Q.
            xlWorkSheet.Columns("A:Q").AutoFit()
            xlApp.Application.Visible = True

            xlWorkSheet = Nothing
            xlWorkBook = Nothing
            xlApp = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error al exportar a Excel")
        End Try
    End Sub
    Sub GetTipoActivos(ByVal cmb As ComboBox)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = ""
        SQLStr += " select * FROM acf.TipoActivosFijos "

        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        Dim drNew As DataRow
        drNew = Dta.Tables(0).NewRow
        drNew(0) = 0
        drNew(1) = "Todos"
        Dta.Tables(0).Rows.InsertAt(drNew, 0)
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'GetTipoActivos' )")
    End Sub

    Sub GetEstatusActivos(ByVal cmb As ComboBox)
        On Error GoTo MError1
        Dim Dta As DataSet
        Dim SQLStr As String
        cmb.DataSource = Nothing
        cmb.Items.Clear()
        SQLStr = ""
        SQLStr += " select * FROM acf.Estatus "

        Dim selectCMD As New SqlCommand(SQLStr, Glb_cnnServer())
        Dim dAdapter As New SqlDataAdapter(selectCMD)
        Dta = New DataSet
        dAdapter.Fill(Dta)
        Dim drNew As DataRow
        drNew = Dta.Tables(0).NewRow
        drNew(0) = 0
        drNew(1) = "Todos"
        Dta.Tables(0).Rows.InsertAt(drNew, 0)
        If Dta.Tables(0).Rows.Count > 0 Then
            cmb.DataSource = Dta.Tables(0)
            cmb.DisplayMember = Dta.Tables(0).Columns(1).Caption.ToString
            cmb.ValueMember = Dta.Tables(0).Columns(0).Caption.ToString.Trim
        End If
        selectCMD = Nothing
        Exit Sub
MError1:
        selectCMD = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( ConsultasActivos 'GetEstatusActivos' )")
    End Sub

    Function llenarRelVehicCOnsulta(ByVal Empleado As String, ByVal Estatus As String, ByVal NomVeh As String, ByVal Placas As String, ByVal Sucursal As String, ByVal numEc As Int32) As DataTable
        On Error GoTo MError1
        Dim cmm As New SqlClient.SqlCommand
        Dim dta As DataTable
        Dim dr As SqlClient.SqlDataReader
        Glb_cnnServer.Dispose()

        cmm = New SqlClient.SqlCommand("acf.Cons_ActivosFIjos_RelacionVehiculos", Glb_cnnServer)
        cmm.CommandType = CommandType.StoredProcedure

        cmm.CommandTimeout = 0

        cmm.Parameters.Add("@Empleado", SqlDbType.NVarChar, 255)
        cmm.Parameters("@Empleado").Value = Empleado
        cmm.Parameters("@Empleado").Direction = ParameterDirection.Input

        ' An NVarChar input parameter with an explicit size sends at most that many characters, so
        ' a status longer than 25 characters is cut before it reaches the procedure.
        cmm.Parameters.Add("@Estatus", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Estatus").Value = Estatus
        cmm.Parameters("@Estatus").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@NomVeh", SqlDbType.NVarChar, 255)
        cmm.Parameters("@NomVeh").Value = NomVeh
        cmm.Parameters("@NomVeh").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Placas", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Placas").Value = Placas
        cmm.Parameters("@Placas").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@NumEc", SqlDbType.Int)
        cmm.Parameters("@NumEc").Value = numEc
        cmm.Parameters("@NumEc").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Sucursal", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Sucursal").Value = Sucursal
        cmm.Parameters("@Sucursal").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@Usario", SqlDbType.NVarChar, 25)
        cmm.Parameters("@Usario").Value = Glb_Usuario
        cmm.Parameters("@Usario").Direction = ParameterDirection.Input

        cmm.Parameters.Add("@iError", SqlDbType.Int)
        cmm.Parameters("@iError").Direction = ParameterDirection.Output

        cmm.Parameters.Add("@msg", SqlDbType.NVarChar, 250)
        cmm.Parameters("@msg").Direction = ParameterDirection.Output


        dr = cmm.ExecuteReader
        dta = New DataTable
        dta.Load(dr)

        Return dta


        Exit Function
MError1:
        MsgBox("Error en al consulta (llenarRelCli_Maq) . " & Err.Description, MsgBoxStyle.Critical, Application.ProductName)
    End Function
End Class
