' Saves, updates, deactivates and exports articles from the article catalog form. The accept
' handler checks the form fields against catalog lookups and turns the two VAT combos into decimal
' rates held in the form fields dTasa and dTasaFron. It then calls the insert, update or
' deactivate routine according to AccionArticulos, and each routine runs a parameterized SQL
' statement on the shared connection Glb_cnnServer. The rates must be set by the accept handler
' before the insert or update runs, because both routines read the form fields rather than the
' combos. After a successful action the form goes back to the Catalogo tab; cancel and exit reset
' the form without saving.
Imports System.Data.SqlClient

Partial Public Class frmArticulos
    Inherits Form

    ''' <summary>
    ''' Validation runs only for actions 1 and 2. Any failed check shows a message, usually moves
    ''' focus to the control at fault, and leaves with Exit Sub so nothing is written. The Select on
    ''' AccionArticulos is reached only after every check has passed.
    ''' </summary>
    Private Sub CmdAceptar_Click(sender As Object, e As EventArgs) Handles CmdAceptar.Click
        '---------- Condiciones para Aceptar
        Dim xdTasa As Double
        Dim xdTasaFron As Double


        If AccionArticulos = 1 Or AccionArticulos = 2 Then
            ' The AccionArticulos <= 2 part is always true here, because the outer If already
            ' limits the action to 1 or 2.
            If Len(Trim(TxtNombreArticulo.Text)) <= 0 And AccionArticulos <= 2 Then
                MsgBox("El Nombre del Articulo Es Obligatorio, Verifica la informacion ", MsgBoxStyle.Information, "Nombre Proveedor Incorrecto")
                Exit Sub
            End If


            ' The duplicate code check applies only to new articles (action 1); a count of 1 or
            ' more means the code typed in TxtArticulo is already taken. Modify skips this test
            ' because the record being edited already holds that code.
            If ExisteArticulo(Trim(TxtArticulo.Text), "", Nothing) >= 1 And AccionArticulos = 1 Then
                MsgBox("El articulo con el codigo : " & Trim(TxtArticulo.Text) & ", ya existe" & vbCr & "Para evitar errores de informacion no puedes registrar articulos duplicados", MsgBoxStyle.Information, "El Articulo con codigo : " & Trim(TxtCodigo.Text) & " ya existe.")
                Exit Sub
            End If

            ' The barcode test runs for both new and modified articles, but only when
            ' TxtCodigoBarConsulta has text. The second argument names the column that
            ' ExisteArticulo searches, and a count of 1 or more rejects the save.
            If Trim(TxtCodigoBarConsulta.Text) <> "" Then
                If ExisteArticulo(Trim(TxtCodigo.Text), "codbarra_a1", Nothing) >= 1 Then
                    MsgBox("El articulo con el CODIGO DE BARRAS : " & Trim(TxtCodigo.Text) & ", ya existe" & vbCr & "Para evitar Errores no puedes registrar articulos duplicados", MsgBoxStyle.Critical, "El Articulo con codigo de Barras : " & Trim(TxtCodigo.Text) & " ya existe.")
                    TxtCodigo.Focus()
                    Exit Sub

                End If

            End If

            ' Division, department and family are required: each selected value must be found by
            ' its lookup, and a count of zero or less stops the save.
            If ExisteDivisiones(Trim(CmbDivision.SelectedValue)) <= 0 Then
                MsgBox("La Division Especificada para el Articulo no Existe" & vbCr & "Para Continuar Selecciona la Division del Articulo.", MsgBoxStyle.Information, "Falta Division de Articulo")
                CmbDivision.Focus()
                Exit Sub
            End If

            If ExisteDeptos(Trim(CmbDepartamento.SelectedValue)) <= 0 Then
                MsgBox("El Departamento Especificado para el Articulo no Existe" & vbCr & "Para Continuar Selecciona el Departamento del Articulo.", MsgBoxStyle.Information, "Falta Departamento de Articulo")
                CmbDepartamento.Focus()
                Exit Sub
            End If

            ' Unlike a missing division or department, a missing family also clears the combo
            ' selection, so the user has to pick again.
            If ExisteFamilia(Trim(CmbFamilia.SelectedValue)) <= 0 Then
                MsgBox("La Familia Especificada para el Articulo no Existe" & vbCr & "Para Continuar Selecciona el Departamento del Articulo.", MsgBoxStyle.Information, "Falta Familia de Articulo")
                CmbFamilia.SelectedIndex = -1
                CmbFamilia.Focus()
                Exit Sub
            End If

            ' Brand is optional: the lookup runs only when the combo text is not blank, so an
            ' empty brand passes.
            If Trim(CmbMarca.Text) <> "" Then
                If ExisteMarca(Trim(CmbMarca.Text)) <= 0 Then
                    MsgBox("La Marca Especificada para el Articulo no Existe" & vbCr & "Si no Conoces la Marca del Articulo Puedes Omitirla.", MsgBoxStyle.Information, "Falta Marca de Articulo")
                    CmbMarca.SelectedIndex = -1
                    CmbMarca.Focus()
                    Exit Sub
                End If
            End If

            ' Comparing the trimmed text with <= against an empty string is true only when the
            ' text is blank, so this works as an emptiness test. The sale unit, sale weight and
            ' base unit checks below use the same form.
            If Trim(CmbUnidadCompra.Text) <= "" Then
                MsgBox("Debes especificar la unidad de Compra para el  Articulo " & vbCr & "Si no localizas una unidad valida consultalo con el Admin del Sistema.", MsgBoxStyle.Information, "Falta Unidad de Compra")
                CmbUnidadCompra.SelectedIndex = -1
                CmbUnidadCompra.Focus()
                Exit Sub
            End If

            If Trim(CmbUnidadVta.Text) <= "" Then
                MsgBox("Debes especificar la unidad de Venta para el  Articulo " & vbCr & "Si no localizas una unidad valida consultalo con el Admin del Sistema.", MsgBoxStyle.Information, "Falta Unidad de Venta")
                CmbUnidadVta.SelectedIndex = -1
                CmbUnidadVta.Focus()
                Exit Sub
            End If

            If Trim(txtPesoUVta.Text) <= "" Then
                MsgBox("Debes especificar el peso de unidad de Venta para el  Articulo ", MsgBoxStyle.Information, "Falta Unidad de Venta")
                txtPesoUVta.Focus()
                Exit Sub
            End If

            If Trim(CmbUnidadBase.Text) <= "" Then
                MsgBox("Debes especificar la unidad Base para el  Articulo " & vbCr & "Si no localizas una unidad valida consultalo con el Admin del Sistema.", MsgBoxStyle.Information, "Falta Unidad Base")
                CmbUnidadBase.SelectedIndex = -1
                CmbUnidadBase.Focus()
                Exit Sub

            End If

            ' The VAT combo value is read as a percentage and divided by 100, so a value of 16
            ' becomes 0.16; a blank value gives a rate of 0. The border rate below follows the
            ' same rule.
            If Len(Trim(CmbIva.Value)) > 0 Then
                xdTasa = CmbIva.Value / 100
            Else
                xdTasa = 0
            End If

            If Len(Trim(cmbIvaFron.Value)) > 0 Then
                xdTasaFron = cmbIvaFron.Value / 100
            Else
                xdTasaFron = 0
            End If

            ' InsertaXmlArticuloOri and ModificaXMlArticulo send these form-level fields as their
            ' rate parameters, so they must be set here before the Select runs.
            dTasa = xdTasa
            dTasaFron = xdTasaFron
        End If


        ' This name check sits outside the validation block, so it also applies when
        ' AccionArticulos is 0 or negative; actions 3 and 4 skip it.
        If Len(Trim(TxtNombreArticulo.Text)) <= 0 And AccionArticulos <= 2 Then
            MsgBox("El Nombre del Articulo Es Obligatorio, Verifica la informacion ", MsgBoxStyle.Information, "Nombre Proveedor Incorrecto")
            TxtNombreArticulo.Focus()
            Exit Sub
        End If

        ' Each successful branch resets the form, returns to the Catalogo tab and calls the same
        ' enable/disable helpers. When a save fails, the routine has already shown its error, and
        ' the form keeps the current tab and the entered data.
        Select Case AccionArticulos

            Case 1  '--- Nuevo
                ' Exit Sub here skips the window title update at the end of the handler, which the
                ' other branches reach.
                If InsertaXmlArticuloOri() = True Then
                    MsgBox("El Articulo : " & Trim(TxtNombreArticulo.Text) & vbCr & "Se Registro Correctamente en el Sistema", MsgBoxStyle.Information, "Articulo Registrado")
                    Reset()
                    SsTab.SelectedTab = Catalogo
                    ActivaAcciones()
                    DesActivaOpciones()
                    DesActivaControles()
                    RellenaGrid()
                    Exit Sub
                End If

            Case 2  '---- Modificar
                ' The key passed is the text of TxtArticulo, so the WHERE clause matches the
                ' article currently shown in that box.
                If ModificaXMlArticulo(Trim(TxtArticulo.Text)) = True Then
                    MsgBox("El Articulo : " & Trim(TxtNombreArticulo.Text) & vbCr & "Se Modifico Correctamente en el Sistema", MsgBoxStyle.Information, "Articulo Modificado")
                    Reset()
                    SsTab.SelectedTab = Catalogo
                    ActivaAcciones()
                    DesActivaOpciones()
                    DesActivaControles()
                    RellenaGrid()
                End If

            ' Action 3 saves nothing: it only returns the form to the catalog view, and it does
            ' not call RellenaGrid.
            Case 3

                Reset()
                SsTab.SelectedTab = Catalogo
                ActivaAcciones()
                DesActivaOpciones()
                DesActivaControles()


            Case 4
                ' A No answer falls through to the title update without changing anything.
                If MsgBox("Deseas Eliminar El Articulo ?", vbYesNo + vbQuestion, "Confirmar") = vbYes Then

                    ' Any non-zero result from ArticuloSePuedeEliminar blocks the delete, and the
                    ' message suggests switching the status to INACTIVO instead.
                    If ArticuloSePuedeEliminar(Trim(TxtArticulo.Text)) <> 0 Then
                        MsgBox("El Articulo : " & Trim(TxtArticulo.Text) & vbCr & "Tiene Movimientos de Ventas en la Base de Datos" & vbCr & "No Puede ser eliminado, Puedes Cambiar el Estatus a INACTIVO.", MsgBoxStyle.Information, "Articulo no Puede Ser Eliminado")
                        Exit Sub
                    End If


                    ' EliminaXmlArticulo does not remove the row; it marks the article INACTIVO,
                    ' so the row stays in alm.Articulos.
                    If EliminaXmlArticulo(Trim(TxtArticulo.Text)) = True Then
                        Reset()
                        SsTab.SelectedTab = Catalogo
                        ActivaAcciones()
                        DesActivaOpciones()
                        DesActivaControles()
                        RellenaGrid()
                    End If
                End If
        End Select

        Text = My.Application.Info.ProductName & " Catalogo de Articulos "

    End Sub
    ''' <summary>
    ''' Inserts a new article row built from the form controls and returns True on success. Any
    ''' runtime error jumps to fallo, which restores the cursor, returns False and shows the error
    ''' text. The caller must set dTasa and dTasaFron beforehand.
    ''' </summary>
    Public Function InsertaXmlArticuloOri() As Boolean
        On Error GoTo fallo
        '------- Comandos de Insercion de Informacion
        '---- Declaracion de Variables
        Dim Sql As String
        Dim lsArticulo As String
        Dim nuCodigo As Double
        Dim byteImagen() As Byte
        Dim sqlTrans As SqlTransaction
        '---------- Verificar Si Tiene Imagen Para Procesar
        If Not IsNothing(pictureBox1.Image) Then
            byteImagen = ImageToByteArray(pictureBox1.Image)
        Else
            byteImagen = Nothing
        End If

        Sql = " Insert Into alm.Articulos ( "
        Sql = Sql & " Articulo,     "
        Sql = Sql & " nombre,       "
        Sql = Sql & " Codigo,       "
        Sql = Sql & " codigobarra ,    "
        Sql = Sql & " codigoproveedor ,    "
        Sql = Sql & " c_ClaveProdServ ,"
        Sql = Sql & " division,     "
        Sql = Sql & " depto,        "
        Sql = Sql & " Familia,           "
        Sql = Sql & " marca,        "
        Sql = Sql & " Es_Kit,    "
        Sql = Sql & " Inventariable,   "
        Sql = Sql & " unidadVta,    "
        Sql = Sql & " capacidad_vta,    "
        Sql = Sql & " peso_uvta,          "
        Sql = Sql & " c_ClaveUnidad,    "
        Sql = Sql & " unidad_empaque,    "
        Sql = Sql & " capacidad_empaque,    "
        Sql = Sql & " unidad_operacion,    "
        Sql = Sql & " capacidad_operacion,          "
        Sql = Sql & " c_Impuesto,"
        Sql = Sql & " c_TipoFactor,          "
        Sql = Sql & " c_TasaoCuota,"
        Sql = Sql & " c_TasaoCuotaFron,"
        Sql = Sql & " Iva,          "
        Sql = Sql & " IvaFron,          "
        Sql = Sql & " Comentarios,  "
        Sql = Sql & " Estatus,      "
        Sql = Sql & " Es_ObjetoImpuesto,      "
        Sql = Sql & " Imagen,      "
        Sql = Sql & " Fum,          "
        Sql = Sql & " id_usuario) "

        Sql = Sql & " Values(  "
        Sql = Sql & " @Articulo,     "
        Sql = Sql & " @Nombre,       "
        Sql = Sql & " @Codigo,       "
        Sql = Sql & " @Codigobarra ,    "
        Sql = Sql & " @Codigoproveedor ,    "
        ' The product/service key does not come from the form: it is looked up from the chosen
        ' family in alm.Familias. Coalesce stores an empty string when the family has no row or a
        ' null key.
        Sql = Sql & " Coalesce((Select f.c_ClaveProdServ From alm.Familias f where f.familia = @Familia),''), "
        Sql = Sql & " @division,     "
        Sql = Sql & " @depto,        "
        Sql = Sql & " @Familia,           "
        Sql = Sql & " @Marca,        "
        Sql = Sql & " @Es_Kit,    "
        Sql = Sql & " @Inventariable,   "
        Sql = Sql & " @unidadVta,    "
        Sql = Sql & " @capacidad_vta,    "
        Sql = Sql & " @peso_uvta,          "
        Sql = Sql & " @c_ClaveUnidad,    "
        Sql = Sql & " @unidad_empaque,    "
        Sql = Sql & " @capacidad_empaque,    "
        Sql = Sql & " @unidad_operacion,    "
        Sql = Sql & " @capacidad_operacion,          "
        Sql = Sql & " @c_Impuesto,          "
        Sql = Sql & " @c_TipoFactor,          "
        Sql = Sql & " @c_Tasa,"
        Sql = Sql & " @c_TasaFron,"
        Sql = Sql & " @Iva,          "
        Sql = Sql & " @IvaFron,          "
        Sql = Sql & " @Comentarios,  "
        Sql = Sql & " @Estatus,      "
        Sql = Sql & " @Es_ObjetoImpuesto,      "
        Sql = Sql & " @Imagen,      "
        Sql = Sql & " @Fum,          "
        Sql = Sql & " @id_usuario)   "


        ' SiguienteArticulo supplies the numeric value saved in the Codigo column, whichever way
        ' the article key is built below.
        nuCodigo = SiguienteArticulo(Nothing)

        '------ Actualizar Codigo de Articulo


        If Me.chkCodigoAut.Checked = True Then
            ' When chkCodigoAut is checked, the key is whatever the user typed in TxtArticulo.
            lsArticulo = TxtArticulo.Text.Trim
        Else
            ' Otherwise the key is the next number padded to six digits, so 42 becomes 000042.
            lsArticulo = String.Format("{0:000000}", nuCodigo)
        End If


        '------------------------------------------'
        '--------Insertar los datos
        Cursor = Cursors.WaitCursor
        Glb_cnnServer.Dispose()
        ' SQL Server matches parameter names without regard to case, so @nombre and @marca here
        ' bind to @Nombre and @Marca in the statement.
        With New SqlCommand(Sql, Glb_cnnServer, sqlTrans)

            .Parameters.AddWithValue("@Articulo", Trim(lsArticulo))
            .Parameters.AddWithValue("@nombre", Trim(TxtNombreArticulo.Text))
            .Parameters.AddWithValue("@Codigo", nuCodigo)
            .Parameters.AddWithValue("@codigobarra", Trim(txtCodigoBarra.Text))
            .Parameters.AddWithValue("@codigoproveedor", Trim(txtCodigoProveedor.Text))
            .Parameters.AddWithValue("@division", Trim(CmbDivision.SelectedValue))
            .Parameters.AddWithValue("@depto", Trim(CmbDepartamento.SelectedValue))
            .Parameters.AddWithValue("@Familia", Trim(CmbFamilia.SelectedValue))
            .Parameters.AddWithValue("@marca", CmbMarca.SelectedValue)
            ' Check boxes are stored as 1 or 0.
            .Parameters.AddWithValue("@Es_Kit", If(chkEsKIT.Checked = True, 1, 0))
            .Parameters.AddWithValue("@Inventariable", IIf(chkEsInventariable.Checked = True, 1, 0))
            .Parameters.AddWithValue("@unidadVta", Trim(CmbUnidadVta.Text))
            .Parameters.AddWithValue("@capacidad_vta", IIf(txtCapacidadVta.Text.Trim.Length <= 0, 0, CDec(txtCapacidadVta.Text)))
            .Parameters.AddWithValue("@peso_uvta", IIf(txtPesoUVta.Text.Trim.Length <= 0, 0, CDec(txtPesoUVta.Text)))
            .Parameters.AddWithValue("@c_ClaveUnidad", Trim(CmbUnidadVta.SelectedValue))
            .Parameters.AddWithValue("@unidad_empaque", Trim(CmbUnidadCompra.Text))
            .Parameters.AddWithValue("@capacidad_empaque", IIf(txtCapacidadCompra.Text.Trim.Length <= 0, 0, CDec(txtCapacidadCompra.Text)))
            .Parameters.AddWithValue("@unidad_operacion", Trim(CmbUnidadBase.Text))
            .Parameters.AddWithValue("@capacidad_operacion", IIf(txtCapacidadBase.Text.Trim.Length <= 0, 0, CDec(txtCapacidadBase.Text)))

            ' Every insert uses the same fixed tax code and factor type; only the rates vary.
            .Parameters.AddWithValue("@c_Impuesto", "002")
            .Parameters.AddWithValue("@c_TipoFactor", "Tasa")
            ' The rates are decimals (for example 0.16), while @Iva and @IvaFron below receive the
            ' combo text as shown, so the row holds both forms.
            .Parameters.AddWithValue("@c_Tasa", dTasa)
            .Parameters.AddWithValue("@c_TasaFron", dTasaFron)
            .Parameters.AddWithValue("@Iva", CmbIva.Text)
            .Parameters.AddWithValue("@IvaFron", cmbIvaFron.Text)
            .Parameters.AddWithValue("@Comentarios", Trim(txtComentarios.Text))
            .Parameters.AddWithValue("@Estatus", CmbEstatus.Text.Trim)
            .Parameters.AddWithValue("@Es_ObjetoImpuesto", IIf(chkEsObjetoImpuesto.Checked = True, 1, 0))

            '-------- Verifica Si la imagen es VACIA 
            If IsNothing(byteImagen) Then
                .Parameters.Add("@Imagen", SqlDbType.Image).Value = DBNull.Value
            Else
                '--------- Agrega una Imagen al BLOB definido
                .Parameters.Add("@Imagen", SqlDbType.Image).Value = byteImagen
            End If

            ' The modification timestamp is sent as a formatted string rather than a DateTime, so
            ' conversion to the column type is left to the server.
            .Parameters.AddWithValue("@Fum", Format(Date.Now, "yyyy/MM/dd HH:mm:ss"))
            ' Glb_Usuario is stored with the row as the user who made the change.
            .Parameters.AddWithValue("@id_usuario", Glb_Usuario)

            .ExecuteNonQuery()
        End With

        InsertaXmlArticuloOri = True
        Cursor = Cursors.Default

        ' Exit Function keeps the normal path from running into the error handler below.
        Exit Function
fallo:
        Cursor = Cursors.Default
        InsertaXmlArticuloOri = False
        MsgBox(Err.Description, vbCritical, "Error ( Inserta XmlArticulo )")

    End Function

    ''' <summary>
    ''' Overwrites the editable columns of the article whose key is Articulo, returning True on
    ''' success or False after showing the error. The UPDATE does not touch Articulo, Es_Kit or
    ''' codigoproveedor, so those keep their inserted values; Generico1 and Generico2 are written
    ''' only here.
    ''' </summary>
    Private Function ModificaXMlArticulo(ByVal Articulo As String) As Boolean
        On Error GoTo Errores

        Dim vSql As String
        Dim byteImagen() As Byte
        byteImagen = ImageToByteArray(pictureBox1.Image)

        '---------- Verificar Si Tiene Imagen Para Procesar
        If Not IsNothing(pictureBox1.Image) Then
            byteImagen = ImageToByteArray(pictureBox1.Image)
        Else
            byteImagen = Nothing
        End If

        vSql = ""
        vSql += " Update A Set "
        vSql = vSql & " Nombre         = @Nombre ,"
        vSql = vSql & " Codigo         = @Codigo ,"
        vSql = vSql & " CodigoBarra    = @CodigoBarra ,"
        vSql = vSql & " division       = @division , "
        vSql = vSql & " depto          = @depto ,"
        vSql = vSql & " Familia        = @Familia , "
        vSql = vSql & " marca          = @marca ,"
        vSql = vSql & " unidadVta      = @unidadVta ,"
        vSql = vSql & " capacidad_vta      = @capacidad_vta ,"
        vSql = vSql & " peso_uvta     =@peso_uvta,"
        vSql = vSql & " c_ClaveUnidad     =@c_ClaveUnidad ,"
        vSql = vSql & " unidad_empaque      = @unidad_empaque ,"
        vSql = vSql & " capacidad_empaque     =@capacidad_empaque ,"
        vSql = vSql & " unidad_operacion      = @unidad_operacion ,"
        vSql = vSql & " capacidad_operacion     =@capacidad_operacion ,"
        ' As on insert, the product/service key is re-derived from the family, so changing the
        ' family in the form also changes this key.
        vSql = vSql & " c_ClaveProdServ     = Coalesce((Select f.c_ClaveProdServ From alm.familias f where f.familia = @Familia ),'') ,"
        vSql = vSql & " Inventariable     =@Inventariable , "
        vSql = vSql & " Iva            =@Iva ,"
        vSql = vSql & " IvaFron        =@IvaFron ,"
        vSql = vSql & " c_Impuesto     =@c_Impuesto ,"
        vSql = vSql & " c_TipoFactor     =@c_TipoFactor ,"
        vSql = vSql & " c_TasaoCuota     =@c_TasaCuota ,"
        vSql = vSql & " c_TasaoCuotaFron     =@c_TasaCuotaFron ,"
        vSql = vSql & " Comentarios    =@Comentarios,"
        vSql = vSql & " Generico1    =@Generico1,"
        vSql = vSql & " Generico2    =@Generico2,"
        vSql = vSql & " Estatus        =@Estatus,"
        vSql = vSql & " Fum            =@Fum ,"
        vSql = vSql & " id_usuario     =@id_usuario, "
        vSql = vSql & " Es_ObjetoImpuesto     =@Es_ObjetoImpuesto, "
        vSql = vSql & " imagen         =@imagen "
        vSql = vSql & " From alm.Articulos A "
        vSql = vSql & " Where Articulo =@Articulo "

        With New SqlCommand(vSql, Glb_cnnServer)

            .Parameters.AddWithValue("@Nombre", Trim(TxtNombreArticulo.Text))
            ' Unlike the insert, Codigo is taken from TxtCodigo rather than from
            ' SiguienteArticulo.
            .Parameters.AddWithValue("@Codigo", Trim(TxtCodigo.Text))
            .Parameters.AddWithValue("@CodigoBarra", Trim(txtCodigoBarra.Text))
            .Parameters.AddWithValue("@Division", Trim(CmbDivision.SelectedValue))
            .Parameters.AddWithValue("@Depto", Trim(CmbDepartamento.SelectedValue))
            .Parameters.AddWithValue("@Familia", Trim(CmbFamilia.SelectedValue))
            .Parameters.AddWithValue("@Marca", CmbMarca.SelectedValue)
            .Parameters.AddWithValue("@UnidadVta", Trim(CmbUnidadVta.Text))
            ' Capacities and weight are sent as the raw text here, whereas the insert converts
            ' them with CDec.
            .Parameters.AddWithValue("@Capacidad_Vta", IIf(txtCapacidadVta.Text.Trim.Length <= 0, 0, txtCapacidadVta.Text))
            .Parameters.AddWithValue("@peso_uvta", IIf(txtPesoUVta.Text.Trim.Length <= 0, 0, txtPesoUVta.Text))
            .Parameters.AddWithValue("@c_ClaveUnidad", Trim(CmbUnidadVta.SelectedValue))
            .Parameters.AddWithValue("@unidad_empaque", Trim(CmbUnidadCompra.Text))
            .Parameters.AddWithValue("@unidad_operacion", Trim(CmbUnidadBase.Text))
            .Parameters.AddWithValue("@capacidad_empaque", IIf(txtCapacidadCompra.Text.Trim.Length <= 0, 0, txtCapacidadCompra.Text))
            .Parameters.AddWithValue("@capacidad_operacion", IIf(txtCapacidadBase.Text.Trim.Length <= 0, 0, txtCapacidadBase.Text))

            .Parameters.AddWithValue("@Inventariable", IIf(chkEsInventariable.Checked = True, 1, 0))

            ' CInt raises an error when the VAT text is not a whole number, which sends control to
            ' Errores and aborts the update.
            .Parameters.AddWithValue("@Iva", CInt(CmbIva.Text))
            .Parameters.AddWithValue("@IvaFron", CInt(cmbIvaFron.Text))

            .Parameters.AddWithValue("@c_Impuesto", "002")
            .Parameters.AddWithValue("@c_TipoFactor", "Tasa")

            .Parameters.AddWithValue("@c_TasaCuota", dTasa)
            .Parameters.AddWithValue("@c_TasaCuotaFron", dTasaFron)

            .Parameters.AddWithValue("@Comentarios", Trim(txtComentarios.Text))
            .Parameters.AddWithValue("@Generico1", Trim(txtGenerico1.Text))
            .Parameters.AddWithValue("@Generico2", Trim(txtGenerico2.Text))
            .Parameters.AddWithValue("@Estatus", Trim(CmbEstatus.Text))
            .Parameters.AddWithValue("@Fum", Format(Date.Now, "yyyy/MM/dd HH:mm:ss"))
            .Parameters.AddWithValue("@Id_usuario", Glb_Usuario)
            .Parameters.AddWithValue("@Es_ObjetoImpuesto", IIf(chkEsObjetoImpuesto.Checked = True, 1, 0))

            '-------- Verifica Si la imagen es VACIA 
            If IsNothing(byteImagen) Then
                ' Setting NULL when the picture box is empty clears any image previously stored
                ' for the article.
                .Parameters.Add("@Imagen", SqlDbType.Image).Value = DBNull.Value
            Else
                '--------- Agrega una Imagen al BLOB definido
                .Parameters.Add("@Imagen", SqlDbType.Image).Value = byteImagen
            End If

            .Parameters.AddWithValue("@Articulo", Trim(Articulo))
            .ExecuteNonQuery()
        End With

        ' Return True leaves before the Errores label, so the handler code below runs only after
        ' an error.
        Return True
Errores:

        ModificaXMlArticulo = False
        MsgBox(Err.Description, vbCritical, "Error ( ModificarXmlArticulo )")

        Exit Function
    End Function

    ''' <summary>
    ''' Instead of deleting the row, this sets the article's Estatus to INACTIVO. It returns True on
    ''' success, or False after showing the error text.
    ''' </summary>
    Private Function EliminaXmlArticulo(ByVal Articulo As String) As Boolean
        On Error GoTo Fallo

        Dim Sql As String

        Sql = ""
        Sql = Sql & " Update alm.Articulos  "
        Sql = Sql & " Set Estatus='INACTIVO' "
        Sql = Sql & " Where Articulo   = @Articulo   "


        With New SqlCommand(Sql, Glb_cnnServer)

            .Parameters.AddWithValue("@Articulo", Trim(Articulo))
            .ExecuteNonQuery()
        End With

        Return True
Fallo:

        EliminaXmlArticulo = False
        MsgBox(Err.Description, vbOKOnly, "Error ( EliminaXmlArticulo )")


    End Function

    ''' <summary>
    ''' Exports the rows currently in Grid through Exporta_a_Excel after a yes/no confirmation,
    ''' showing a wait cursor while it runs.
    ''' </summary>
    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", vbQuestion + vbYesNo, "Exportar a Excel") = vbYes Then
            Cursor = Cursors.WaitCursor
            Exporta_a_Excel(Grid)
            Cursor = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Cancel shows a notice for actions 1, 2 and 4 to 7, resets quietly for action 3, and leaves
    ''' the form as it is for any other value. In every case AccionArticulos goes back to 0 and the
    ''' title is reset.
    ''' </summary>
    Private Sub CmdCancela_Click(sender As Object, e As EventArgs) Handles CmdCancela.Click

        Select Case AccionArticulos

            Case 1, 2, 4, 5, 6, 7
                MsgBox("Accion Cancelada", MsgBoxStyle.Exclamation, "Cancelar")
                Reset()
                SsTab.SelectedTab = Catalogo
                ActivaAcciones()
                DesActivaOpciones()
                DesActivaControles()

            Case 3
                Reset()
                SsTab.SelectedTab = Catalogo
                ActivaAcciones()
                DesActivaOpciones()
                DesActivaControles()
        End Select

        AccionArticulos = 0
        Text = My.Application.Info.ProductName & " ( Catalogo de Articulos ) "
    End Sub

    ''' <summary>
    ''' Exit resets the form and closes it without asking to save pending changes.
    ''' </summary>
    Private Sub CmdSalir_Click(sender As Object, e As EventArgs) Handles CmdSalir.Click
        Reset()
        Me.Close()
    End Sub


End Class
