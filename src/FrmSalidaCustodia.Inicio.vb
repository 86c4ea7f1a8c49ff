' Drives a form for recording stock movements. On load it formats the grids and date pickers,
' fills the branch, user and status combos, and adds the columns of the detail table. Button
' groups and input frames are switched on or off according to the current action. Panel heights
' follow the window size. The query grid's SQL is built from the filter controls. iOpcCbos is held
' at 0 while the combos are filled and set to 1 once loading ends, and Reset and resetArticulo
' return the header and article inputs to their defaults.
Partial Public Class FrmSalidaCustodia
    Inherits System.Windows.Forms.Form

    Public WithEvents Label9 As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label20 As Label
    Public WithEvents Label1 As Label
    Public WithEvents Label7 As Label

    ''' <summary>
    ''' Columns are looked up by name, so renaming a column in the designer makes this throw at load
    ''' time.
    ''' </summary>
    Private Sub FormateaGrid()
        Grid.Columns("ColRenglones").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridArti.Columns("Cantidad").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Grid.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Columns.Add throws on a name that already exists, so this must run once per form instance.
    ''' Load does that after the combos are filled.
    ''' </summary>
    Sub CrearDtDetalleArticulos()
        RowTemDetalle = dtDetalleMovtosSinInv.NewRow()
        dtDetalleMovtosSinInv.Columns.Add("Renglon", GetType(Integer))
        dtDetalleMovtosSinInv.Columns.Add("Articulo", GetType(String))
        dtDetalleMovtosSinInv.Columns.Add("Descripcion", GetType(String))
        dtDetalleMovtosSinInv.Columns.Add("UnidadOperacion", GetType(String))
        dtDetalleMovtosSinInv.Columns.Add("Cantidad", GetType(Decimal))
        dtDetalleMovtosSinInv.Columns.Add("Movimiento", GetType(String))
    End Sub

    ''' <summary>
    ''' Clears only the rows of both detail tables and keeps their columns, so it is safe after
    ''' CrearDtDetalleArticulos has run. It also zeroes iPlazo and iOpcEx1 and clears the current
    ''' article through resetArticulo.
    ''' </summary>
    Private Sub Reset()
        DpFecha.Value = Pub_Muestra_Fecha(Date.Today, 0)
        TxtConcepto.Text = ""
        TxtTotArticulos.Text = 0
        TxtTotRenglones.Text = 0
        txtFolio.Text = ""
        txtMovimiento.Text = ""
        iPlazo = 0
        iOpcEx1 = 0

        dtDetalleMovtosSinInv.Rows.Clear()
        dtDetalleMovtosSinInvTempo.Rows.Clear()

        resetArticulo()
    End Sub


    Sub resetArticulo()
        TxtCodigoArticulo.Text = ""
        ' The quantity starts at 1 rather than empty, so a newly entered article defaults to one
        ' unit.
        CmbCantidad.Text = 1
        TxtNombreArticulo.Text = ""
        TxtUnidadVta.Text = ""

        txtDivision.Text = ""
        txtDepto.Text = ""
        txtFamilia.Text = ""

        TxtUnidadVta.Text = ""
        TxtExistencia.Text = ""
    End Sub

    Private Sub FrmSalidaCustodia_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormateaGrid()
        ' Held at 0 while the combos below are filled and reset to 1 at the end of Load.
        iOpcCbos = 0

        DpFecha.Format = DateTimePickerFormat.Custom
        DpFechaIni.Format = DateTimePickerFormat.Custom
        DpFechaFin.Format = DateTimePickerFormat.Custom

        DpFecha.CustomFormat = "dd/MM/yyyy"
        DpFechaIni.CustomFormat = "dd/MM/yyyy"
        DpFechaFin.CustomFormat = "dd/MM/yyyy"


        'Sucursales trapaso
        pubRellenarCboSucursalesTrapasos(CboSucursalOriConsultaE, Glb_Id_Empresa, Glb_GrupoUsuario, 1, False, "")

        'Sucursales
        pubRellenarCboSucursales(cboOrigen, Glb_Id_Empresa, {Glb_GrupoUsuario, False})

        'Usuarios
        CargaUsuarios(CboUsuarios, True, "usuario")

        If CboUsuarios.Items.Count > 0 Then
            ' Selects the user entry whose value is 0, if the list holds one.
            CboUsuarios.SelectedValue = 0
        End If


        CboEstatusConsulta.SelectedIndex = 0

        If cboOrigen.Items.Count > 0 Then
            cboOrigen.SelectedIndex = 0
        End If

        iOpcCbos = 1

        CrearDtDetalleArticulos()

    End Sub

    Private Sub FrmEntradaCustodia_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Errors are skipped line by line, so one failed height assignment does not stop the ones
        ' after it.
        On Error Resume Next

        ' Each height is taken from the form's current height. For example, a 600-pixel form with
        ' a 50-pixel FrameAcciones gives SSTab 510. With a 100-pixel FrameConsultas, Grid then
        ' gets 370.
        SSTab.Height = Me.Height - FrameAcciones.Height - 40
        Grid.Height = SSTab.Height - FrameConsultas.Height - 40

        GridArti.Height = SSTab.Height - FrameVenta.Height - FrameArticulos.Height - 30

    End Sub

    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        cmdRefrescar.Enabled = True
        BtnExportarAExcel.Enabled = True
    End Sub

    Private Sub ActivaOpciones()
        CmdAceptar.Enabled = True
        CmdCancela.Enabled = True
    End Sub

    Private Sub DesActivaAcciones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdConsultar.Enabled = False
        cmdEliminar.Enabled = False
        cmdRefrescar.Enabled = False
        BtnExportarAExcel.Enabled = False
    End Sub

    Private Sub DesActivaOpciones()
        CmdAceptar.Enabled = False
        CmdCancela.Enabled = False
    End Sub

    Private Sub ActivaControles()
        FrameVenta.Enabled = True


        ' Action 1 keeps the article frame closed and lets the origin branch be picked. Action 2
        ' opens the header and article inputs only when iTipoOpc is 1. Action 5 locks them. Any
        ' other value enables only FrameVenta.
        If AccionMovtosInv = 1 Then 'si es agregar o nuevo
            FrameArticulos.Enabled = False
            cboOrigen.Enabled = True

        ElseIf AccionMovtosInv = 2 Then 'si es modificar
            If iTipoOpc = 1 Then
                DpFecha.Enabled = True
                TxtConcepto.Enabled = True
                BtnBuscaEntrega.Enabled = True
                btnBuscaRecibe.Enabled = True
                TxtId_Entrega.Enabled = True
                txtId_Recibe.Enabled = True
                cboOrigen.Enabled = False
                FrameArticulos.Enabled = True 'para agregar y modificar los articulos

            Else
                DpFecha.Enabled = False
                TxtConcepto.Enabled = False

                cboOrigen.Enabled = False
                FrameArticulos.Enabled = False 'para agregar y modificar los articulos


            End If

        ElseIf AccionMovtosInv = 5 Then 'Consultar

            DpFecha.Enabled = False
            TxtConcepto.Enabled = False

            cboOrigen.Enabled = False
            FrameArticulos.Enabled = False

        End If
    End Sub

    Private Sub DesActivaControles()
        FrameArticulos.Enabled = False
        FrameVenta.Enabled = False
    End Sub

    Private Sub CmdRefrescar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub

    ''' <summary>
    ''' The outer SELECT wraps the UNION so the final ORDER BY sorts the combined rows by date and
    ''' then by movement type.
    ''' </summary>
    Private Function EstableceSql() As String
        Dim strsql As String

        strsql = " Select * from ("

        strsql = strsql & " Select M.Movimiento,M.id_sucursal , M.Tipo as TipoMovimiento,M.Folio , M.estatus,M.Recibe,M.Entrega ,"
        strsql = strsql & " M.fecha, coalesce(M.concepto,'') as Concepto,  coalesce(M.renglones,0) as Renglones,  coalesce(M.articulos,0) as articulos,M.fum, M.id_usuario"
        strsql = strsql & " From  movtosSinInv  M "
        ' The first branch returns every 'Entrada' row in CAPTURA for the company. The filters
        ' appended after the UNION attach to the second SELECT only, so they do not narrow these
        ' rows.
        strsql = strsql & " Where   M.Tipo ='Entrada'  "
        strsql = strsql & "  and M.Id_Empresa ='" & Glb_Id_Empresa.Trim & "' "
        strsql = strsql & "  and M.estatus ='CAPTURA' "
        strsql = strsql & "  union "
        strsql = strsql & " Select M.Movimiento,M.id_sucursal , M.Tipo as TipoMovimiento,M.Folio , M.estatus,M.Recibe,M.Entrega ,"
        strsql = strsql & " M.fecha, coalesce(M.concepto,'') as Concepto,  coalesce(M.renglones,0) as Renglones,  coalesce(M.articulos,0) as articulos,M.fum, M.id_usuario"
        strsql = strsql & " From  movtosSinInv  M "
        strsql = strsql & " Where   M.Tipo ='Salida'  "
        strsql = strsql & "  and M.Id_Empresa ='" & Glb_Id_Empresa.Trim & "' "


        ' A movement number takes precedence: when one is typed, the branch combo is ignored.
        If txtMovimientoConsulta.Text.Trim.Length > 0 Then
            strsql = strsql & " And M.Movimiento= '" & txtMovimientoConsulta.Text.Trim.Replace("'", "''") & "'"
        ElseIf CboSucursalOriConsultaE.SelectedValue <> 0 Then
            ' The filter compares id_sucursal with the combo's displayed Text, not its
            ' SelectedValue. A SelectedValue of 0 leaves branches unfiltered.
            strsql = strsql & " And M.Id_sucursal   = '" & CboSucursalOriConsultaE.Text.Trim.Replace("'", "''") & "'"
        End If

        ' Modes 1 and 2 of Pub_FechayHora_Str produce the lower and upper date bounds from the two
        ' pickers.
        strsql = strsql & " And M.Fecha >= '" & Pub_FechayHora_Str(DpFechaIni.Value, 1) & "'"
        strsql = strsql & " And M.Fecha <= '" & Pub_FechayHora_Str(DpFechaFin.Value, 2) & "'"

        If CboEstatusConsulta.Text.Trim.ToUpper <> "TODOS" And CboEstatusConsulta.Text.Trim.ToUpper <> "TODAS" Then
            strsql = strsql & " And M.Estatus = '" & CboEstatusConsulta.Text.Trim.Replace("'", "''") & "'"
        End If

        strsql = strsql & " ) X"
        strsql = strsql & " Order By Fecha ,TipoMovimiento Asc "

        Return strsql
    End Function

End Class
