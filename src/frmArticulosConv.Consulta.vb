' Lists inventory movements of type ENVASE between an origin and a destination branch, and
' switches the form into new or modify mode. On load the form formats both grids, fills the filter
' and capture branch combos, and builds the schema of dtDetalleMovtosInv. RellenaGrid runs the
' query built by EstableceSql from the filter controls and fills Grid one colored row per
' movement. cmdNuevo and cmdModificar set the shared mode values AccionMovtosInv and iTipoOpc
' before calling ActivaControles, which branches on them to decide which capture controls are
' editable. Reset and resetArticulo clear the capture fields and the detail tables between
' operations.
Imports System.Data.SqlClient

Partial Public Class frmArticulosConv
    Inherits System.Windows.Forms.Form
#Region "Declaraciones de Variables"

 
    ''' <summary>
    ''' Only sets alignment and font, so it can run before any data exists. Each name must match a
    ''' designer column in Grid or GridArti; an unknown name returns Nothing from the Columns
    ''' indexer and the style assignment throws.
    ''' </summary>
    Private Sub FormateaGrid()


        '---FORMATOS MOVIMIENTOS 
        Grid.Columns("ColRenglones").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridArti.Columns("Subtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Dscto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("PorcDscto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("ImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Iva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Enviada").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Recibida").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("Pendiente").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColImporte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColImpIva").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColSubtotal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Defines the detail table's columns once, from Load. A second call would throw because
    ''' Columns.Add rejects a name already present. Quantities are typed Decimal while money and
    ''' percentage columns are Double, so arithmetic mixing them needs explicit conversion.
    ''' </summary>
    Public Sub CrearDtDetalleArticulos()
        RowTemDetalle = dtDetalleMovtosInv.NewRow

        dtDetalleMovtosInv.Columns.Add("Renglon", Type.GetType("System.Int32"))
        dtDetalleMovtosInv.Columns.Add("Articulo", Type.GetType("System.String"))
        dtDetalleMovtosInv.Columns.Add("Descripcion", Type.GetType("System.String"))
        dtDetalleMovtosInv.Columns.Add("unidadvta", Type.GetType("System.String"))
    
        dtDetalleMovtosInv.Columns.Add("solicitada", Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("enviada", Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("recibida", Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("pendiente", Type.GetType("System.Decimal"))
        dtDetalleMovtosInv.Columns.Add("costo", Type.GetType("System.Double"))
        dtDetalleMovtosInv.Columns.Add("importe", Type.GetType("System.Double"))
        dtDetalleMovtosInv.Columns.Add("iva", Type.GetType("System.Double"))
        dtDetalleMovtosInv.Columns.Add("impiva", Type.GetType("System.Double"))
        dtDetalleMovtosInv.Columns.Add("porcdscto", Type.GetType("System.Double"))
        dtDetalleMovtosInv.Columns.Add("dscto", Type.GetType("System.Double"))
        dtDetalleMovtosInv.Columns.Add("subtotal", Type.GetType("System.Double"))
        dtDetalleMovtosInv.Columns.Add("Movimiento", Type.GetType("System.String"))

    End Sub


    ''' <summary>
    ''' Returns the capture area to an empty document. Rows.Clear keeps the column schema built by
    ''' CrearDtDetalleArticulos, so the tables can be refilled without rebuilding it.
    ''' </summary>
    Private Sub Reset()
        DpFecha.Value = Pub_Muestra_Fecha(Date.Today, 0)
        TxtConcepto.Text = ""
        TxtSubTotal.Text = FormatCurrency(0, 2)
        TxtImpIva.Text = FormatCurrency(0, 2)
        TxtImporte.Text = FormatCurrency(0, 2)
        TxtTotArticulos.Text = 0
        TxtTotRenglones.Text = 0
        txtTotImporte.Text = FormatCurrency(0, 2)
        TxtTotImpIva.Text = FormatCurrency(0, 2)
        TxtTotSubTotal.Text = FormatCurrency(0, 2)
        txtFolio.Text = ""
        txtMovimiento.Text = ""
        iPlazo = 0
        iOpcEx1 = 0
        dtDetalleMovtosInv.Rows.Clear()
        dtDetalleMovtosInvTempo.Rows.Clear()
        ' resetArticulo runs last and blanks TxtSubTotal, TxtImpIva and TxtImporte, so those three
        ' end empty rather than showing the zero currency set above.
        resetArticulo()

    End Sub

    ''' <summary>
    ''' Clears only the fields of the article being captured. The quantity restarts at 1 instead of
    ''' empty, so the next article defaults to one unit.
    ''' </summary>
    Public Sub resetArticulo()
        TxtCodigoArticulo.Text = ""
        CmbCantidad.Text = 1
        TxtNombreArticulo.Text = ""
        TxtUnidadVta.Text = ""
        TxtCosto.Text = ""
        TxtSubTotal.Text = ""
        CboIVA.Text = ""
        TxtImpIva.Text = ""
        txtDivision.Text = ""
        txtDepto.Text = ""
        txtFamilia.Text = ""
        TxtUnidadVta.Text = ""
        TxtImporte.Text = ""
        TxtExistencia.Text = ""
        txtPedida.Text = ""
        txtDisponible.Text = ""

    End Sub

#End Region
#Region "Activacion / Desactivacion de Botones  Opciones  Controles"

    Private Sub frmArticulosConv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'inicializaciones******************************************************
        If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" Then
            ' Only users whose profile is INCLUYENTE pass through VOficina.EvaluarAcciones for the
            ' four main buttons; for any other profile the buttons keep their designer state here.
            VOficina.EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If

        FormateaGrid()

        ' iOpcCbos stays 0 while the branch combos are filled and their first selections are made,
        ' and is set to 1 only afterwards.
        iOpcCbos = 0

        DpFecha.Format = DateTimePickerFormat.Custom
        DpFechaIni.Format = DateTimePickerFormat.Custom
        DpFechaFin.Format = DateTimePickerFormat.Custom

        DpFecha.CustomFormat = "dd/MM/yyyy"
        DpFechaIni.CustomFormat = "dd/MM/yyyy"
        DpFechaFin.CustomFormat = "dd/MM/yyyy"
        DpFecha.Value = Pub_Muestra_Fecha(Now.Date, 0)

        ' The filter combos pass True as the last argument and the capture combos pass False; 10
        ' is used for origin lists and 11 for destination lists.
        pubRellenarCboSucursales_MP_PT(CboSucursalOriConsultaE, Glb_Id_Empresa, Glb_GrupoUsuario, 10, "", "", True)
        pubRellenarCboSucursales_MP_PT(cboSucursalDesConsultaE, Glb_Id_Empresa, Glb_GrupoUsuario, 11, "", "", True)
        pubRellenarCboSucursales_MP_PT(cboOrigen, Glb_Id_Empresa, Glb_GrupoUsuario, 10, "", "", False)
        pubRellenarCboSucursales_MP_PT(cboDestino, Glb_Id_Empresa, Glb_GrupoUsuario, 11, "", "", False)
        CboEstatusConsulta.SelectedIndex = 0

        If cboOrigen.Items.Count > 0 Then cboOrigen.SelectedIndex = 0
        ' The destination starts on the second entry and is set only when the list has at least
        ' two items; otherwise it keeps no selection.
        If cboDestino.Items.Count > 1 Then cboDestino.SelectedIndex = 1

        iOpcCbos = 1
        ' Must come before any code that adds rows to dtDetalleMovtosInv, since the table has no
        ' columns until this runs.
        CrearDtDetalleArticulos()
        ' Moves the start filter to the first day of the current month: on the 17th, AddDays(-17 +
        ' 1) subtracts 16 days.
        DpFechaIni.Value = Now.Date.AddDays(-Now.Day + 1)
    End Sub


    Private Sub frmArticulosConv_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Any error from the height assignments below is ignored and the following lines still
        ' run, so resizing never interrupts the form.
        On Error Resume Next

        ' The tab fills the form minus the actions frame and a 40-pixel margin, and each grid then
        ' takes what remains of the tab after the frames above it.
        SSTab.Height = Me.Height - FrameAcciones.Height - 40
        Grid.Height = SSTab.Height - FrameConsultas.Height - 40
        GridArti.Height = SSTab.Height - FrameVenta.Height - FrameArticulos.Height - 30

    End Sub

    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True 'Activa Botón Nuevo
        cmdModificar.Enabled = True 'Activa Botón Modificar
        cmdConsultar.Enabled = True 'Activa Botón Consultar
        cmdEliminar.Enabled = True 'Activa Botón Eliminar
        cmdRefrescar.Enabled = True 'Activa Botón Refrescar
        BtnExportarAExcel.Enabled = True 'Activa Botón de Exportar a Excel
    End Sub

    Private Sub ActivaOpciones()
        CmdAceptar.Enabled = True 'Activa Botón Aceptar Cambios
        CmdCancela.Enabled = True  'Activa Botón Cancelar Cambios
    End Sub

    Private Sub DesActivaAcciones()
        cmdNuevo.Enabled = False 'Desactiva Botón Nuevo
        cmdModificar.Enabled = False 'Desactiva Botón Modificar
        cmdConsultar.Enabled = False 'Desactiva Botón Consultar
        cmdEliminar.Enabled = False 'Desactiva Botón Eliminar
        cmdRefrescar.Enabled = False 'Desactiva Botón Refrescar
        BtnExportarAExcel.Enabled = False 'Desactiva Botón de Exportar a Excel
    End Sub

    Private Sub DesActivaOpciones()
        CmdAceptar.Enabled = False 'Desactiva Botón Aceptar Cambios
        CmdCancela.Enabled = False  'Desactiva Botón Cancelar Cambios
    End Sub

    ''' <summary>
    ''' Behavior depends on AccionMovtosInv and iTipoOpc, so callers must set both first. For a
    ''' value other than 1, 2 or 5 only FrameVenta is enabled and the other controls keep their
    ''' state.
    ''' </summary>
    Private Sub ActivaControles() ' Activa todos los controles para insertar y/o modificar datos
        FrameVenta.Enabled = True

        ' New document: only origin and destination can be chosen at first, and the articles frame
        ' stays disabled.
        If AccionMovtosInv = 1 Then '2005/06/18
            FrameArticulos.Enabled = False
            cboOrigen.Enabled = True
            cboDestino.Enabled = True

        ElseIf AccionMovtosInv = 2 Then
            ' Modify with general data: date, concept, comments and articles become editable, but
            ' the branches are locked because the document already exists.
            If iTipoOpc = 1 Then '1= Datos Generales
                DpFecha.Enabled = True
                TxtConcepto.Enabled = True
                txtComentarios.Enabled = True
                cboOrigen.Enabled = False
                cboDestino.Enabled = False

                FrameArticulos.Enabled = True

            Else
                DpFecha.Enabled = False
                TxtConcepto.Enabled = False
                txtComentarios.Enabled = True
                cboOrigen.Enabled = False
                cboDestino.Enabled = False


                FrameArticulos.Enabled = False
            End If
        ElseIf AccionMovtosInv = 5 Then
            DpFecha.Enabled = False
            TxtConcepto.Enabled = False
            txtComentarios.Enabled = True
            cboOrigen.Enabled = False
            cboDestino.Enabled = False
            FrameArticulos.Enabled = False

        End If

    End Sub

    Private Sub DesActivaControles() ' Desactiva todos los controles para insertar y/o modificar datos
        FrameArticulos.Enabled = False
        FrameVenta.Enabled = False
    End Sub
#End Region


    Private Sub CmdRefrescar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub

    ''' <summary>
    ''' Builds the listing query; values taken from text controls go through parameters that
    ''' RellenaGrid adds, while the date bounds are written into the text.
    ''' </summary>
    Private Function EstableceSql() As String


        ' Null columns are replaced by '' or 0 so the reader in RellenaGrid always gets a value to
        ' Trim or format. Descuento is always 0, and Importe adds cost and tax, for example 100 +
        ' 16 gives 116. The Poliza subquery returns the distinct poliza of the movement's detail
        ' rows, or '' when none exist; if the detail rows hold more than one distinct poliza, SQL
        ' Server rejects the scalar subquery and the whole query fails.
        Dim sSql As String = " Select ENV.Movimiento,ENV.id_sucursal as SucOrigen," & _
                             " ENV.id_sucursal1 as SucDestino,coalesce(ENV.TipoFactura,'') as DoctoRef,coalesce(ENV.NumeroFactura,'') as FolioDoctoRef, " & _
                             " ENV.Tipo as TipoMovimiento,ENV.Folio as FolioAlmacen, ENV.estatus,ENV.fecha," & _
                             " coalesce(ENV.coment1,'') as Concepto, coalesce(ENV.coment2,'') as Comentarios, coalesce(ENV.renglones,0) as Renglones, " & _
                             " coalesce(ENV.cantart,0) as CantArt , coalesce(ENV.costo,0)  as Subtotal, coalesce(ENV.ivacosto,0) as ImpIva, 0 as Descuento, " & _
                             " coalesce(ENV.costo,0) + coalesce(ENV.ivacosto,0) as Importe, ENV.fum, ENV.id_usuario," & _
                             " Coalesce((Select distinct(Poliza)  From movtosinventdet Det Where Det.MOVIMIENTO=Env.MOVIMIENTO),'') " & _
                             " as Poliza" & _
                             " From  movtosinvent ENV" & _
                             " Where " & _
                             "  ENV.Id_Empresa = @Id_Empresa "
        ' A movement number replaces both branch filters, but the date range, status and type
        ' conditions below still apply to it.
        If txtMovimientoConsulta.Text.Trim.Length > 0 Then
            sSql = sSql & " And ENV.Movimiento= @Movimiento"
        Else
            ' A SelectedValue of 0 adds no branch condition, so all branches are listed.
            If CboSucursalOriConsultaE.SelectedValue <> 0 Then

                sSql = sSql & " And ENV.Id_sucursal   = @SucursalOri"
            End If
            If cboSucursalDesConsultaE.SelectedValue <> 0 Then
                sSql = sSql & " And ENV.Id_sucursal1   = @SucursalDes"
            End If
        End If
        ' The range covers both whole days: the start bound is midnight of DpFechaIni and the end
        ' bound is 23:59:59.000 of DpFechaFin, so a one-day range still matches that day's
        ' movements.
        sSql = sSql & " And ENV.Fecha >= '" & Format(DpFechaIni.Value, "yyyy/MM/dd") & " 00:00:00.000'"
        sSql = sSql & " And ENV.Fecha <= '" & Format(DpFechaFin.Value, "yyyy/MM/dd") & " 23:59:59.000'"

        If CboEstatusConsulta.Text.Trim.ToUpper <> "TODOS" And CboEstatusConsulta.Text.Trim.ToUpper <> "TODAS" Then
            sSql = sSql & " And ENV.Estatus = @Estatus"
        End If

        ' Only movements of type ENVASE are ever listed, whatever the other filters say.
        sSql = sSql & " And ENV.Tipo in ('ENVASE') "

        sSql = sSql & " Order By Fecha ,TipoMovimiento Asc "

        Return sSql
    End Function

    ''' <summary>
    ''' Fills Grid from EstableceSql, coloring each row by status and showing the count in the
    ''' caption. Glb_cnnServer must already be open, because ExecuteReader does not open it.
    ''' </summary>
    Public Sub RellenaGrid()
        On Error GoTo L0
        Dim Sql As String = ""

        Sql = EstableceSql()
        Dim cmd As New SqlClient.SqlCommand(Sql, Glb_cnnServer)
        ' All five parameters are always added even when EstableceSql left some out of the text;
        ' SqlCommand accepts parameters the statement does not use.
        cmd.Parameters.AddWithValue("@Id_Empresa", Glb_Id_Empresa.Trim)
        cmd.Parameters.AddWithValue("@Movimiento", txtMovimientoConsulta.Text.Trim)
        cmd.Parameters.AddWithValue("@SucursalOri", CboSucursalOriConsultaE.Text.Trim)
        cmd.Parameters.AddWithValue("@SucursalDes", cboSucursalDesConsultaE.Text.Trim)
        cmd.Parameters.AddWithValue("@Estatus", CboEstatusConsulta.Text.Trim())
        Dim dr As SqlDataReader = cmd.ExecuteReader()

        Dim iCont As Integer = 0

        Me.Cursor = Cursors.WaitCursor
        Grid.Rows.Clear()
        Barra.Value = 0

        If dr.HasRows Then
            ' Llena la tabla con información del resultset.
            While dr.Read()
                Barra.Value = iCont

                ' Values are given positionally, so their order must match the column order of
                ' Grid; the final empty string fills the last column.
                Grid.Rows.Add(Trim(dr("SucOrigen")), _
                              Trim(dr("Movimiento")), _
                              Trim(dr("TipoMovimiento")),
                              Trim(dr("FolioAlmacen")), _
                              Trim(dr("Estatus")),
                               Trim(dr("Poliza")),
                              Trim(dr("DoctoRef")),
                              Trim(dr("FolioDoctoRef")), _
                              Format(dr("Fecha"), "dd/MM/yyyy"), _
                              Trim(dr("Concepto")), _
                              Trim(dr("Renglones")), _
                              Trim(dr("CantArt")), _
                              FormatNumber(dr("SubTotal"), 2), _
                              FormatNumber(dr("ImpIva"), 2), _
                              FormatNumber(dr("Importe"), 2), _
                              Format(dr("Fum"), "dd/MM/yyyy HH:mm:ss"), _
                              Trim(dr("id_Usuario")), _
                              ""
                              )
                ' Genera color de renglo

                If Trim(dr("Estatus")).ToString.ToUpper() = "CAPTURA" Then

                    ' CAPTURA rows are gray with dark goldenrod text, while the key columns keep
                    ' gray with black text so the identifiers stand out.
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkGoldenrod
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.Black
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.ForeColor = Color.Black
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.BackColor = Color.LightGray
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.ForeColor = Color.Black

                ElseIf Trim(dr("Estatus")).ToString.ToUpper() = "ACTUALIZAD" Then

                    ' ACTUALIZAD rows are white with the key columns in light green.
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.Black
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.ForeColor = Color.Black
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.Black
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.BackColor = Color.LightGreen
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.ForeColor = Color.Black
                ElseIf Trim(dr("Estatus")).ToString.ToUpper() = "CANCELADO" Then

                    ' CANCELADO rows are red with white text. A status other than these three
                    ' keeps the grid's default style.
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.Black

                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColTipoMovimiento").Style.ForeColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColSucursalOri").Style.ForeColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColMovimiento").Style.ForeColor = Color.White
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.BackColor = Color.Red
                    Grid.Rows(Grid.Rows.Count - 1).Cells("ColFolioAlmacen").Style.ForeColor = Color.White

                End If

                ' Applies to every row after the status branch, so these colors replace whatever
                ' ColEstatus colors the branch set.
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.BackColor = Color.White
                Grid.Rows(Grid.Rows.Count - 1).Cells("ColEstatus").Style.ForeColor = Color.DarkBlue

                iCont = iCont + 1

                ' Raising Maximum before Value keeps Value within range: after the third row
                ' Maximum is 3 and Value is 3, so the bar stays full while rows arrive.
                Barra.Maximum = Barra.Value + 1
                Barra.Value = Barra.Value + 1
            End While
        End If

        Me.Cursor = Cursors.Default

        ' The caption shows the number of rows read, 0 when the query returned nothing.
        Me.Text = My.Application.Info.ProductName & " (" & iCont & ") Documentos Encontrados "

        Call dr.Close()
        dr = Nothing
        Exit Sub

' Any error, including a failed ExecuteReader that leaves dr as Nothing, lands here; the cursor is
' restored and the reader closed if it exists before the message is shown.
L0:
        Me.Cursor = Cursors.Default
        If dr IsNot Nothing Then dr.Close()
        dr = Nothing
        MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGrid )")
    End Sub

    Private Sub BtnExportarAExcel_Click(sender As Object, e As EventArgs) Handles BtnExportarAExcel.Click
        ' The export runs only after the user answers yes, and it sends whatever Grid currently
        ' shows.
        If MsgBox("Deseas exportar la informacion mostrada en el Grid a Microsoft Excel", MsgBoxStyle.Question + vbYesNo, "Exportar a Excel") = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Exporta_a_Excel(Grid)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSalir.Click

        ' Clears capture fields and detail tables before the form closes.
        Reset()
        Me.Close()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

        ' Both mode values are set before ActivaControles, which branches on them; Reset runs
        ' after ActivaControles, so it clears values but leaves the enabled state just chosen.
        iTipoOpc = 1
        AccionMovtosInv = 1 '2005/06/18

        DesActivaAcciones()
        ActivaOpciones()
        ActivaControles()
        Reset()
        ResetTABS()
        Me.Text = My.Application.Info.ProductName & " ( Nuevo DOCUMENTO )"
        cboOrigen.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click

        ' An empty grid has no movement to load, so the button does nothing beyond the message.
        If Grid.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", MsgBoxStyle.Information, "Celda Invalida")
            Exit Sub
        End If
        ' The mode is set to modify before the status check, so it stays 2 even when the check
        ' rejects the movement.
        AccionMovtosInv = 2 '2005/06/18

        iTipoOpc = 1
        Reset()
        resetArticulo()

        ' The movement and origin branch come from the row of the current cell, not from any
        ' selection of several rows.
        MovimientoInv = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColMovimiento").Value.ToString()
        Dim Sucursal As String = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColSucursalOri").Value.ToString()

        ' The status is read from the database instead of the grid, so a change made after the
        ' last refresh is still caught. The company comes from the main window's combo.
        EstatusMovimientoInv = DameValorMovtoAlmacen(MdiPrincipal.CboEmpresas.Text.Trim, Sucursal, MovimientoInv, "Estatus")
        ' Only movements still in CAPTURA can be edited. On refusal, Reset has already cleared the
        ' capture fields, but the buttons and controls are left in browse state.
        If UCase(Trim(EstatusMovimientoInv)) <> "CAPTURA" Then

            MsgBox("El Movimiento Seleccionado : " & Trim(MovimientoInv) & " No Presenta un Estatus de Captura, no es Posible Modificarlo", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If

        ' Editing starts only if TraerDatosMovimientoInv finds the movement; otherwise the user is
        ' told to refresh, since the grid may show a movement that no longer exists.
        If TraerDatosMovimientoInv(MovimientoInv) Then

            DesActivaAcciones()
            ActivaOpciones()
            ActivaControles()
            ResetTABS()

            Me.Text = My.Application.Info.ProductName & " ( Modificar Movimiento )"


        Else
            MsgBox("El Movimiento Seleccionado No Se Localizo, Refresca Datos e Intenta de Nuevo", MsgBoxStyle.Critical, "Movimiento no Localizado")
        End If
    End Sub


End Class
