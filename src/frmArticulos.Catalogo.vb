' Loads the article catalog into Grid and runs the form's new, modify, consult and delete actions.
' Each action handler stores a mode code in AccionArticulos (1 new, 2 modify, 3 consult, 4
' delete). Except for new, it takes the article code from the ColArticulo cell of the current grid
' row and loads it through TraerDatosArticulo. Only then does it toggle controls and open the
' Generales tab. RellenaGrid and TraerDatosArticulo both run commands on the shared glb_cnnServer
' connection and close their readers before returning. Deletion is refused while NumMovtosArticulo
' reports sales movements for the article.
Imports System.Data.SqlClient
Partial Public Class frmArticulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds Grid from the query EstableceSql returns, colors cells per row, appends a yellow
    ''' blank row and shows the row count in the title. Any runtime error jumps to Error_Renamed,
    ''' which restores the cursor, closes the reader if it was opened and reports the message.
    ''' </summary>
    Private Sub RellenaGrid()
        On Error GoTo Error_Renamed
        Dim Sql As String
        Sql = EstableceSql()
        Dim Cmd As New SqlCommand(Sql, glb_cnnServer)
        Dim dr As SqlDataReader
        ' If ExecuteReader fails, dr stays Nothing, which is why the error handler tests it before
        ' closing.
        dr = Cmd.ExecuteReader
        Contador = 0
        Cursor = Cursors.WaitCursor
        Grid.Rows.Clear()

        Barra.Value = 0
        If dr.HasRows Then
            While dr.Read
                Barra.Value = Contador
                ' Values are added by position, so this order must match the grid's column order;
                ' NumAplicaciones is shown with a trailing " ..." and Fum as day/month/year with
                ' time.
                Grid.Rows.Add(Trim(dr("CodigoSDK")), Trim(dr("Consecutivo")), Trim(dr("codigobarra")),
                              Trim(dr("codigoproveedor")), Trim(dr("c_ClaveProdServ")), Trim(dr("NumAplicaciones")) & " ...", Trim(dr("Nombre")),
                              Trim(dr("UnidadVta")), Trim(dr("c_ClaveUnidad")), Trim(dr("Division")), Trim(dr("Depto")), Trim(dr("Familia")), Trim(dr("Marca")), Trim(dr("Iva")), Trim(dr("Estatus")),
                              Format(dr("Fum"), "dd/MM/yyyy HH:mm:ss"), Trim(dr("id_Usuario")), Trim(dr("unidad_venta")), Trim(dr("capacidad_vta")), Trim(dr("peso_uvta")), Trim(dr("unidad_operacion")), Trim(dr("capacidad_operacion")))
                ' The first cell marks stock handling: Chartreuse when Inventariable is 1,
                ' PaleGoldenrod otherwise.
                If Trim(dr("Inventariable")) = 1 Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells(0).Style.BackColor = Color.Chartreuse
                Else
                    Grid.Rows(Grid.Rows.Count - 1).Cells(0).Style.BackColor = Color.PaleGoldenrod
                End If
                ' Runs after the Inventariable check, so any status other than "ACTIVO" overrides
                ' that color with LightPink.
                If Trim(dr("Estatus")) <> "ACTIVO" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells(0).Style.BackColor = Color.LightPink
                End If
                ' Empty Division, Depto, Familia or Marca values are each highlighted in Salmon in
                ' their own column.
                If Trim(dr("Division")) = "" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColDivision").Style.BackColor = Color.Salmon
                End If
                If Trim(dr("Depto")) = "" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColDepto").Style.BackColor = Color.Salmon
                End If
                If Trim(dr("Familia")) = "" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFamilia").Style.BackColor = Color.Salmon
                End If
                If Trim(dr("Marca")) = "" Then
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMarca").Style.BackColor = Color.Salmon
                End If
                Contador = Contador + 1
                ' Maximum is raised before Value so the new Value never exceeds the range; with
                ' Value starting at Contador, after row 1 Maximum and Value are both 1, after row
                ' 2 both are 2, so the bar tracks the count.
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1
            End While
        End If
        Cursor = Cursors.Default
        ' The trailing blank row is painted yellow and is not included in Contador.
        Grid.Rows.Add("", "", "", "", "", "", "", "", "", "", "", "", "")
        Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Yellow
        Barra.Value = Barra.Maximum
        ' Contador holds only the rows read from the reader, e.g. 25 articles gives "(25)
        ' Articulos Encontrados".
        Me.Text = My.Application.Info.ProductName & " (" & Contador & ") Articulos Encontrados "

        dr.Close()
        dr = Nothing
        Exit Sub
Error_Renamed:
        Cursor = Cursors.Default
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        dr = Nothing
        MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGrid )")
    End Sub
    ''' <summary>
    ''' Prepares the form to capture a new article with cleared, enabled controls and a proposed
    ''' code.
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
        ' The next article number is padded to six digits, e.g. 42 becomes "000042"; CInt then
        ' gives TxtCodigo the unpadded 42.
        TxtArticulo.Text = String.Format("{0:000000}", SiguienteArticulo(Nothing))
        TxtCodigo.Text = CInt(TxtArticulo.Text)
        TxtArticulo.Focus()
        Me.Text = My.Application.Info.ProductName + " ( Nuevo Articulo )"

    End Sub

    ''' <summary>
    ''' Modify mode loads the selected article and enables editing, but keeps TxtArticulo disabled
    ''' so the key cannot change.
    ''' </summary>
    Private Sub CmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click

        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If
        AccionArticulos = 2
        CodArticulo = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColArticulo").Value.ToString
        ' Controls are only switched after the article is found; otherwise the form stays as it
        ' was and a message is shown.
        If TraerDatosArticulo(CodArticulo) = True Then
            ActivaControles()
            TxtArticulo.Enabled = False
            SsTab.SelectedTab = Generales
            ActivaOpciones()
            DesActivaAcciones()
            Me.Text = My.Application.Info.ProductName + " ( Modificar Articulo )"
        Else
            MsgBox("El Articulo Seleccionado No Ha Sido Localizado, Refresca Los Datos e Intenta de Nuevo la Funcion", vbCritical, "Articulo no Localizado")

        End If

    End Sub

    Private Sub CmdConsultar_Click(sender As Object, e As EventArgs) Handles cmdConsultar.Click
        ' Requires more than one row, so a grid holding only the yellow blank row is rejected.
        If Grid.Rows.Count <= 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If

        AccionArticulos = 3
        CodArticulo = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColArticulo").Value.ToString
        If TraerDatosArticulo(CodArticulo) = True Then
            ' Consult mode shows the article with controls disabled, so nothing can be edited.
            DesActivaControles()
            SsTab.SelectedTab = Generales
            ActivaOpciones()
            DesActivaAcciones()
            Me.Text = My.Application.Info.ProductName + " ( Consultando Articulo )"
        Else
            MsgBox("El Articulo Seleccionado No Ha Sido Localizado, Refresca Los Datos e Intenta de Nuevo la Funcion", vbCritical, "Articulo no Localizado")

        End If

    End Sub

    Private Sub CmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
            Exit Sub
        End If

        AccionArticulos = 4
        CodArticulo = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColArticulo").Value.ToString
        ' The sales movement check runs before the article is loaded, so an article with one or
        ' more movements never reaches delete mode.
        If NumMovtosArticulo(Trim(CodArticulo)) >= 1 Then
            MsgBox("El Articulo seleccionado no puede ser eliminado ya que presenta Movimientos de Ventas", vbCritical, "Articulo Con Movimientos de Ventas")
            Exit Sub

        End If
        If TraerDatosArticulo(CodArticulo) = True Then
            DesActivaControles()
            SsTab.SelectedTab = Generales
            ActivaOpciones()
            DesActivaAcciones()
            Me.Text = My.Application.Info.ProductName + " ( Eliminar Articulo )"
        Else
            MsgBox("El Articulo Seleccionado No Ha Sido Localizado, Refresca Los Datos e Intenta de Nuevo la Funcion", vbCritical, "Articulo no Localizado")

        End If

    End Sub

    ''' <summary>
    ''' Fills the detail controls with the article whose code matches Articulo and returns True only
    ''' when the query returned at least one row. Null columns come back with defaults: units
    ''' 'PIEZA', capacities 1, weight 0, c_ClaveUnidad 'H87' and empty text for optional strings.
    ''' </summary>
    Function TraerDatosArticulo(ByVal Articulo As String) As Boolean

        Dim Sql As String
        Dim r As Boolean
        Sql = ""
        Sql = Sql & " Select Articulo as SDK, "
        Sql = Sql & " Nombre,          "
        Sql = Sql & " Codigo,          "
        Sql = Sql & " Division,        "
        Sql = Sql & " Depto,           "
        Sql = Sql & " Familia,           "
        Sql = Sql & " iva,             "
        Sql = Sql & " coalesce(generico1,'') as generico1,     "
        Sql = Sql & " coalesce(generico2,'') as generico2,     "
        Sql = Sql & " Marca,           "
        Sql = Sql & " coalesce(clasificacion,'') as Clasificacion, "
        Sql = Sql & " Inventariable,   "
        Sql = Sql & " coalesce(Comentarios,'') as Comentarios,     "
        Sql = Sql & " Es_Kit, Es_ObjetoImpuesto ,   "
        Sql = Sql & " Coalesce(codigobarra,'')codigobarra, Coalesce(CodigoProveedor,'')CodigoProveedor,   "
        Sql = Sql & " coalesce(unidadvta,'PIEZA') unidadvta ,Coalesce(capacidad_vta,1) capacidad_vta, Coalesce(peso_uvta,0) peso_uvta,"
        Sql = Sql & " coalesce(unidad_empaque,'PIEZA') unidad_empaque,coalesce(capacidad_empaque,1) capacidad_empaque, "
        Sql = Sql & " coalesce(unidad_operacion,'PIEZA') unidad_operacion,coalesce(capacidad_operacion,1) capacidad_operacion, "
        Sql = Sql & " coalesce(c_ClaveUnidad,'H87') c_ClaveUnidad, "
        Sql = Sql & " Inventariable,      "
        Sql = Sql & " coalesce(Imagen,'') as Imagen,      "
        Sql = Sql & " Estatus,         "
        Sql = Sql & " Fum,             "
        Sql = Sql & " id_Usuario       "
        Sql = Sql & " From alm.Articulos "
        ' Blank codes are excluded, and the code is passed as a parameter rather than concatenated
        ' into the text.
        Sql = Sql & " Where Articulo <>'' and  Articulo = @Articulo"

        Dim Cmd As New SqlCommand(Sql, glb_cnnServer)
        ' The code is trimmed, so surrounding spaces from the grid cell do not prevent a match.
        Cmd.Parameters.AddWithValue("@Articulo", Trim(Articulo))
        Dim dr As SqlDataReader
        dr = Cmd.ExecuteReader
        ' The Try starts after ExecuteReader, so Finally only closes a reader that exists; a
        ' failure in ExecuteReader propagates to the caller.
        Try
        r = False
        Dim Ctos As Integer
        Ctos = 0
        If dr.HasRows Then
            While dr.Read
                TxtArticulo.Text = Trim(dr("SDK"))
                TxtCodigo.Text = Trim(UCase(dr("Codigo")))
                txtCodigoBarra.Text = Trim(UCase(dr("CodigoBarra")))
                TxtNombreArticulo.Text = Trim(UCase(dr("Nombre")))
                CmbDivision.SelectedValue = Trim(dr("Division"))
                CmbDepartamento.SelectedValue = Trim(dr("Depto"))
                CmbMarca.SelectedValue = Trim(dr("Marca"))
                ' An Inventariable value of 1 checks the box; any other value leaves it unchecked.
                chkEsInventariable.Checked = IIf(dr("Inventariable") = 1, True, False)
                chkEsObjetoImpuesto.Checked = dr("Es_ObjetoImpuesto")
                txtCodigoProveedor.Text = Trim(UCase(dr("CodigoProveedor")))
                ' Families depend on division and department, so the family list is loaded from
                ' the values just selected in CmbDivision and CmbDepartamento. It must happen
                ' before CmbFamilia.SelectedValue is set, or the value would not be found in the
                ' list.
                CargaFamilias(CmbFamilia, CmbDivision.SelectedValue, CmbDepartamento.SelectedValue, False)
                CmbFamilia.SelectedValue = Trim(UCase(dr("Familia")))
                CmbUnidadVta.SelectedValue = dr("c_ClaveUnidad")
                CmbUnidadCompra.Text = dr("unidad_empaque")
                CmbUnidadBase.Text = dr("unidad_operacion")
                txtCapacidadVta.Text = dr("Capacidad_vta")
                txtPesoUVta.Text = dr("peso_uvta")
                txtCapacidadCompra.Text = dr("Capacidad_Empaque")
                txtCapacidadBase.Text = dr("Capacidad_Operacion")
                txtComentarios.Text = Trim(dr("Comentarios"))

                CmbIva.Text = Trim(UCase(dr("Iva")))
                CmbEstatus.Text = Trim(UCase(dr("Estatus")))
                txtGenerico1.Text = Trim(UCase(dr("Generico1")))
                txtGenerico2.Text = Trim(UCase(dr("Generico2")))
                ' The picture is only replaced when Imagen holds data; an empty value leaves
                ' pictureBox1 untouched here.
                If dr("Imagen").ToString.Trim.Length > 0 Then
                    pictureBox1.Image = ByteArrayToImage(CType(dr("Imagen"), Byte()))
                    pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                End If
                Ctos = Ctos + 1
                Leyenda()
            End While
            ' Reached only when the reader had rows, so a missing article returns False with the
            ' controls unchanged.
            r = True
        End If

        Finally
            dr.Close()
        End Try
        dr = Nothing
        Return r
    End Function


End Class
