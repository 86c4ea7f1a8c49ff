Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' What the article catalogues (frmArticulos, frmArticulosSinInv) and the brand dialog
''' (frmNuevaMarca) look up and write.
''' </summary>
Partial Public Module Conexiones

    ''' <summary>
    ''' Fills a combo with the units of measure (value: the SAT unit key c_ClaveUnidad, text: the
    ''' unit's name). bTodos puts a first "TODOS" entry of value "0".
    ''' </summary>
    Public Sub CargaUnidadMedida(ByVal Cbo As ComboBox, ByVal bTodos As Boolean)
        Dim Cmd As New SqlCommand("Select c_ClaveUnidad As Valor, Nombre As Texto From alm.UnidadesMedida Order By Nombre", Glb_cnnServer)
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

    ''' <summary>How many divisions have the code sDivision.</summary>
    Public Function ExisteDivisiones(ByVal sDivision As String) As Integer
        Return Cuenta("Select Count(*) From alm.Divisiones Where Division = @Valor", sDivision)
    End Function

    ''' <summary>How many departments have the code sDepto.</summary>
    Public Function ExisteDeptos(ByVal sDepto As String) As Integer
        Return Cuenta("Select Count(*) From alm.Departamentos Where Depto = @Valor", sDepto)
    End Function

    ''' <summary>How many families have the code sFamilia.</summary>
    Public Function ExisteFamilia(ByVal sFamilia As String) As Integer
        Return Cuenta("Select Count(*) From alm.Familias Where Familia = @Valor", sFamilia)
    End Function

    ''' <summary>How many brands of the current company have the name sMarca.</summary>
    Public Function ExisteMarca(ByVal sMarca As String) As Integer
        Dim Cmd As New SqlCommand("Select Count(*) From Marcas Where Id_Empresa = @Id_Empresa And Marca = @Marca", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Cmd.Parameters.AddWithValue("@Marca", Trim(sMarca))
        Return CInt(Cmd.ExecuteScalar())
    End Function

    ''' <summary>
    ''' Adds a brand of the current company with the next free Id_Marca, shown for sTipo (the Ver_
    ''' flag that CargaMarcas reads: "ARTICULOS", "MAQUINARIA", ...). False, after telling the
    ''' user why, when it could not be written.
    ''' </summary>
    Public Function InsertaMarca(ByVal sMarca As String, ByVal sTipo As String) As Boolean
        Try
            Dim Cmd As New SqlCommand("Insert Into Marcas (Id_Marca, Id_Empresa, Marca, Ver_Articulos, Ver_Herramienta, Ver_Maquinaria, Ver_Vehiculos, Ver_EqComputo, Ver_Mobiliario, Estatus, Fum, Id_Usuario)" &
                                      " Select Coalesce(Max(Id_Marca), 0) + 1, @Id_Empresa, @Marca, @Articulos, @Herramienta, @Maquinaria, @Vehiculos, @EqComputo, @Mobiliario, 1, GetDate(), @Id_Usuario From Marcas", Glb_cnnServer)
            Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
            Cmd.Parameters.AddWithValue("@Marca", Trim(sMarca))
            For Each Tipo As String In {"Articulos", "Herramienta", "Maquinaria", "Vehiculos", "EqComputo", "Mobiliario"}
                Cmd.Parameters.AddWithValue("@" & Tipo, If(UCase(Trim(sTipo)) = UCase(Tipo), 1, 0))
            Next
            Cmd.Parameters.AddWithValue("@Id_Usuario", Glb_Id_Usuario)
            Cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error ( InsertaMarca )")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' How many movement lines name the article: inventory movements (MovtosInventDet) and
    ''' custody movements (movtosSinInvDet).
    ''' </summary>
    Public Function NumMovtosArticulo(ByVal sArticulo As String) As Integer
        Return Cuenta("Select (Select Count(*) From MovtosInventDet Where Articulo = @Valor) + (Select Count(*) From movtosSinInvDet Where Articulo = @Valor)", sArticulo)
    End Function

    ''' <summary>0 when the article has no movements and may be deleted; else how many it has.</summary>
    Public Function ArticuloSePuedeEliminar(ByVal sArticulo As String) As Integer
        Return NumMovtosArticulo(sArticulo)
    End Function

    ''' <summary>The next consecutive number (Codigo) of alm.Articulos.</summary>
    Public Function SiguienteArticulo(ByVal Trans As SqlTransaction) As Double
        Dim Cmd As New SqlCommand("Select Coalesce(Max(Cast(Codigo As Numeric(18, 0))), 0) + 1 From alm.Articulos", Glb_cnnServer, Trans)
        Return CDbl(Cmd.ExecuteScalar())
    End Function

    ''' <summary>The next consecutive number (Codigo) of the current company's ArticulosSinInv.</summary>
    Public Function SiguienteArticuloSinInv(ByVal Trans As SqlTransaction) As Double
        Dim Cmd As New SqlCommand("Select Coalesce(Max(Cast(Codigo As Numeric(18, 0))), 0) + 1 From ArticulosSinInv Where Id_Empresa = @Id_Empresa", Glb_cnnServer, Trans)
        Cmd.Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
        Return CDbl(Cmd.ExecuteScalar())
    End Function

    ''' <summary>A picture as the bytes (PNG) that the Imagen columns keep; Nothing for no picture.</summary>
    Public Function ImageToByteArray(ByVal Imagen As Image) As Byte()
        If Imagen Is Nothing Then Return Nothing
        Using Flujo As New MemoryStream
            Imagen.Save(Flujo, Imaging.ImageFormat.Png)
            Return Flujo.ToArray()
        End Using
    End Function

    ''' <summary>The picture that an Imagen column keeps; Nothing when it holds no bytes.</summary>
    Public Function ByteArrayToImage(ByVal Bytes As Byte()) As Image
        If Bytes Is Nothing OrElse Bytes.Length = 0 Then Return Nothing
        Return Image.FromStream(New MemoryStream(Bytes))
    End Function

    ''' <summary>
    ''' The columns that the machinery grids show of a machine M (Id_Maquinaria, TipoMaquinaria,
    ''' Marca, Modelo, Serie), and the joins to its model, type and brand that they read.
    ''' </summary>
    Public Const ColumnasMaquinaria As String = "M.Id_Maquinaria, Coalesce(T.TipoMaquinaria, '') As TipoMaquinaria, Coalesce(Ma.Marca, '') As Marca, Coalesce(Mo.Modelo, '') As Modelo, Coalesce(M.Serie, '') As Serie"
    Public Const JoinsMaquinaria As String = " Left Join ModeloMaquinaria Mo On Mo.Id_Modelo = M.Id_Modelo" &
                                             " Left Join TipoMaquinaria T On T.Id_TipoMaquinaria = Mo.Id_TipoMaquinaria" &
                                             " Left Join Marcas Ma On Ma.Id_Marca = M.Id_Marca"

    ''' <summary>Shows the rows of Cmd in a grid whose columns are designed (DataPropertyName).</summary>
    Public Sub LlenaGridMaquinaria(ByVal Grid As DataGridView, ByVal Cmd As SqlCommand)
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Dt)
        End Using
        Grid.AutoGenerateColumns = False
        Grid.DataSource = Dt
    End Sub

    ''' <summary>Runs a Count query whose one parameter is @Valor.</summary>
    Private Function Cuenta(ByVal Sql As String, ByVal sValor As String) As Integer
        Dim Cmd As New SqlCommand(Sql, Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Valor", Trim(sValor))
        Return CInt(Cmd.ExecuteScalar())
    End Function

End Module
