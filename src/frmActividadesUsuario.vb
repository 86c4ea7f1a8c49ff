''' <summary>
''' Shows a user's tasks (TipoActividad 'TAREA') in two grids built from CrmActividades:
''' GridActividades lists tasks assigned to the person in CboResponsable, and GridEncargos lists
''' tasks that person requested. Each fill reads the filter controls into SQL text from
''' EstableceSqlActividades or EstableceSqlEncargos. It then streams the rows through a
''' SqlDataReader on the shared Conexiones.Glb_cnnServer connection and colours each row by status.
''' A click in an action column changes the task's status inside a transaction and repaints only
''' that row. A click in a comment column opens FrmComentariosActividadCRM and rewrites the row's
''' comment counters afterwards. RellenaGridEncargos writes the title from both counters, so it must
''' run after RellenaGridActividades to show current totals.
''' </summary>
Public Class frmActividadesUsuario
    ''' <summary>
    ''' Set by the caller before the form is shown; only the value 1 makes Load fill the activities
    ''' grid at once.
    ''' </summary>
    Public iOpcExterna As Integer
    ''' <summary>
    ''' Trimmed id text of the row being acted on, taken from the grid's current cell row by
    ''' FinalizarCaso and ActividadRealizada.
    ''' </summary>
    Private id_Actividad As String
    ''' <summary>
    ''' Holds the status that DameEstatusActividadCRM returns for the selected id before any change;
    ''' it is only used to refuse changes to CANCELADO or FINALIZADO tasks.
    ''' </summary>
    Private NuevoEstatus As String
    ''' <summary>
    ''' Rows loaded by the last activities fill; RellenaGridEncargos reads it for the window title,
    ''' so its value there is whatever the previous RellenaGridActividades left.
    ''' </summary>
    Private ContadorActividades As Integer
    Private ContadorEncargos As Integer
    ''' <summary>
    ''' Scratch values shared by both fill routines, reset before each fill and overwritten on every
    ''' row read.
    ''' </summary>
    Private Asignado As String
    Private Solicitante As String
    Private ImagenOrigen As Image
    Private Texto As String
    Private Comentar As String
    ''' <summary>
    ''' Centres columns 0 to 6, 8 and 11 of both grids and sets one small font on their cells; the
    ''' indexes must exist in the designer columns, or the call throws during Load.
    ''' </summary>
    Private Sub FormateaGrid()
        '-------------------------      
        GridActividades.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridActividades.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridActividades.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridActividades.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridActividades.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridActividades.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridActividades.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridActividades.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridActividades.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridActividades.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)
        '-------------------------
        GridEncargos.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEncargos.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEncargos.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEncargos.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEncargos.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEncargos.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEncargos.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEncargos.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEncargos.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        GridEncargos.DefaultCellStyle.Font = New Font("Arial", 8.25, FontStyle.Regular)

    End Sub
    ''' <summary>
    ''' Builds the SELECT for tasks assigned to someone, joined to CrmCasos, so a task whose
    ''' FolioCaso has no case row never appears. Com counts all detail rows of the task. CL and CNL
    ''' count LEIDO and PENDIENTE detail rows written by someone other than the task's creator. They
    ''' count them only when AsignadoA is the creator's own Gob_Usuarios id, so a task created by
    ''' one user and assigned to another gets 0 in both.
    ''' </summary>
    Private Function EstableceSqlActividades(Optional ByVal FolioCaso As String = "") As String
        Dim mSql As String
        mSql = ""
        mSql = mSql + "  Select id_Actividad,"
        mSql = mSql + " A.FolioCaso,FechaActividad,"
        mSql = mSql + " DescripcionActividad,"
        mSql = mSql + " PrioridadActividad,ChecarVence,"
        mSql = mSql + " FechaVenceActividad,A.Estatus,A.Fum,     "
        ' Count(*) is never NULL, so the Coalesce leaves the number as is and a task with no
        ' detail rows yields 0.
        mSql = mSql + " (Select Coalesce (Count(*),0) Nombre From CrmActividadesDet Where A.id_Actividad = id_Actividad) As Com,               "
        mSql = mSql + " (Select Coalesce(Count(*),0) Nombre From CrmActividadesDet Where A.id_Actividad = id_Actividad "
        mSql = mSql + " And Estatus = 'LEIDO' And A.id_Usuario <> id_usuario And A.AsignadoA = "
        mSql = mSql + " (Select id From Gob_Usuarios Where usuario = A.id_Usuario)) As CL,         "
        mSql = mSql + " (Select Coalesce(Count(*),0) Nombre From CrmActividadesDet Where A.id_Actividad = id_Actividad                                                         "
        mSql = mSql + " And Estatus = 'PENDIENTE' And A.id_Usuario <> id_usuario "
        mSql = mSql + " And A.AsignadoA = (Select id From Gob_Usuarios Where Usuario = A.id_Usuario)) As CNL,    "
        mSql = mSql + " (Select Nombre From Gob_Usuarios Where A.AsignadoA = id) As Responsable,                                          "
        mSql = mSql + " (Select Nombre From Gob_Usuarios Where A.id_usuario = Usuario) As Solicitante                                     "
        mSql = mSql + " From CrmActividades A, CrmCasos As Casos       "
        ' Rows with id_Actividad '0' are always excluded, whichever branch below runs.
        mSql = mSql + " Where id_Actividad <> '0'                      "
        mSql = mSql + " And Casos.FolioCaso = A.FolioCaso"
        ' A FolioCaso argument replaces every on-screen filter with a single case match. The fill
        ' routines call without it, so the Else branch is what this form uses.
        If Trim(FolioCaso) <> "" Then
            mSql = mSql + " And A.FolioCaso = '" + Replace(Trim(FolioCaso), "'", "''") + "'"
        Else
            If chkPorFechas.Checked = True Then
                ' Both ends are inclusive and compared as yyyy/MM/dd text; the range applies only
                ' while chkPorFechas is ticked.
                mSql = mSql + " And A.FechaActividad >= '" + Format$(DpFechaIni.Value, "yyyy/MM/dd") + "'"
                mSql = mSql + " And A.FechaActividad <= '" + Format$(DpFechaFin.Value, "yyyy/MM/dd") + "'"
            End If
            If Trim(TxtFiltro.Text) <> "" Then
                ' Contains-match on the description; doubled single quotes keep a typed apostrophe
                ' inside the string literal.
                mSql = mSql + " AND  A.DescripcionActividad  Like ('%" + Replace(Trim(TxtFiltro.Text), "'", "''") + "%') "
            End If
            ' Status is fixed to ACTIVO and REALIZADO here, so CboEstatusConsulta has no effect on
            ' this grid.
            mSql = mSql + " And A.TipoActividad ='TAREA' "
            mSql = mSql + " And A.Estatus in ('ACTIVO','REALIZADO')"
            '---------------------------
            If CboResponsable.Text.Trim.Length > 0 Then
                ' The selected user's id is added as a bare number against AsignadoA. An empty
                ' combo text adds no user condition, and the list then covers every assignee.
                mSql = mSql + " And A.AsignadoA = " + Trim(CboResponsable.SelectedValue)
            End If
            '----------------------------
            If Trim(CboPrioridadConsulta.Text) <> "" And Trim(CboPrioridadConsulta.Text) <> "TODOS" And Trim(CboPrioridadConsulta.Text) <> "TODAS" Then
                mSql = mSql + " And A.PrioridadActividad = '" + Trim(CboPrioridadConsulta.Text) + "'"
            End If
        End If
        ' Newest activity date first, which is also the order the grid rows are added in.
        mSql = mSql + " Order By A.FechaActividad Desc "
        EstableceSqlActividades = mSql
    End Function
    ''' <summary>
    ''' Same shape as EstableceSqlActividades but also returns id_Usuario and AsignadoA, and filters
    ''' on the requester instead of the assignee. CL and CNL count LEIDO and PENDIENTE detail rows
    ''' from anyone other than the creator, without the self-assignment condition used for
    ''' activities.
    ''' </summary>
    Private Function EstableceSqlEncargos(Optional ByVal FolioCaso As String = "") As String
        Dim mSql As String
        mSql = ""
        mSql = mSql + " Select id_Actividad,A.FolioCaso,FechaActividad,"
        mSql = mSql + " DescripcionActividad,PrioridadActividad,"
        mSql = mSql + " ChecarVence,FechaVenceActividad,A.Estatus, A.fum,A.id_Usuario, A.AsignadoA,  "
        mSql = mSql + " (Select Coalesce(Count(*),0) Nombre From CrmActividadesDet Where A.id_Actividad = id_Actividad) As Com,    "
        mSql = mSql + " (Select Coalesce(Count(*),0) Nombre From CrmActividadesDet Where A.id_Actividad = id_Actividad And Estatus = 'LEIDO' And A.id_Usuario <> id_Usuario) As CL,             "
        mSql = mSql + " (Select Coalesce(Count(*),0) Nombre From CrmActividadesDet Where A.id_Actividad = id_Actividad             And Estatus = 'PENDIENTE' And A.id_Usuario <> id_Usuario) As CNL,        "
        mSql = mSql + " (Select Nombre From Gob_Usuarios Where A.id_usuario = Usuario) As Solicitante,    "
        mSql = mSql + " (Select Nombre From Gob_Usuarios Where A.AsignadoA = id) As Responsable           "
        mSql = mSql + " From CrmActividades A, CrmCasos As Casos       "
        mSql = mSql + " Where id_Actividad <> '0'     "
        mSql = mSql + " And Casos.FolioCaso = A.FolioCaso              "
        If Trim(FolioCaso) <> "" Then
            mSql = mSql + " And A.FolioCaso = '" + Replace(Trim(FolioCaso), "'", "''") + "'"
        Else
            If chkPorFechas.Checked = True Then
                mSql = mSql + " And A.FechaActividad >= '" + Format$(DpFechaIni.Value, "yyyy/MM/dd") + "'          "
                mSql = mSql + " And A.FechaActividad <= '" + Format$(DpFechaFin.Value, "yyyy/MM/dd") + "'          "
            End If
            If Trim(TxtFiltro.Text) <> "" Then
                mSql = mSql + " And  "
                mSql = mSql + " A.DescripcionActividad  Like '%" + Replace(Trim(TxtFiltro.Text), "'", "''") + "%'"
            End If
            mSql = mSql + " And A.TipoActividad ='TAREA' "
            If Trim(CboEstatusConsulta.Text) <> "" And CboEstatusConsulta.Text <> "TODOS" And CboEstatusConsulta.Text <> "TODAS" Then
                mSql = mSql + " And A.Estatus IN ('ACTIVO','REALIZADO')"
            End If
            If CboResponsable.Text.Trim.Length > 0 Then
                ' The combo holds a Gob_Usuarios id, while id_Usuario stores the Usuario login, so
                ' the subquery maps id to login before comparing.
                mSql = mSql + " And A.id_Usuario = (Select Usuario From Gob_Usuarios Where Id = " + Trim(CboResponsable.SelectedValue) + ")"
            End If
            If Trim(CboPrioridadConsulta.Text) <> "" And Trim(CboPrioridadConsulta.Text) <> "TODOS" And Trim(CboPrioridadConsulta.Text) <> "TODAS" Then
                mSql = mSql + " And A.PrioridadActividad = '" + Trim(CboPrioridadConsulta.Text) + "'"
            End If
        End If
        mSql = mSql + " Order By A.FechaActividad Desc    "
        EstableceSqlEncargos = mSql
    End Function
    ''' <summary>
    ''' Activities are filled first so ContadorActividades is current when RellenaGridEncargos
    ''' writes the title.
    ''' </summary>
    Private Sub CmdRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRefrescar.Click
        RellenaGridActividades()
        RellenaGridEncargos()
    End Sub
    ''' <summary>
    ''' Reloads GridActividades from EstableceSqlActividades; any runtime error jumps to L7, which
    ''' closes the reader and reports it.
    ''' </summary>
    Private Sub RellenaGridActividades()
        On Error GoTo L7
        Dim Sql As String
        Dim Tabla As SqlClient.SqlDataReader
        Dim sCmd As SqlClient.SqlCommand
        '------------------------------------
        Sql = EstableceSqlActividades()
        '-----------------------------------
        Cursor = Cursors.WaitCursor
        ' Runs on the shared global connection, which must already be open. The reader is closed
        ' on both exit paths because SqlClient allows one open reader per connection by default.
        sCmd = New SqlClient.SqlCommand(Sql, Conexiones.Glb_cnnServer)
        Tabla = sCmd.ExecuteReader
        ContadorActividades = 0
        Barra.Value = 0
        '------------------------------------
        GridActividades.Rows.Clear()
        Asignado = ""
        Solicitante = ""
        Texto = ""
        Comentar = ""

        If Tabla.HasRows Then
            Do While Tabla.Read = True
                '-----------------------------------
                If IsDBNull(Tabla.Item("Responsable")) = True Then
                    Asignado = "SIN ASIGNAR"
                Else
                    Asignado = Trim(Tabla.Item("Responsable"))
                End If
                '-----------------------------------
                If IsDBNull(Tabla.Item("Solicitante")) = True Then
                    Solicitante = "SIN SOLICITANTE"
                Else
                    Solicitante = Trim(Tabla.Item("Solicitante"))
                End If
                '--------------------------------
                If Trim(Tabla.Item("Estatus")) = "ACTIVO" Or Trim(Tabla.Item("Estatus")) = "REALIZADO" Then
                    Texto = "REALIZADA"
                    Comentar = "Com"
                Else
                    Texto = ""
                    Comentar = ""
                End If
                '----------------------------------------------------
                GridActividades.Rows.Add(
                    Trim(Tabla.Item("Id_Actividad")),
                    Trim(Texto),
                    Trim(Comentar),
                    Trim(Tabla.Item("Com")),
                    Trim(Tabla.Item("CL")),
                    Trim(Tabla.Item("CNL")),
                    Trim(Tabla.Item("PrioridadActividad")),
                    Format(Tabla.Item("FechaActividad"), "dd/MM/yyyy"),
                    Trim(Tabla.Item("DescripcionActividad")),
                    Trim(Tabla.Item("Estatus")),
                    Trim(Tabla.Item("ChecarVence")),
                    Format(Tabla.Item("FechaVenceActividad"), "dd/MM/yyyy"),
                    Trim(Solicitante),
                    Trim(Asignado),
                    Format(Tabla.Item("fum"), "dd/MM/yyyy HH:mm:ss"))
                '--------------------
                'Estatus
                Select Case Trim(UCase(Tabla.Item("Estatus")))
                    ' Rows.Count - 1 is the row just added; status text is upper-cased and trimmed
                    ' before matching, and unknown statuses fall to white.
                    Case "CANCELADO"
                        GridActividades.Rows(GridActividades.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightPink
                    Case "ACTIVO"
                        GridActividades.Rows(GridActividades.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LimeGreen
                    Case "DETENIDO"
                        GridActividades.Rows(GridActividades.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Yellow
                    Case "RECHAZADO"
                        GridActividades.Rows(GridActividades.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                    Case "REALIZADO"
                        GridActividades.Rows(GridActividades.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Teal
                    Case "FINALIZADO"
                        GridActividades.Rows(GridActividades.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                    Case Else
                        GridActividades.Rows(GridActividades.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                End Select
                ' Any unread comment, for example CNL = 2, highlights only the CNL cell (column 5)
                ' on top of the row colour.
                If Tabla.Item("CNL") >= 1 Then
                    GridActividades.Rows(GridActividades.Rows.Count - 1).Cells(5).Style.BackColor = Color.Violet
                End If

                '------------
                ContadorActividades = ContadorActividades + 1
            Loop
        End If
        ' Success path: restores the cursor and closes the reader; the progress bar stays at 0.
        Cursor = Cursors.Default
        Tabla.Close()
        Tabla = Nothing
        Exit Sub
' Error path: the reader is closed only if ExecuteReader got as far as creating it, and the bar is
' set full before the message.
L7:
        If Tabla IsNot Nothing Then Tabla.Close()
        Tabla = Nothing
        Cursor = Cursors.Default
        Barra.Value = Barra.Maximum
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridActividades )")
    End Sub
    ''' <summary>
    ''' Same flow as RellenaGridActividades but fed by EstableceSqlEncargos and filling
    ''' GridEncargos; it also writes the window title on success.
    ''' </summary>
    Private Sub RellenaGridEncargos()
        On Error GoTo L7
        Dim Sql As String
        Dim Tabla As SqlClient.SqlDataReader
        Dim sCmd As SqlClient.SqlCommand
        '------------------------------------
        Sql = EstableceSqlEncargos()
        '-----------------------------------
        Cursor = Cursors.WaitCursor
        sCmd = New SqlClient.SqlCommand(Sql, Conexiones.Glb_cnnServer)
        Tabla = sCmd.ExecuteReader
        ContadorEncargos = 0
        Barra.Value = 0
        ' As with activities, rows are cleared only after the query has run.
        GridEncargos.Rows.Clear()
        Asignado = ""
        Solicitante = ""
        Texto = ""
        Comentar = ""
        If Tabla.HasRows Then
            Do While Tabla.Read = True
                '-----------------------------------
                If IsDBNull(Tabla.Item("Responsable")) = True Then
                    Asignado = "SIN ASIGNAR"
                Else
                    Asignado = Trim(Tabla.Item("Responsable"))
                End If
                '-----------------------------------
                If IsDBNull(Tabla.Item("Solicitante")) = True Then
                    Solicitante = "SIN SOLICITANTE"
                Else
                    Solicitante = Trim(Tabla.Item("Solicitante"))
                End If
                '--------------------------------
                If Trim(Tabla.Item("Estatus")) = "ACTIVO" Or Trim(Tabla.Item("Estatus")) = "REALIZADO" Then
                    ' Requested tasks offer FINALIZAR as the action, where assigned tasks offer
                    ' REALIZADA.
                    Texto = "FINALIZAR"
                    Comentar = "Com"
                Else
                    Texto = ""
                    Comentar = ""
                End If
                '----------------------------------------------------
                GridEncargos.Rows.Add(
                    Trim(Tabla.Item("Id_Actividad")),
                    Trim(Texto),
                    Trim(Comentar),
                    Trim(Tabla.Item("Com")),
                    Trim(Tabla.Item("CL")),
                    Trim(Tabla.Item("CNL")),
                    Trim(Tabla.Item("PrioridadActividad")),
                    Format(Tabla.Item("FechaActividad"), "dd/MM/yyyy"),
                    Trim(Tabla.Item("DescripcionActividad")),
                    Trim(Tabla.Item("Estatus")),
                    Trim(Tabla.Item("ChecarVence")),
                    Format(Tabla.Item("FechaVenceActividad"), "dd/MM/yyyy"),
                    Trim(Solicitante),
                    Trim(Asignado),
                    Format(Tabla.Item("fum"), "dd/MM/yyyy HH:mm:ss"))
                '--------------------
                'Estatus
                Select Case Trim(UCase(Tabla.Item("Estatus")))
                    Case "CANCELADO"
                        GridEncargos.Rows(GridEncargos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightPink
                    Case "ACTIVO"
                        GridEncargos.Rows(GridEncargos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LimeGreen
                    Case "DETENIDO"
                        GridEncargos.Rows(GridEncargos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Yellow
                    Case "RECHAZADO"
                        GridEncargos.Rows(GridEncargos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Red
                    Case "REALIZADO"
                        GridEncargos.Rows(GridEncargos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.Teal
                    Case "FINALIZADO"
                        GridEncargos.Rows(GridEncargos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                    Case Else
                        GridEncargos.Rows(GridEncargos.Rows.Count - 1).DefaultCellStyle.BackColor = Color.White
                End Select
                ' Highlights the CNL cell (column 5) when the requester has at least one pending
                ' comment from someone else.
                If Tabla.Item("CNL") >= 1 Then
                    GridEncargos.Rows(GridEncargos.Rows.Count - 1).Cells(5).Style.BackColor = Color.Violet
                End If

                '------------
                ContadorEncargos = ContadorEncargos + 1
            Loop
        End If
        ' With 5 activities and 3 requests loaded the title reads "<ProductName> (5) Actividades y
        ' ( 3) Encontradas ". The error path leaves the title unchanged.
        Me.Text = My.Application.Info.ProductName & " (" & ContadorActividades & ") Actividades y ( " & Trim(ContadorEncargos) & ") Encontradas "
        Cursor = Cursors.Default
        Tabla.Close()
        Tabla = Nothing
        Exit Sub
L7:
        If Tabla IsNot Nothing Then Tabla.Close()
        Tabla = Nothing
        Cursor = Cursors.Default
        Barra.Value = Barra.Maximum
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error ( RellenaGridEncargos )")
    End Sub
    ''' <summary>
    ''' Sets Enterado to 0 for one task. An id that matches no row updates nothing and raises no
    ''' error, and a failing command is shown in a message box instead of thrown.
    ''' </summary>
    Public Sub ActualizaTareaEnterado(ByVal iId_Actividad As Integer)
        On Error GoTo L0
        ' No Haremos Mayores validaciones de pues si no Existe No hace el Update
        Dim mSql As String
        Dim sCmd As SqlClient.SqlCommand
        '----------------------------------
        mSql = ""
        mSql = mSql + " Update CrmActividades     "
        mSql = mSql + " Set Enterado = 0 "
        mSql = mSql & " Where Id_Actividad= " & iId_Actividad
        '-----------------------------------------
        sCmd = New SqlClient.SqlCommand(mSql, Conexiones.Glb_cnnServer)
        sCmd.ExecuteNonQuery()
        Exit Sub
L0:     '------------------- 
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "Error (ActualizaTareaEnterado)")
    End Sub
    ''' <summary>
    ''' Order matters: the grids are formatted before any fill, and the user combo is loaded and
    ''' locked before the optional first fill reads it.
    ''' </summary>
    Private Sub frmActividadesUsuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormateaGrid()
        ' The start date defaults to 60 days before today; the end picker keeps its own value.
        DpFechaIni.Value = Format(DateAdd(DateInterval.Day, -60, Date.Today), "")
        '-----------------------------
        CargaEmpleados(CboResponsable, True, "", "")
        ' The current user is preselected only when the combo has at least two items.
        If Trim(CboResponsable.Items.Count) >= 2 Then
            CboResponsable.SelectedValue = Glb_Id_Usuario
        End If
        ' Locked so the lists show only the current user until BtnTodosUsuarios unlocks it.
        CboResponsable.Enabled = False
        '-----------------------------
        CboEstatusConsulta.SelectedIndex = 0
        CboPrioridadConsulta.SelectedIndex = 0
        '-----------------------------------
        If iOpcExterna = 1 Then
            RellenaGridActividades()
        End If
    End Sub
    ''' <summary>
    ''' Splits the tab height between the two grids; errors while resizing are ignored. With SSTab
    ''' 600, FrameConsultas 100 and FrameDivisor 20, each grid gets (600 - 100 - 40 - 20) / 2 = 220.
    ''' </summary>
    Private Sub frmActividadesUsuario_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        SSTab.Height = Me.Height - 40
        GridActividades.Height = (SSTab.Height - FrameConsultas.Height - 40 - FrameDivisor.Height) / 2
        GridEncargos.Height = (SSTab.Height - FrameConsultas.Height - 40 - FrameDivisor.Height) / 2

    End Sub
    ''' <summary>
    ''' Opens the supervisor dialog modally and reads the global Supervisor flag afterwards. Only
    ''' "SI" unlocks the user combo, and clearing its selection lets the next refresh drop the user
    ''' condition from both queries.
    ''' </summary>
    Private Sub BtnTodosUsuarios_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTodosUsuarios.Click
        MsgBox("No Tienes Permiso de Revisar Las Actividades de los Demas Usuarios," & vbCr &
    "Para Consultar Todas Las Actividades, Ingresa la Clave de SuperVisor", vbCritical, "Estatus Incorrecto")
        frmSupervisor.ShowDialog()
        If Supervisor <> "SI" Then
            CboResponsable.Enabled = False
            MsgBox("No Tienes Permiso de Reactivar Casos de Seguimiento del Sistema de CRM) ", vbCritical, "Permiso Denegado")
            Exit Sub
        End If
        CboResponsable.Enabled = True
        CboResponsable.SelectedIndex = -1
    End Sub
    ''' <summary>
    ''' Marks the current GridEncargos row's task FINALIZADO: it checks the stored status, runs the
    ''' change in a transaction, then repaints the row in place without reloading the grid.
    ''' </summary>
    Private Sub FinalizarCaso(ByVal Estatus As String)

        If GridEncargos.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", 64, "Celda Invalida")
            Exit Sub
        End If
        ' Needs a current cell; the id is read from ColIdActEncargo of that row, whatever column
        ' was clicked.
        id_Actividad = Trim(GridEncargos.Rows(GridEncargos.CurrentCell.RowIndex).Cells("ColIdActEncargo").Value.ToString)
        '-------------------------------------
        Fila = GridEncargos.CurrentCell.RowIndex
        Columna = GridEncargos.CurrentCell.ColumnIndex
        '-------------------------------------
        NuevoEstatus = DameEstatusActividadCRM(Trim(id_Actividad))
        '-------------------------------------
        If Trim(NuevoEstatus) = "CANCELADO" Or Trim(NuevoEstatus) = "FINALIZADO" Then
            MsgBox("El id de la Actividad Seleccionada : " + Trim(id_Actividad) + " No Presenta un Estatus de ('ACTIVO','REALIZADO'), no es Posible Modificarla" + vbCr +
            "Para Activar de Nuevo la Actividad, Ingresa la Clave de SuperVisor", vbCritical, "Estatus Incorrecto")
            Exit Sub
        End If
        '-------------------------------------
        Glb_cnnServer.Dispose()
        Dim Tran As SqlClient.SqlTransaction
        ' The transaction is handed to CambiaEstatusActividadCRM. A True result commits after the
        ' confirmation message, and any other result rolls back what was done under it.
        Tran = Glb_cnnServer.BeginTransaction()
        If CambiaEstatusActividadCRM(id_Actividad, "FINALIZADO", Tran) = True Then
            MsgBox("El estatus de la tarea asignada ha sido actualizado a FINALIZADO", vbInformation, "Tarea Finalizada")
            Tran.Commit()
        Else
            Tran.Rollback()
        End If
        'Actualiza la Actividad Seleccionada
        If RefrescaEstatusActividadNew = True Then
            GridEncargos.Rows(Fila).Cells("ColEstatusEncargos").Value = EstatusActividadNew & ""
            ' Blanking the action cell removes the clickable text so the same row cannot be
            ' finalised again without a refresh.
            GridEncargos.Rows(Fila).Cells("ColFinalizarActividad").Value = ""
            '--------------------
            'Estatus
            Select Case Trim(EstatusActividadNew)
                Case "CANCELADO"
                    GridEncargos.Rows(Fila).DefaultCellStyle.BackColor = Color.LightPink
                Case "ACTIVO"
                    GridEncargos.Rows(Fila).DefaultCellStyle.BackColor = Color.LimeGreen
                Case "DETENIDO"
                    GridEncargos.Rows(Fila).DefaultCellStyle.BackColor = Color.Yellow
                Case "RECHAZADO"
                    GridEncargos.Rows(Fila).DefaultCellStyle.BackColor = Color.Red
                Case "FINALIZADO"
                    GridEncargos.Rows(Fila).DefaultCellStyle.BackColor = Color.White
                Case "REALIZADO"
                    GridEncargos.Rows(Fila).DefaultCellStyle.BackColor = Color.Teal

                Case Else
                    GridEncargos.Rows(Fila).DefaultCellStyle.BackColor = Color.White
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Mirror of FinalizarCaso for GridActividades, setting REALIZADO. A task already REALIZADO
    ''' passes the status check and can be set to REALIZADO again.
    ''' </summary>
    Private Sub ActividadRealizada(ByVal Estatus As String)

        If GridActividades.Rows.Count < 1 Then
            MsgBox("Selecciona Una Celda Valida e Intenta de Nuevo La Funcion", 64, "Celda Invalida")
            Exit Sub
        End If
        id_Actividad = Trim(GridActividades.Rows(GridActividades.CurrentCell.RowIndex).Cells("ColIdActividad").Value.ToString)
        '-------------------------------------
        Fila = GridActividades.CurrentCell.RowIndex
        Columna = GridActividades.CurrentCell.ColumnIndex
        '-------------------------------------
        NuevoEstatus = DameEstatusActividadCRM(Trim(id_Actividad))
        '-------------------------------------
        If Trim(NuevoEstatus) = "CANCELADO" Or Trim(NuevoEstatus) = "FINALIZADO" Then
            MsgBox("El id de la Actividad Seleccionada : " + Trim(id_Actividad) + " No Presenta un Estatus de ('ACTIVO','REALIZADO'), no es Posible Modificarla" + vbCr +
                   "Para Activar de Nuevo la Actividad, Ingresa la Clave de SuperVisor", vbCritical, "Estatus Incorrecto")
            Exit Sub
        End If
        '-------------------------------------
        Glb_cnnServer.Dispose()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Glb_cnnServer.BeginTransaction()
        ' Commit happens only after the confirmation box is closed, and only when the change
        ' reports True.
        If CambiaEstatusActividadCRM(id_Actividad, "REALIZADO", Tran) = True Then
            MsgBox("El estatus de la tarea asignada ha sido actualizado a REALIZADO", vbInformation, "Tarea Realizada")
            Tran.Commit()
        Else
            Tran.Rollback()
        End If
        'Actualiza la Actividad Seleccionada
        If RefrescaEstatusActividadNew = True Then
            GridActividades.Rows(Fila).Cells("ColEstatusActividad").Value = EstatusActividadNew & ""
            GridActividades.Rows(Fila).Cells("ColFinalizar").Value = ""
            '--------------------
            'Estatus
            Select Case Trim(EstatusActividadNew)
                Case "CANCELADO"
                    GridActividades.Rows(Fila).DefaultCellStyle.BackColor = Color.LightPink
                Case "ACTIVO"
                    GridActividades.Rows(Fila).DefaultCellStyle.BackColor = Color.LimeGreen
                Case "DETENIDO"
                    GridActividades.Rows(Fila).DefaultCellStyle.BackColor = Color.Yellow
                Case "RECHAZADO"
                    GridActividades.Rows(Fila).DefaultCellStyle.BackColor = Color.Red
                Case "FINALIZADO"
                    GridActividades.Rows(Fila).DefaultCellStyle.BackColor = Color.White
                Case "REALIZADO"
                    GridActividades.Rows(Fila).DefaultCellStyle.BackColor = Color.Teal

                Case Else
                    GridActividades.Rows(Fila).DefaultCellStyle.BackColor = Color.White
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Reads the row id and row index before the RowCount check, then dispatches on the clicked
    ''' column's name. The action column finalises the task; the comment column opens the comment
    ''' dialog for the id.
    ''' </summary>
    Private Sub GridEncargos_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridEncargos.CellContentClick
        idEnc = UCase(Trim(GridEncargos.Rows(GridEncargos.CurrentCell.RowIndex).Cells("ColidActEncargo").Value.ToString))
        Fila = GridEncargos.CurrentCell.RowIndex
        RefrescaEstatusActividadNew = False
        If GridEncargos.RowCount > 0 Then
            If GridEncargos.Columns(e.ColumnIndex).Name = "ColFinalizarActividad" Then
                FinalizarCaso("FINALIZADO")
            End If

            If GridEncargos.Columns(e.ColumnIndex).Name = "ColComentarEncargos" Then
                ' The id must be numeric before the dialog opens; otherwise the user is told to
                ' refresh and nothing else runs.
                If Not IsNumeric(idEnc) Then
                    MsgBox("El Codigo del Encargo es Incorrecto, Refresca los Datos e Intenta de Nuevo la Funcion", vbCritical, "Error ( idActividad Incorrecto )")
                    Exit Sub
                End If
                Dim frmC As New FrmComentariosActividadCRM
                frmC.Text = "Agregar Comentarios al Encargo Con Folio :" & Trim(idEnc)
                frmC.TxtIdActividad.Text = Trim(idEnc)
                ' ShowDialog blocks until the dialog closes, so the counters below are re-read
                ' after any comments were added.
                frmC.ShowDialog()
                ' Updates the three comment cells from ComEncTot, ComEncLeidos and ComEncNOLeidos
                ' as they stand after this call.
                DameDetallesComentariosEncargosCRM(Trim(idEnc))
                GridEncargos.Rows(Fila).Cells("ColComEncargos").Value = ComEncTot & ""
                GridEncargos.Rows(Fila).Cells("ColComEncLeidos").Value = ComEncLeidos & ""
                GridEncargos.Rows(Fila).Cells("ColComEncargosNL").Value = ComEncNOLeidos & ""
                If ComEncNOLeidos >= 1 Then
                    GridEncargos.Rows(Fila).Cells("ColComEncargosNL").Style.BackColor = Color.Violet
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same dispatch as GridEncargos_CellContentClick for the assigned-task grid. After the comment
    ''' dialog it also resets the task's Enterado flag.
    ''' </summary>
    Private Sub GridActividades_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridActividades.CellContentClick
        idAct = UCase(Trim(GridActividades.Rows(GridActividades.CurrentCell.RowIndex).Cells("ColidActividad").Value.ToString))
        Fila = GridActividades.CurrentCell.RowIndex
        RefrescaEstatusActividadNew = False
        If GridActividades.RowCount > 0 Then
            If GridActividades.Columns(e.ColumnIndex).Name = "ColFinalizar" Then
                ActividadRealizada("REALIZADO")
            End If

            If GridActividades.Columns(e.ColumnIndex).Name = "ColComentarActividades" Then
                If Not IsNumeric(idAct) Then
                    MsgBox("El Codigo del Encargo es Incorrecto, Refresca los Datos e Intenta de Nuevo la Funcion", vbCritical, "Error ( idActividad Incorrecto )")
                    Exit Sub
                End If
                Dim frmC As New FrmComentariosActividadCRM
                frmC.Text = "Agregar Comentarios a la Actividad Con Folio :" & Trim(idAct)
                frmC.TxtIdActividad.Text = Trim(idAct)
                frmC.ShowDialog()
                DameDetallesComentariosActividadesCRM(Trim(idAct))
                GridActividades.Rows(Fila).Cells("ColComActividades").Value = ComActTot & ""
                GridActividades.Rows(Fila).Cells("ColComActividadesLeidos").Value = ComActLeidos & ""
                GridActividades.Rows(Fila).Cells("ColComAtividadesNL").Value = ComActNOLeidos & ""
                ' Runs after the counts are rewritten; idAct passed numeric validation above and
                ' is converted to Integer for the update.
                ActualizaTareaEnterado(idAct)
                If ComActNOLeidos >= 1 Then
                    GridActividades.Rows(Fila).Cells("ColComAtividadesNL").Style.BackColor = Color.Violet
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Closes the form; grid contents and filters are not kept.
    ''' </summary>
    Private Sub CmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalir.Click
        Me.Close()
    End Sub
End Class
