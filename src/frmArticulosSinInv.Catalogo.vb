' Runs the catalog screen for articles kept without inventory. RellenaGrid loads the list into
' Grid. The Nuevo, Modificar, Consultar and Eliminar buttons set a mode in AccionArticulos (1 to
' 4), and all but Nuevo load the chosen article through TraerDatosArticulo. CmdAceptar_Click then
' validates and carries out the action for that mode, with inserts going through
' InsertaXmlArticuloOri as a parameterized INSERT into ArticulosSinInv. All queries share the
' connection Glb_cnnServer, and successful insert, update and delete paths return to the Catalogo
' tab and reload the grid.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class frmArticulosSinInv
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills Grid with one row per record from the query built by EstableceSql and colours cells
    ''' that flag inactive items or missing classification. It then appends a yellow blank row and
    ''' shows the record count in the window title. Any runtime error jumps to MError, which
    ''' restores the cursor, closes the reader and shows the error text.
    ''' </summary>
    Private Sub RellenaGrid()

        On Error GoTo MError

        Dim ConsultaSql As String
        Dim Sqlcomm As SqlCommand
        Dim Drd As SqlDataReader

        ' Establece la consulta 
        ConsultaSql = EstableceSql()

        ' Ejecuta el Query
        Sqlcomm = New SqlCommand(ConsultaSql, Glb_cnnServer)
        ' The reader runs on the shared Glb_cnnServer and holds it until it is closed, either at
        ' the end or in the handler.
        Drd = Sqlcomm.ExecuteReader

        ' Contador is a form-level count of the rows loaded; its final value is the number shown
        ' in the title.
        Contador = 0
        Cursor = Cursors.WaitCursor

        ' Clearing first means each call replaces the previous list, including its blank trailing
        ' row, instead of appending to it.
        Grid.Rows.Clear()
        Barra.Value = 0

        If Drd.HasRows Then

            While Drd.Read()

                ' The progress bar grows with the data instead of needing a total up front. On the
                ' first row Value is set to 0, then Maximum becomes 1 and Value 1. On the second
                ' row Value is set to Contador (1), then Maximum becomes 2 and Value 2, so Value
                ' never exceeds Maximum.
                Barra.Value = Contador

                ' The 13 values must stay in the grid's column order. The fourth column always
                ' gets the literal " ..." text rather than data, and Fum is shown as
                ' day/month/year with 24-hour time.
                Grid.Rows.Add(Trim(Drd("CodigoSDK")),
                              Trim(Drd("Consecutivo")),
                              Trim(Drd("codigobarra")),
                              " ...",
                              Trim(Drd("Nombre")),
                              Trim(Drd("Unidad_Operacion")),
                              Trim(Drd("Division")),
                              Trim(Drd("Depto")),
                              Trim(Drd("Familia")),
                              Trim(Drd("Marca")),
                              Trim(Drd("Estatus")),
                              Format(Drd("Fum"), "dd/MM/yyyy HH:mm:ss"),
                              Trim(Drd("id_Usuario")))

                ' Column 0 is painted PaleGoldenrod, or LightPink when the item is not active.
                Grid.Rows(Grid.Rows.Count - 1).Cells(0).Style.BackColor = Color.PaleGoldenrod

                ' Status is trimmed and compared case-sensitively, so only the exact text ACTIVO
                ' keeps the gold colour.
                If Trim(Drd("Estatus")) <> "ACTIVO" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells(0).Style.BackColor = Color.LightPink
                End If

                ' Each empty classification field (division, department, family, brand) highlights
                ' its own column in Salmon, so one row can show several at once.
                If Trim(Drd("Division")) = "" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColDivision").Style.BackColor = Color.Salmon
                End If

                If Trim(Drd("Depto")) = "" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColDepto").Style.BackColor = Color.Salmon
                End If

                If Trim(Drd("Familia")) = "" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFamilia").Style.BackColor = Color.Salmon
                End If

                If Trim(Drd("Marca")) = "" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMarca").Style.BackColor = Color.Salmon
                End If

                Contador = Contador + 1

                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1

            End While

        End If

        Cursor = Cursors.Default

        ' The blank row is added even when the query returned nothing, so after a successful load
        ' the grid holds Contador + 1 rows.
        Grid.Rows.Add("", "", "", "", "", "", "", "", "", "", "", "", "")
        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Yellow

        Barra.Value = Barra.Maximum
        ' With 25 records, for example, the title reads the product name followed by " (25)
        ' Articulos Encontrados ".
        Me.Text = My.Application.Info.ProductName & " (" & Contador & ") " & "Articulos Encontrados "

        Drd.Close()
        Drd = Nothing

        Exit Sub

MError:

        Cursor = Cursors.Default

        ' Drd is still Nothing if the error came from building or executing the command, so it is
        ' closed only when it was actually opened.
        If Not Drd Is Nothing Then Drd.Close()
        Drd = Nothing
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGrid )")

    End Sub

    ''' <summary>
    ''' Starts a new article: it sets mode 1, switches the form to editing, resets the fields,
    ''' reloads divisions and defaults the status to ACTIVO.
    ''' </summary>
    Private Sub CmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click

        AccionArticulos = 1

        DesActivaAcciones()
        ActivaOpciones()
        ActivaControles()

        Reset()
        SsTab.SelectedTab = Generales

        CargaDivisiones(CmbDivision, False)

        CmbEstatus.Text = "ACTIVO"
        ' The number from SiguienteArticuloSinInv becomes the code. The article key is "TAC" plus
        ' that code left-padded with zeros to six characters, so 42 gives TAC000042.
        TxtCodigo.Text = SiguienteArticuloSinInv(Nothing)
        TxtArticulo.Text = "TAC" + Trim$(TxtCodigo.Text).PadLeft(6, "0"c)
        TxtArticulo.Focus()

        Me.Text = My.Application.Info.ProductName + " ( Nuevo Articulo )"
    End Sub

    ''' <summary>
    ''' Switches to modify mode (2) for the article in the current grid row and loads its data for
    ''' editing.
    ''' </summary>
    Private Sub CmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click

        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        AccionArticulos = 2
        ' The key comes from the ColArticulo cell of whichever row holds the current cell.
        CodArticulo = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColArticulo").Value.ToString

        If TraerDatosArticulo(CodArticulo) Then

            ActivaControles()
            ' The key stays locked in this mode because CmdAceptar_Click passes TxtArticulo to
            ' ModificaXMlArticulo to identify the row to change.
            TxtArticulo.Enabled = False

            SsTab.SelectedTab = Generales
            ActivaOpciones()
            DesActivaAcciones()

            Me.Text = My.Application.Info.ProductName + " ( Modificar Articulo )"

        Else
            MsgBox("El Articulo Seleccionado No Ha Sido Localizado, Refresca Los Datos e Intenta de Nuevo la Funcion",
                   MsgBoxStyle.Critical, "Articulo no Localizado")
        End If

    End Sub

    ''' <summary>
    ''' Puts the form in view-only mode (3): the article is loaded with all controls disabled, and
    ''' accepting just returns to the catalog.
    ''' </summary>
    Private Sub CmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click

        ' RellenaGrid always ends with a blank row, so a count of one or less means no article
        ' rows are listed.
        If Grid.Rows.Count <= 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        AccionArticulos = 3
        CodArticulo = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColArticulo").Value.ToString

        If TraerDatosArticulo(CodArticulo) Then

            DesActivaControles()
            SsTab.SelectedTab = Generales

            ActivaOpciones()
            DesActivaAcciones()

            Me.Text = My.Application.Info.ProductName & " ( Consultando Articulo )"
        Else
            MsgBox("El Articulo Seleccionado No Ha Sido Localizado, Refresca Los Datos e Intenta de Nuevo la Funcion",
                   MsgBoxStyle.Critical, "Articulo no Localizado")
        End If

    End Sub

    ''' <summary>
    ''' Puts the form in delete mode (4). An article that already has sales movements is refused
    ''' before it is loaded read-only for confirmation.
    ''' </summary>
    Private Sub CmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click

        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If

        AccionArticulos = 4
        CodArticulo = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColArticulo").Value.ToString

        ' This early check uses NumMovtosArticulo; CmdAceptar_Click checks again with
        ' ArticuloSePuedeEliminar just before deleting.
        If NumMovtosArticulo(Trim(CodArticulo)) >= 1 Then
            MsgBox("El Articulo seleccionado no puede ser eliminado ya que presenta Movimientos de Ventas",
                   MsgBoxStyle.Critical, "Articulo Con Movimientos de Ventas")
            Exit Sub
        End If

        If TraerDatosArticulo(CodArticulo) Then

            DesActivaControles()
            SsTab.SelectedTab = Generales

            ActivaOpciones()
            DesActivaAcciones()

            Me.Text = My.Application.Info.ProductName & " ( Eliminar Articulo )"
        Else
            MsgBox("El Articulo Seleccionado No Ha Sido Localizado, Refresca Los Datos e Intenta de Nuevo la Funcion",
                   MsgBoxStyle.Critical, "Articulo no Localizado")
        End If

    End Sub

    ''' <summary>
    ''' Loads one article by key into the edit controls. It returns True when the query returned at
    ''' least one row, and False when none matched or a value could not be placed in a control. The
    ''' reader is closed in Finally, but an exception from ExecuteReader happens before the Try and
    ''' reaches the caller.
    ''' </summary>
    Public Function TraerDatosArticulo(ByVal Articulo As String) As Boolean

        Dim ConsultaSql As String
        Dim Sqlcomm As SqlCommand
        Dim Drd As SqlDataReader
        Dim Conteo As Integer

        ConsultaSql = ""
        ConsultaSql = ConsultaSql + " Select Articulo as SDK, "
        ConsultaSql = ConsultaSql + " Nombre,          "
        ConsultaSql = ConsultaSql + " Codigo,          "
        ConsultaSql = ConsultaSql + " Division,        "
        ConsultaSql = ConsultaSql + " Depto,           "
        ConsultaSql = ConsultaSql + " Familia,           "
        ConsultaSql = ConsultaSql + " Marca,           "
        ' coalesce turns null classification, comments and image into empty strings, so the Trim
        ' and length checks below never receive DBNull for those columns.
        ConsultaSql = ConsultaSql + " coalesce(clasificacion,'') as Clasificacion, "
        ConsultaSql = ConsultaSql + " coalesce(Comentarios,'') as Comentarios,     "
        ConsultaSql = ConsultaSql + " codigobarra,    "
        ConsultaSql = ConsultaSql + " unidad_operacion,       "
        ConsultaSql = ConsultaSql + " capacidad_operacion,       "
        ConsultaSql = ConsultaSql + " coalesce(Imagen,'') as Imagen,      "
        ConsultaSql = ConsultaSql + " Estatus,         "
        ConsultaSql = ConsultaSql + " Fum,             "
        ConsultaSql = ConsultaSql + " id_Usuario       "
        ConsultaSql = ConsultaSql + " From ArticulosSinInv "
        ConsultaSql = ConsultaSql + " Where Articulo = @Articulo"

        Sqlcomm = New SqlCommand(ConsultaSql, Glb_cnnServer)
        ' The key is trimmed before being passed as a parameter, so padding carried over from the
        ' grid does not prevent the match.
        Sqlcomm.Parameters.AddWithValue("@Articulo", Trim(Articulo))
        Drd = Sqlcomm.ExecuteReader

        ' The result starts as False, so an empty result set skips the loop and leaves it that
        ' way.
        TraerDatosArticulo = False
        Conteo = 0
        Try
        If Drd.HasRows Then
            While Drd.Read()

                TxtArticulo.Text = Trim(Drd("SDK"))
                TxtCodigo.Text = Trim(UCase(Drd("Codigo")))
                txtCodigoBarra.Text = Trim(UCase(Drd("CodigoBarra")))
                TxtNombreArticulo.Text = Trim(UCase(Drd("Nombre")))

                ' Division and department are selected before the family list is reloaded, because
                ' CargaFamilias receives their selected values. The family is set only after that
                ' reload, so it is looked up in the new list.
                CmbDivision.SelectedValue = Trim(Drd("Division"))
                CmbDepartamento.SelectedValue = Trim(Drd("Depto"))
                CmbMarca.SelectedValue = Trim(Drd("Marca"))

                CargaFamilias(CmbFamilia, CmbDivision.SelectedValue, CmbDepartamento.SelectedValue, False)

                CmbFamilia.SelectedValue = Trim(UCase(Drd("Familia")))
                CmbUnidadUso.Text = Drd("unidad_operacion")
                txtCapacidad.Text = Drd("Capacidad_Operacion")

                txtComentarios.Text = Trim(Drd("Comentarios"))
                CmbEstatus.Text = Trim(UCase(Drd("Estatus")))

                ' The picture is replaced only when the column holds something; an empty value
                ' leaves the current image in pictureBox1.
                If Drd("Imagen").ToString.Trim.Length > 0 Then
                    pictureBox1.Image = ByteArrayToImage(Drd("Imagen"))
                    pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                End If

                Conteo = Conteo + 1

            End While

            ' Reached only when HasRows was true, so True means at least one row was read.
            TraerDatosArticulo = True

        End If

        Catch ex As Exception
            TraerDatosArticulo = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error ( TraerDatosArticulo )")
        Finally
            ' Runs on both success and error, so the shared connection is not left with an open
            ' reader.
            Drd.Close()
            Drd = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Confirms the current mode. New articles (mode 1) must first pass every existence check, and
    ''' both new and modified articles need a name. The Select Case then runs the insert, update,
    ''' view exit or delete.
    ''' </summary>
    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click

        If AccionArticulos = 1 Then

            If Len(Trim(TxtNombreArticulo.Text)) <= 0 And AccionArticulos <= 2 Then
                MsgBox("El Nombre del Articulo Es Obligatorio, Verifica la informacion ", MsgBoxStyle.Information,
                       "Nombre Proveedor Incorrecto")
                Exit Sub
            End If

            ' ExisteArticulo receives the key from TxtArticulo; a count of one or more stops the
            ' insert so keys stay unique.
            If ExisteArticulo(Trim(TxtArticulo.Text), "", Nothing) >= 1 Then
                MsgBox("El articulo con el codigo : " & Trim(TxtArticulo.Text) & ", ya existe" & vbCr &
                       "Para evitar errores de informacion no puedes registrar articulos duplicados", MsgBoxStyle.Information,
                       "El Articulo con codigo : " & Trim(TxtCodigo.Text) & " ya existe.")
                Exit Sub
            End If

            ' Division, department and family are required and must exist; each failed check
            ' focuses the control to correct.
            If ExisteDivisiones(Trim(CmbDivision.SelectedValue)) <= 0 Then
                MsgBox("La Division Especificada para el Articulo no Existe" & vbCr & "Para Continuar Selecciona la Division del Articulo.", MsgBoxStyle.Information,
                       "Falta Division de Articulo")
                CmbDivision.Focus()
                Exit Sub
            End If

            If ExisteDeptos(Trim(CmbDepartamento.SelectedValue)) <= 0 Then
                MsgBox("El Departamento Especificado para el Articulo no Existe" & vbCr & "Para Continuar Selecciona el Departamento del Articulo.", MsgBoxStyle.Information,
                       "Falta Departamento de Articulo")
                CmbDepartamento.Focus()
                Exit Sub
            End If

            If ExisteFamilia(Trim(CmbFamilia.SelectedValue)) <= 0 Then
                MsgBox("La Familia Especificada para el Articulo no Existe" & vbCr & "Para Continuar Selecciona el Departamento del Articulo.", MsgBoxStyle.Information,
                       "Falta Familia de Articulo")

                ' Clearing the family selection makes the user pick again from the list.
                CmbFamilia.SelectedIndex = -1
                CmbFamilia.Focus()
                Exit Sub

            End If

            ' Brand is optional: it is checked only when something was typed, and an unknown brand
            ' is cleared.
            If Trim(CmbMarca.Text) <> "" Then
                If ExisteMarca(Trim(CmbMarca.Text)) <= 0 Then
                    MsgBox("La Marca Especificada para el Articulo no Existe" & vbCr & "Si no Conoces la Marca del Articulo Puedes Omitirla.", MsgBoxStyle.Information,
                           "Falta Marca de Articulo")

                    CmbMarca.SelectedIndex = -1
                    CmbMarca.Focus()
                    Exit Sub

                End If
            End If

            ' A string is <= "" only when it is empty, so this rejects a blank unit of sale.
            If Trim(CmbUnidadUso.Text) <= "" Then
                MsgBox("Debes especificar la unidad de Venta para el  Articulo " & vbCr & "Si no localizas una unidad valida consultalo con el Admin del Sistema.", MsgBoxStyle.Information,
                           "Falta Unidad de Venta")
                CmbUnidadUso.SelectedIndex = -1
                CmbUnidadUso.Focus()
                Exit Sub
            End If

        End If

        ' AccionArticulos <= 2 limits this check to new and modify. For a new article it repeats
        ' the earlier check, and this time it also focuses the name box.
        If Len(Trim(TxtNombreArticulo.Text)) <= 0 And AccionArticulos <= 2 Then
            MsgBox("El Nombre del Articulo Es Obligatorio, Verifica la informacion ", MsgBoxStyle.Information,
                   "Nombre Proveedor Incorrecto")
            TxtNombreArticulo.Focus()
            Exit Sub
        End If

        Select Case AccionArticulos

            Case 1

                ' On success the form resets, returns to the catalog tab and reloads the grid.
                ' Exit Sub keeps the title RellenaGrid just set, with its record count.
                If InsertaXmlArticuloOri() Then
                    MsgBox("El Articulo : " & Trim(TxtNombreArticulo.Text) & vbCr & "Se Registro Correctamente en el Sistema", MsgBoxStyle.Information, "Articulo Registrado")
                    Reset()
                    SsTab.SelectedTab = Catalogo
                    ActivaAcciones()
                    DesActivaOpciones()
                    DesActivaControles()
                    RellenaGrid()
                    Exit Sub
                End If

            Case 2

                ' Unlike the insert branch there is no Exit Sub, so after the reload the title is
                ' replaced by the plain catalog title below.
                If ModificaXMlArticulo(Trim(TxtArticulo.Text)) Then
                    MsgBox("El Articulo : " & Trim(TxtNombreArticulo.Text) & vbCr & "Se Modifico Correctamente en el Sistema", MsgBoxStyle.Information, "Articulo Modificado")
                    Reset()
                    SsTab.SelectedTab = Catalogo
                    ActivaAcciones()
                    DesActivaOpciones()
                    DesActivaControles()
                    RellenaGrid()
                End If

            ' Viewing changes nothing, so the grid is not reloaded.
            Case 3
                Reset()
                SsTab.SelectedTab = Catalogo
                ActivaAcciones()
                DesActivaOpciones()
                DesActivaControles()

            ' Deletion needs an explicit Yes; answering No leaves the form in delete mode with the
            ' article still shown.
            Case 4

                If MsgBox("Deseas Eliminar El Articulo ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                          "Confirmar") = MsgBoxResult.Yes Then

                    ' Any non-zero result means the article has sales movements. The message
                    ' suggests setting its status to INACTIVO instead.
                    If ArticuloSePuedeEliminar(Trim(TxtArticulo.Text)) <> 0 Then

                        MsgBox("El Articulo : " & Trim(TxtArticulo.Text) & vbCr &
                               "Tiene Movimientos de Ventas en la Base de Datos" & vbCr &
                               "No Puede ser eliminado, Puedes Cambiar el Estatus a INACTIVO.", MsgBoxStyle.Information,
                               "Articulo no Puede Ser Eliminado")
                        Exit Sub
                    End If

                    If EliminaXmlArticulo(Trim(TxtArticulo.Text)) Then
                        Reset()
                        SsTab.SelectedTab = Catalogo
                        ActivaAcciones()
                        DesActivaOpciones()
                        DesActivaControles()
                        RellenaGrid()
                    End If
                End If
        End Select

        ' Reached by every branch except a successful insert, including failed saves and a
        ' declined delete.
        Me.Text = My.Application.Info.ProductName & " Catalogo de Articulos "

    End Sub

    ''' <summary>
    ''' Builds and runs a parameterized INSERT into ArticulosSinInv from the edit controls and
    ''' returns True once ExecuteNonQuery completes. Any error, such as a non-numeric capacity,
    ''' jumps to MError, which restores the cursor, shows the message and returns False.
    ''' </summary>
    Public Function InsertaXmlArticuloOri() As Boolean

        Dim Transaccion As SqlTransaction = Nothing

        On Error GoTo MError

        Dim Insertar As String
        Dim Arti_Codigo As String
        Dim SiguienteCodigo As Double
        Dim ImgAux As Byte()

        ' A picture, when present, is converted to bytes; otherwise the Imagen parameter below
        ' becomes DBNull.
        If Not IsNothing(pictureBox1.Image) Then
            ImgAux = ImageToByteArray(pictureBox1.Image)
        Else
            ImgAux = Nothing
        End If

        ' Inserta En ArticulosSinInv

        Insertar = " Insert Into ArticulosSinInv ( "
        Insertar = Insertar + " Id_Empresa,     "
        Insertar = Insertar + " Articulo,     "
        Insertar = Insertar + " nombre,       "
        Insertar = Insertar + " Codigo,       "
        Insertar = Insertar + " codigobarra ,    "
        Insertar = Insertar + " division,     "
        Insertar = Insertar + " depto,        "
        Insertar = Insertar + " Familia,           "
        Insertar = Insertar + " marca,        "
        Insertar = Insertar + " unidad_operacion,    "
        Insertar = Insertar + " Capacidad_Operacion,          "
        Insertar = Insertar + " Comentarios,  "
        Insertar = Insertar + " Estatus,      "
        Insertar = Insertar + " Imagen,      "
        Insertar = Insertar + " Id_Maquinaria,      "
        Insertar = Insertar + " Fum,          "
        Insertar = Insertar + " id_usuario) "
        Insertar = Insertar + " Values(  "
        Insertar = Insertar + " @Id_Empresa,     "
        Insertar = Insertar + " @Articulo,     "
        Insertar = Insertar + " @Nombre,       "
        Insertar = Insertar + " @Codigo,       "
        Insertar = Insertar + " @Codigobarra ,    "
        Insertar = Insertar + " @division,     "
        Insertar = Insertar + " @depto,        "
        Insertar = Insertar + " @Familia,           "
        Insertar = Insertar + " @Marca,        "
        Insertar = Insertar + " @unidad_operacion,    "
        Insertar = Insertar + " @Capacidad_Operacion,          "
        Insertar = Insertar + " @Comentarios,  "
        Insertar = Insertar + " @Estatus,      "
        Insertar = Insertar + " @Imagen,      "
        Insertar = Insertar + " @Id_Maquinaria,      "
        Insertar = Insertar + " @Fum,          "
        Insertar = Insertar + " @id_usuario)   "

        ' The numeric Codigo stored is fetched again at save time rather than taken from
        ' TxtCodigo.
        SiguienteCodigo = SiguienteArticuloSinInv(Nothing)

        ' With chkCodigoAut checked, the key is whatever TxtArticulo holds. Otherwise it is
        ' rebuilt as "TAC" plus TxtCodigo padded to six digits, so code 7 gives TAC000007.
        If chkCodigoAut.Checked Then
            Arti_Codigo = TxtArticulo.Text.Trim
        Else
            Arti_Codigo = "TAC" + Trim$(TxtCodigo.Text).PadLeft(6, "0"c)
        End If

        Cursor = Cursors.WaitCursor
        Glb_cnnServer.Dispose()

        Dim Grabar_1 As SqlCommand
        ' Transaccion is still Nothing here, so the command runs outside any transaction.
        Grabar_1 = New SqlCommand(Insertar, Glb_cnnServer, Transaccion)

        With Grabar_1

            .Parameters.AddWithValue("@Id_Empresa", Trim(Glb_Id_Empresa))
            .Parameters.AddWithValue("@Articulo", Trim(Arti_Codigo))
            .Parameters.AddWithValue("@nombre", Trim(TxtNombreArticulo.Text))
            .Parameters.AddWithValue("@Codigo", SiguienteCodigo)
            .Parameters.AddWithValue("@codigobarra", Trim(txtCodigoBarra.Text))
            .Parameters.AddWithValue("@division", Trim(CmbDivision.SelectedValue))
            .Parameters.AddWithValue("@depto", Trim(CmbDepartamento.SelectedValue))
            .Parameters.AddWithValue("@Familia", Trim(CmbFamilia.SelectedValue))
            .Parameters.AddWithValue("@marca", Trim(CmbMarca.SelectedValue))
            .Parameters.AddWithValue("@unidad_operacion", Trim(CmbUnidadUso.Text))
            ' An empty capacity is stored as 0. Any other text must convert with CDec, or the
            ' error handler takes over.
            .Parameters.AddWithValue("@Capacidad_Operacion", If(txtCapacidad.Text.Trim.Length <= 0, 0D, CDec(txtCapacidad.Text)))
            .Parameters.AddWithValue("@Comentarios", Trim(txtComentarios.Text))
            .Parameters.AddWithValue("@Estatus", CmbEstatus.Text.Trim)

            ' Imagen is added with an explicit Image type, so a missing picture is sent as DBNull
            ' with a known column type.
            If IsNothing(ImgAux) Then
                .Parameters.Add("@Imagen", Data.SqlDbType.Image).Value = DBNull.Value
            Else
                .Parameters.Add("@Imagen", Data.SqlDbType.Image).Value = ImgAux
            End If

            .Parameters.AddWithValue("@Id_Maquinaria", TxtId_Maquinaria_R.Text)
            ' The modification time is sent as text in year/month/day form with 24-hour time.
            .Parameters.AddWithValue("@Fum", Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss"))
            .Parameters.AddWithValue("@id_usuario", Glb_Usuario)

            .ExecuteNonQuery()

        End With

        Grabar_1 = Nothing
        ' Toda la Operacion Termino Correctamente

        InsertaXmlArticuloOri = True
        Cursor = Cursors.Default

        Exit Function

MError:

        Cursor = Cursors.Default
        InsertaXmlArticuloOri = False

        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error ( Inserta XmlArticulo )")

    End Function

End Class
