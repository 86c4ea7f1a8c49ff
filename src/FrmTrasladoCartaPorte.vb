Imports calvaTix.CreacionCartaPorte

''' <summary>
''' The Carta Porte capture of a transfer's CFDI. FrmTraspasos hands it the movement, the Carta
''' Porte type and the customer in the three labels, and reads Movimiento after it closes: True
''' when a transfer record was saved.
''' </summary>
Public Class FrmTrasladoCartaPorte

    ''' <summary>
    ''' Reset to False in Load and by Cancelar. It becomes True only after every part of the Carta
    ''' Porte is saved and CFDI_INSERTAR_TRASLADO succeeds.
    ''' </summary>
    Public Movimiento As Boolean

    Private Catalogos As New CatalogoSatConexiones
    Private Mercancias As New MercanciaConexiones
    Private CartaPorte As New CartaPorteConexiones
    ''' <summary>
    ''' Filled in Load from LlaveCartaPorte. Every goods, location, operator and transport call is
    ''' keyed by it, so it must be set before RellenaMercancias runs.
    ''' </summary>
    Private Llave As String = ""
    ' The goods line being edited; -1 is a new one.
    Private IdInterno As Long = -1

    Private Sub FrmTrasladoCartaPorte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ubi As New Identificadores.Ubicacion
        Dim ope As New Identificadores.Operador
        Dim tra As New Identificadores.Transporte

        Movimiento = False
        ' The key comes from the company, the user and the three labels, so the caller must fill
        ' the labels before the form loads.
        Llave = CartaPorte.LlaveCartaPorte(Glb_Id_Empresa, lblMovimiento.Text, lblTipoCartaPorte.Text, lblid_cliente.Text, Glb_Usuario)
        ' Each state combo gets its own DataTable from a separate call. Binding one table to both
        ' would make them share a CurrencyManager, so picking an origin state would also move the
        ' destination.
        Llena(cboEstadoOrigen, Catalogos.CatalogoLugares("MEX", "", "", "", "", 2).Tables(0))
        Llena(cboEstadoDestino, Catalogos.CatalogoLugares("MEX", "", "", "", "", 2).Tables(0))
        Llena(cboClaveUnidad, Catalogos.CatalogosSat(3, ""))
        Llena(cboPermSCT, Catalogos.CatalogosSat(1, ""))
        Llena(cboConfVehicular, Catalogos.CatalogosSat(2, ""))
        Llena(cboTipoFigura, Catalogos.TiposFigura())
        Llena(cboParteTransporte, Catalogos.ParteTransporte())

        ' Each field carries its key of Identificadores; Campos sends them as (key, value).
        For Each Sufijo As String In {"Origen", "Destino"}
            ' Controls.Find with True searches nested containers. Indexing (0) requires that a
            ' control with each composed name exists, for example txtRfcOrigen and txtRfcDestino.
            ' The Tag is the key that Campos sends and that Vacio uses to decide which fields are
            ' required.
            Controls.Find("txtRfc" & Sufijo, True)(0).Tag = ubi.RFC
            Controls.Find("txtNombre" & Sufijo, True)(0).Tag = ubi.NombreRazonSocial
            Controls.Find("cboEstado" & Sufijo, True)(0).Tag = ubi.Estado
            Controls.Find("txtMunicipio" & Sufijo, True)(0).Tag = ubi.Municipio
            Controls.Find("txtCP" & Sufijo, True)(0).Tag = ubi.CP
            Controls.Find("txtCalle" & Sufijo, True)(0).Tag = ubi.Calle
        Next
        txtKmDestino.Tag = ubi.KmRecorridos
        txtRfcOperador.Tag = ope.Rfc
        txtNombreOperador.Tag = ope.Nombre
        txtLicencia.Tag = ope.Licencia
        cboTipoFigura.Tag = ope.TipoFigura
        ' The figure's transport part has no key in Identificadores.Operador.
        cboParteTransporte.Tag = "PT"
        cboPermSCT.Tag = tra.TipoPermSCT
        txtNumPermSCT.Tag = tra.NumPermSCT
        cboConfVehicular.Tag = tra.ConfVehicular
        txtPlaca.Tag = tra.Placa
        txtAnioModelo.Tag = tra.AnioModelo
        txtPesoVehicular.Tag = tra.PesoVehicular
        txtAseguradora.Tag = tra.Aseguradora
        txtPoliza.Tag = tra.Poliza
        RellenaMercancias()
    End Sub

    ''' <summary>
    ''' The tables must have descripcion and clave columns. SelectedValue then yields the clave,
    ''' which is what Campos and the goods save read.
    ''' </summary>
    Private Sub Llena(ByVal Combo As ComboBox, ByVal Tabla As DataTable)
        Combo.DisplayMember = "descripcion"
        Combo.ValueMember = "clave"
        Combo.DataSource = Tabla
    End Sub

    Private Sub RellenaMercancias()
        gridMercancias.DataSource = Mercancias.MercanciasIncluidas(Llave)
        ' Resetting to -1 after every reload means the next save adds a new line rather than
        ' overwriting the one last clicked.
        IdInterno = -1
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        Dim Movtos As New DataTable
        Dim Msg As String = ""

        Movtos.Columns.Add("Id_Empresa", GetType(String))
        Movtos.Columns.Add("Movimiento", GetType(String))
        ' A one-row table with the company and this movement. The message is shown whether or not
        ' the import succeeded, and the grid is reloaded either way.
        Movtos.Rows.Add(Glb_Id_Empresa, lblMovimiento.Text)
        Mercancias.MovimientosImportar(Llave, Movtos, Msg)
        MsgBox(Msg, vbInformation, "Importar Mercancías")
        RellenaMercancias()
    End Sub

    Private Sub gridMercancias_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridMercancias.CellClick
        If e.RowIndex < 0 Then Return
        ' The line is read back through MercanciasDetalle using the grid's ColIdInterno value. If
        ' that returns no rows, the edit fields and IdInterno stay as they were.
        Dim Det As DataTable = Mercancias.MercanciasDetalle(CLng(gridMercancias.Rows(e.RowIndex).Cells("ColIdInterno").Value))
        If Det.Rows.Count = 0 Then Return
        IdInterno = CLng(Det.Rows(0)("id"))
        txtArticulo.Text = Det.Rows(0)("articulo").ToString
        txtDescripcion.Text = Det.Rows(0)("descripcion").ToString
        txtCantidad.Text = Det.Rows(0)("cantidad").ToString
        txtPeso.Text = Det.Rows(0)("peso").ToString
        txtValor.Text = Det.Rows(0)("valor").ToString
        txtClaveProdServ.Text = Det.Rows(0)("claveprodserv").ToString
        cboClaveUnidad.SelectedValue = Det.Rows(0)("claveunidad").ToString
    End Sub

    Private Sub btnGuardarMercancia_Click(sender As Object, e As EventArgs) Handles btnGuardarMercancia.Click
        Dim m As New CreacionCartaPorte.Mercancia(Llave)
        Dim Msg As String = ""

        ' Val gives 0 for non-numeric text, so a quantity such as "abc" is rejected along with
        ' zero or negative values.
        If Trim(txtDescripcion.Text) = "" Or Val(txtCantidad.Text) <= 0 Then
            MsgBox("Captura la Descripción y la Cantidad de la Mercancía", vbExclamation, "Mercancía")
            Return
        End If
        ' -1 saves a new line; otherwise the line last loaded from the grid is replaced.
        m.IdInterno = IdInterno
        ' An article of the catalogue is a line of the company's own articles.
        If Trim(txtArticulo.Text) <> "" AndAlso Mercancias.ArticulosCatalogo(Glb_Id_Empresa, Glb_Usuario, "", Trim(txtArticulo.Text)).Rows.Count > 0 Then
            m.EsArticuloEmpresa = True
            m.IdEmpresa = Glb_Id_Empresa
        End If
        m.Articulo = Trim(txtArticulo.Text)
        m.DescripcionArticulo = Trim(txtDescripcion.Text)
        m.ClaveProdServ = If(Trim(txtClaveProdServ.Text) = "", "01010101", Trim(txtClaveProdServ.Text))
        m.Cantidad = CDec(Val(txtCantidad.Text))
        ' With no unit selected, SelectedValue is Nothing and the key becomes an empty string.
        m.ClaveUnidad = If(cboClaveUnidad.SelectedValue, "").ToString
        m.Unidad = cboClaveUnidad.Text
        m.Peso = CDec(Val(txtPeso.Text))
        m.Valor = CDec(Val(txtValor.Text))
        If Not Mercancias.MercanciaGuarda(m, Msg) Then
            MsgBox(Msg, vbExclamation, "Mercancía")
            Return
        End If
        ' The unit combo is not cleared. IdInterno goes back to -1 through RellenaMercancias.
        For Each Caja As TextBox In {txtArticulo, txtDescripcion, txtCantidad, txtPeso, txtValor, txtClaveProdServ}
            Caja.Text = ""
        Next
        RellenaMercancias()
    End Sub

    Private Sub btnEliminarMercancia_Click(sender As Object, e As EventArgs) Handles btnEliminarMercancia.Click
        Dim Msg As String = ""

        If gridMercancias.CurrentRow Is Nothing Then
            MsgBox("Selecciona la Mercancía a Eliminar", vbInformation, "Mercancía")
            Return
        End If
        ' The grid is reloaded even when deletion fails.
        If Not Mercancias.MercanciaElimina(CLng(gridMercancias.CurrentRow.Cells("ColIdInterno").Value), Msg) Then
            MsgBox(Msg, vbExclamation, "Mercancía")
        End If
        RellenaMercancias()
    End Sub

    ''' <summary>The fields (key, value) of the controls of Contenedor that carry a key.</summary>
    Private Function Campos(ByVal Contenedor As Control) As DataTable
        ' Only direct children of Contenedor are read, so tagged controls must sit directly in the
        ' group or tab page. Combos contribute their clave; every other control contributes its
        ' trimmed text.
        Dim Tabla As New DataTable
        Tabla.Columns.Add("Clave", GetType(String))
        Tabla.Columns.Add("Valor", GetType(String))
        For Each Ctl As Control In Contenedor.Controls
            If Ctl.Tag Is Nothing Then Continue For
            If TypeOf Ctl Is ComboBox Then
                Tabla.Rows.Add(Ctl.Tag.ToString, If(CType(Ctl, ComboBox).SelectedValue, "").ToString)
            Else
                Tabla.Rows.Add(Ctl.Tag.ToString, Trim(Ctl.Text))
            End If
        Next
        Return Tabla
    End Function

    ''' <summary>The first control of Contenedor (in tab order) with a key and no value, Nothing when all have one.</summary>
    Private Function Vacio(ByVal Contenedor As Control) As Control
        ' Ordering by TabIndex makes the first missing field reported match the order the user
        ' fills them in. cboParteTransporte is tagged but exempt, and combos are judged by their
        ' displayed text rather than their value.
        For Each Ctl As Control In Contenedor.Controls.Cast(Of Control).OrderBy(Function(c) c.TabIndex)
            If Ctl.Tag IsNot Nothing AndAlso Ctl IsNot cboParteTransporte AndAlso Trim(Ctl.Text) = "" Then Return Ctl
        Next
        Return Nothing
    End Function

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim ubi As New Identificadores.Ubicacion
        Dim Msg As String = ""

        ' All four sections are checked before anything is saved, so a missing field stops the
        ' process with nothing written.
        If gridMercancias.Rows.Count = 0 Then
            MsgBox("La Carta Porte no tiene Mercancías", vbExclamation, "Carta Porte")
            tabCartaPorte.SelectedTab = tabMercancias
            Return
        End If
        For Each Pagina As Control In {grpOrigen, grpDestino, tabOperador, tabTransporte}
            Dim Falta As Control = Vacio(Pagina)
            If Falta IsNot Nothing Then
                ' The label is found by swapping the control's three-letter prefix for "lbl"
                ' (txtPlaca gives lblPlaca, cboEstadoOrigen gives lblEstadoOrigen). Each tagged
                ' control therefore needs a label named this way in the same container.
                MsgBox("Falta capturar " & Pagina.Controls("lbl" & Falta.Name.Substring(3)).Text & " (" & Pagina.Text & ")", vbExclamation, "Carta Porte")
                ' Origin and destination are group boxes whose parent must be the TabPage to
                ' select. The operator and transport pages are selected directly.
                tabCartaPorte.SelectedTab = CType(If(TypeOf Pagina Is TabPage, Pagina, Pagina.Parent), TabPage)
                Falta.Focus()
                Return
            End If
        Next
        For Each Grupo As GroupBox In {grpOrigen, grpDestino}
            Dim Datos As DataTable = Campos(Grupo)
            ' Every location gets the country and the current local time in the format
            ' yyyy-MM-ddTHH:mm:ss, with no time zone. The group's caption is passed as the
            ' location's name.
            Datos.Rows.Add(ubi.Pais, "MEX")
            Datos.Rows.Add(ubi.FechaLlegadaSalida, Now.ToString("yyyy-MM-ddTHH:mm:ss"))
            If Not CartaPorte.UbicacionGuarda(Llave, Grupo.Text, Datos, Msg) Then
                MsgBox(Msg, vbExclamation, "Carta Porte")
                Return
            End If
        Next
        ' OrElse skips the transport save when the operator save fails, so Msg holds the message
        ' of whichever step failed.
        If Not CartaPorte.OperadorGuarda(Llave, Campos(tabOperador), Msg) OrElse Not CartaPorte.TransporteGuarda(Llave, Campos(tabTransporte), Msg) Then
            MsgBox(Msg, vbExclamation, "Carta Porte")
            Return
        End If
        ' If the CFDI insert fails, the form stays open with Movimiento False. The Carta Porte
        ' parts saved above remain stored under Llave.
        If FrmTraspasos.CFDI_INSERTAR_TRASLADO(lblid_cliente.Text, lblMovimiento.Text, 1, lblTipoCartaPorte.Text) Then
            Movimiento = True
            Me.Close()
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Movimiento = False
        Me.Close()
    End Sub

End Class
