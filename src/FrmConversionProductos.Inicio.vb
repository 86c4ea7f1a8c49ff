' Drives a Windows form for inventory conversion movements (type CONVER), where each detail row
' pairs an outgoing article, quantity and cost with an incoming one. On load it applies profile
' permissions, formats the grids and date pickers, fills the branch, origin and user combos, and
' creates the detail table's columns. Reset and resetArticulo return the header and article fields
' to defaults and empty both detail tables. ActivaControles enables inputs according to
' AccionMovtosInv and iTipoOpc. EstableceSql builds the query text for the consultation grid from
' the filter controls.
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmConversionProductos
    Inherits System.Windows.Forms.Form

    Public WithEvents Label9 As Label
    Public WithEvents Label20 As Label
    Public WithEvents Label1 As Label
    Public WithEvents Label12 As Label
    Private WithEvents BtnBuscarArticuloE As Button
    Public WithEvents Label8 As Label
    Public WithEvents Label10 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label7 As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label16 As Label
    Public WithEvents Label15 As Label

    ''' <summary>
    ''' Columns are looked up by name, so a grid without CantidadS, CantidadE, ColEstatus or ColFum
    ''' makes the lookup return Nothing and the assignment throw.
    ''' </summary>
    Private Sub FormateaGrid()

        GridArti.Columns("CantidadS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridArti.Columns("CantidadE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ColEstatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.Columns("ColFum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Grid.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Builds the nine-column schema used by the detail table. Columns ending in S describe the
    ''' outgoing side and those ending in E the incoming side of one row. It runs once from Load,
    ''' because adding the same column names a second time throws.
    ''' </summary>
    Sub CrearDtDetalleArticulos()

        '*** Creamos la DataTable con la estructura para 
        '*** almacenar los datos de rotacion
        RowTemDetalle = dtDetalleMovtoConverInv.NewRow()
        dtDetalleMovtoConverInv.Columns.Add("RenglonS", GetType(System.Int32))
        dtDetalleMovtoConverInv.Columns.Add("ArticuloS", GetType(System.String))
        dtDetalleMovtoConverInv.Columns.Add("CantidadS", GetType(System.Decimal))
        dtDetalleMovtoConverInv.Columns.Add("CostoS", GetType(System.Double))
        dtDetalleMovtoConverInv.Columns.Add("RenglonE", GetType(System.Int32))
        dtDetalleMovtoConverInv.Columns.Add("ArticuloE", GetType(System.String))
        dtDetalleMovtoConverInv.Columns.Add("CantidadE", GetType(System.Decimal))
        dtDetalleMovtoConverInv.Columns.Add("CostoE", GetType(System.Double))
        dtDetalleMovtoConverInv.Columns.Add("Movimiento", GetType(System.String))
    End Sub
    ''' <summary>
    ''' Clears only the rows of both detail tables and keeps their columns, so
    ''' CrearDtDetalleArticulos does not have to run again. The article fields are cleared last
    ''' through resetArticulo.
    ''' </summary>
    Private Sub Reset()

        DpFecha.Value = Pub_Muestra_Fecha(Date.Today, 0)
        TxtConcepto.Text = ""
        txtEntrada.Text = 0
        TxtTotRenglones.Text = 0
        txtFolio.Text = ""
        txtMovimiento.Text = ""
        iPlazo = 0
        iOpcEx1 = 0
        dtDetalleMovtoConverInv.Rows.Clear()
        dtDetalleMovtoConverTempo.Rows.Clear()
        resetArticulo()
    End Sub
    ''' <summary>
    ''' Both sides go back to quantity 1 and cost 0. The numbers are assigned to Text through
    ''' implicit conversion to strings.
    ''' </summary>
    Sub resetArticulo()

        TxtArticuloS.Text = ""
        CmbCantidadS.Text = 1
        TxtNombreArticuloS.Text = ""
        TxtUnidadVtaS.Text = ""
        txtDivisionS.Text = ""
        txtDeptoS.Text = ""
        txtFamiliaS.Text = ""
        TxtUnidadVtaS.Text = ""
        TxtExistenciaS.Text = ""
        txtCostoS.Text = 0
        TxtArticuloE.Text = ""
        CmbCantidadE.Text = 1
        TxtNombreArticuloE.Text = ""
        TxtUnidadVtaE.Text = ""
        txtDivisionE.Text = ""
        txtDeptoE.Text = ""
        txtFamiliaE.Text = ""
        TxtUnidadVtaE.Text = ""
        TxtExistenciaE.Text = ""
        txtCostoE.Text = 0
    End Sub


    ''' <summary>
    ''' Profile actions are evaluated only for INCLUYENTE profiles. Other profiles keep the buttons'
    ''' current state.
    ''' </summary>
    Private Sub FrmSalidaCustodia_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Todo Perfil INCLUYENTE llama a la funcion para validar las acciones del Perfil del Usuario con el Objeto del formulario
        If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" Then
            EvaluarAcciones(Me.Name, cmdNuevo, cmdModificar, cmdConsultar, cmdEliminar)
        End If

        FormateaGrid()

        'Formatos
        DpFecha.Format = DateTimePickerFormat.Custom
        DpFechaIni.Format = DateTimePickerFormat.Custom
        DpFechaFin.Format = DateTimePickerFormat.Custom
        DpFecha.CustomFormat = "dd/MM/yyyy"
        DpFechaIni.CustomFormat = "dd/MM/yyyy"
        DpFechaFin.CustomFormat = "dd/MM/yyyy"

        ' iOpcCbos stays 0 while the combos are filled and their first selections are made. It
        ' becomes 1 only after all of them are set.
        iOpcCbos = 0
        'Llena Cbo de Sucursal
        pubRellenarCboSucursalesTrapasos(CboSucursal, Glb_Id_Empresa, Glb_GrupoUsuario, 1, False, "")

        pubRellenarCboSucursales(cboOrigen, False)

        'Cargar Usuarios
        CargaUsuarios(CboUsuarios, True, "usuario")
        ' The selection happens only when the combo has items, and it picks the entry whose value
        ' is 0.
        If CboUsuarios.Items.Count > 0 Then
            CboUsuarios.SelectedValue = 0
        End If

        CboEstatusConsulta.SelectedIndex = 0

        If cboOrigen.Items.Count > 0 Then
            cboOrigen.SelectedIndex = 0
        End If
        iOpcCbos = 1

        CrearDtDetalleArticulos()


    End Sub

    Private Sub FrmEntradaCustodia_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Any error in a resize step is ignored and the remaining steps still run. For example, a
        ' form height of 600 with a FrameAcciones height of 60 gives SSTab 600-60-40 = 500.
        On Error Resume Next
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


    ''' <summary>
    ''' FrameVenta is enabled for every action. Values of AccionMovtosInv other than 1, 2 and 5
    ''' leave the other inputs as they were.
    ''' </summary>
    Private Sub ActivaControles()
        FrameVenta.Enabled = True
        If AccionMovtosInv = 1 Then 'Buscando una factura antes de Aceptar

            FrameArticulos.Enabled = False 'DesActivaArticulos
            cboOrigen.Enabled = True
        ElseIf AccionMovtosInv = 2 Then 'Nuevo


            ' Within Nuevo, only iTipoOpc = 1 opens the date, concept and article frame. Any other
            ' value keeps them locked.
            If iTipoOpc = 1 Then
                DpFecha.Enabled = True
                TxtConcepto.Enabled = True
                cboOrigen.Enabled = False
                FrameArticulos.Enabled = True 'activa Articulos

            Else
                DpFecha.Enabled = False
                TxtConcepto.Enabled = False
                cboOrigen.Enabled = False
                FrameArticulos.Enabled = False
            End If

        ElseIf AccionMovtosInv = 5 Then 'Modificando

            DpFecha.Enabled = False
            TxtConcepto.Enabled = False
            cboOrigen.Enabled = False
            FrameArticulos.Enabled = False
        End If

    End Sub
    Private Sub DesActivaControles()
        FrameArticulos.Enabled = False 'Se activa con la opcion de prestamo
        FrameVenta.Enabled = False

    End Sub


    Private Sub CmdRefrescar_Click(sender As Object, e As EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub

    ''' <summary>
    ''' Joins two SELECTs with UNION ALL. The first returns every CAPTURA movement of the company
    ''' for the branch text in CboSucursal, with no date, status or movement filter. The second
    ''' returns the non-CAPTURA movements that pass the filters below. The two parts never overlap,
    ''' because one requires CAPTURA and the other excludes it.
    ''' </summary>
    Private Function EstableceSql() As String

        Dim lsSQL As String = ""

        lsSQL = " Select * from ("

        lsSQL &= " Select M.Movimiento,M.id_sucursal , M.Tipo as TipoMovimiento,M.Folio , M.estatus,"
        lsSQL &= " M.fecha, coalesce(M.coment1,'') as Concepto,"
        ' Each subquery totals the detail rows of the movement. Coalesce turns the total into 0
        ' when the movement has no detail rows.
        lsSQL &= " coalesce((Select sum (D.Salida) From MovtosInventdet d Where d.movimiento= M.movimiento),0) as CantidadSalida,"
        lsSQL &= " coalesce((Select sum (D.Entrada) From MovtosInventdet d Where d.movimiento= M.movimiento),0) as CantidadEntrada,"
        lsSQL &= " M.fum, M.id_usuario"

        lsSQL &= " From  MovtosInvent  M "
        lsSQL &= " Where   M.Tipo ='CONVER'  "
        lsSQL &= "  and M.Id_Empresa ='" & Glb_Id_Empresa.Trim & "' and M.Id_Sucursal ='" & Trim(CboSucursal.Text).Replace("'", "''") & "'"
        lsSQL &= "  and M.estatus ='CAPTURA' "
        lsSQL &= "  union all "

        lsSQL &= " Select M.Movimiento,M.id_sucursal , M.Tipo as TipoMovimiento,M.Folio , M.estatus,"
        lsSQL &= " M.fecha, coalesce(M.coment1,'') as Concepto,"
        lsSQL &= " coalesce((Select sum (D.Salida) From MovtosInventdet d Where d.movimiento= M.movimiento),0) as CantidadSalida,"
        lsSQL &= " coalesce((Select sum (D.Entrada) From MovtosInventdet d Where d.movimiento= M.movimiento),0) as CantidadEntrada,"
        lsSQL &= " M.fum, M.id_usuario"

        lsSQL &= " From  MovtosInvent  M "
        lsSQL &= " Where   M.Tipo ='CONVER' and M.estatus <> 'CAPTURA' "
        lsSQL &= "  and M.Id_Empresa ='" & Glb_Id_Empresa.Trim & "' "

        ' A typed movement number replaces the branch filter. A branch value of 0 means all
        ' branches, so no branch condition is added.
        If txtMovimientoConsulta.Text.Trim.Length > 0 Then
            lsSQL &= " And M.Movimiento= '" & txtMovimientoConsulta.Text.Trim.Replace("'", "''") & "'"
        Else
            If CboSucursal.SelectedValue <> 0 Then '0 Todas las tiendas
                lsSQL &= " And M.Id_sucursal   = '" & CboSucursal.Text.Trim.Replace("'", "''") & "'"
            End If

        End If
        ' Both date bounds are inclusive and apply only to the second SELECT.
        lsSQL &= " And M.Fecha >= '" & Pub_FechayHora_Str(DpFechaIni.Value, 1) & "'"
        lsSQL &= " And M.Fecha <= '" & Pub_FechayHora_Str(DpFechaFin.Value, 2) & "'"
        If CboEstatusConsulta.Text.Trim.ToUpper <> "TODOS" And CboEstatusConsulta.Text.Trim.ToUpper <> "TODAS" Then
            lsSQL &= " And M.Estatus = '" & CboEstatusConsulta.Text.Trim.Replace("'", "''") & "'"
        End If

        ' The union is wrapped as derived table X so that the ORDER BY sorts the combined rows. A
        ' derived table needs an alias.
        lsSQL &= " ) X"

        lsSQL &= " Order By Fecha ,TipoMovimiento Asc "

        Return lsSQL
    End Function

End Class
