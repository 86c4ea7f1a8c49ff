' Maintains a catalogue of brands stored in the Marcas table, using the shared connection
' Glb_cnnServer. The New, Modify, Consult and Delete buttons set the Shared Accion code (1 to 4).
' Except for New, they also load the selected grid row through TraerDatos, then switch the form
' into an editing state where the toolbar is off and Accept/Cancel are on. cmdAceptar_Click
' dispatches on Accion to Insertar, Modificar or EliminarMarca, returns the form to idle and
' reloads the grid with RellenaGrid. cmdCancela_Click returns to idle and sets Accion to 0.
Imports System.Data.SqlClient
Public Class FrmMarcas
  ''' <summary>
  ''' Id read from the current grid row by Modify, Consult and Delete; being Shared, one value
  ''' serves every instance of the form.
  ''' </summary>
  Private Shared Id_Marca As Integer
  ''' <summary>
  ''' Current mode: 1 new, 2 modify, 3 consult, 4 delete, 0 idle; Accept and Cancel branch on this
  ''' value.
  ''' </summary>
  Private Shared Accion As Integer
  Private Sub FormateaGrid()
    ' An error here, such as a missing column name, is shown in a message box instead of
    ' propagating out of the Load handler.
    On Error GoTo L0
    Grid.Columns("ColIdMarca").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    Grid.Columns("Col_Usuario").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    Grid.Columns("Col_Fum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    Grid.DefaultCellStyle.Font = New Font("Arial", 8.25!, FontStyle.Regular)
    Exit Sub
L0:
    MsgBox(Err.Description, vbCritical, "Error ( FormateaGrid )")
  End Sub
  Private Sub FrmMarcas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    '-------------------------------------------------------------
    '  - Control de Acciones para este Formulario ( 18-Nov-09 )
    If UCase(Trim(Glb_TipoPerfil)) = "INCLUYENTE" Then
      EvaluarAcciones(Me.Name, cmdNuevo, CmdModificar, CmdConsultar, CmdEliminar)
    End If
    FormateaGrid()
  End Sub
  Private Sub FrmMarcas_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
    ' Any exception from these height assignments is ignored; for example form height 600 with
    ' FrameAcciones 80 gives SSTab 480, and with FrameConsultas 100 the grid gets 350.
    On Error Resume Next
    SSTab.Height = Me.Height - FrameAcciones.Height - 40
    Grid.Height = SSTab.Height - FrameConsultas.Height - 30
  End Sub
  ''' <summary>
  ''' This pair and DesActivaOpciones/ActivaOpciones are called together to switch between idle
  ''' (toolbar on, Salir on) and editing (Accept/Cancel on, Salir off, data frame khaki).
  ''' </summary>
  Private Sub ActivaAcciones()
    cmdNuevo.Enabled = True
    CmdModificar.Enabled = True
    CmdConsultar.Enabled = True
    CmdEliminar.Enabled = True
    CmdRefrescar.Enabled = True
  End Sub
  Private Sub ActivaOpciones()
    FrmDatos.BackColor = Color.Khaki
    CmdAceptar.Enabled = True
    CmdCancela.Enabled = True
    CmdSalir.Enabled = False
  End Sub
  Private Sub DesActivaAcciones()
    cmdNuevo.Enabled = False
    CmdModificar.Enabled = False
    CmdConsultar.Enabled = False
    CmdEliminar.Enabled = False
    CmdRefrescar.Enabled = False
  End Sub
  Private Sub DesActivaOpciones()
    FrmDatos.BackColor = Color.LightGray
    CmdAceptar.Enabled = False
    CmdCancela.Enabled = False
    CmdSalir.Enabled = True
  End Sub
  ''' <summary>
  ''' Only the brand name box is toggled; the id box and the check boxes keep their enabled state.
  ''' </summary>
  Private Sub ActivaControles()
    TxtTipoMaquinaria.Enabled = True
  End Sub
  Private Sub DesActivaControles()
    TxtTipoMaquinaria.Enabled = False
  End Sub
  ''' <summary>
  ''' Codes 1 and 2 enable the name box, 3 disables it, and any other value leaves it unchanged.
  ''' </summary>
  Private Sub Activar(ByVal Opcion As Integer)
    Select Case Opcion
      Case 1 ' Nuevo
        Call ActivaControles()
      Case 2 ' Modificar
        Call ActivaControles()
      Case 3 ' Consultar ,No se usa
        Call DesActivaControles()
    End Select
  End Sub
  ''' <summary>
  ''' Reads one brand by id into the id box, name box and six check boxes, returning True only if at
  ''' least one row was read; on an error the message is shown and False is returned.
  ''' </summary>
  Public Function TraerDatos(ByVal ID As Integer) As Boolean
    On Error GoTo L0
    Dim Instruc As String = ""
    Dim Reg As SqlDataReader
    Dim Registros As Integer
    Instruc = ""
    Instruc = Instruc & " select M.Id_Marca,M.Marca, Ver_Articulos, Ver_Herramienta ,Ver_Maquinaria ,Ver_Vehiculos ,Ver_EqComputo,Ver_Mobiliario "
    Instruc = Instruc & " from Marcas M "
    Instruc = Instruc & " Where M.Id_Marca = " & ID
    Dim Comando As New SqlCommand(Instruc, Glb_cnnServer)
    Reg = Comando.ExecuteReader

    TraerDatos = False
    Registros = 0
    ' With no match the fields keep their previous contents, and callers report the id as not
    ' located.
    If Not Reg.HasRows Then
      Reg.Close()
      Exit Function
    End If
    ' Every matching row overwrites the same controls, so the last one read wins, and Registros
    ' counts them for the caption.
    Do While Reg.Read
      Registros = Registros + 1
      Txt_Id.Text = Trim(Reg!Id_Marca)
      TxtTipoMaquinaria.Text = Trim(Reg!Marca)
      chkArticulos.Checked = Reg!Ver_Articulos
      chkHerramienta.Checked = Reg!Ver_Herramienta
      chkMaquinaria.Checked = Reg!Ver_Maquinaria
      chkVehiculos.Checked = Reg!Ver_Vehiculos
      chkEqComputo.Checked = Reg!Ver_EqComputo
      chkMobiliario.Checked = Reg!Ver_Mobiliario
      TraerDatos = True
    Loop
    Reg.Close()
    Reg = Nothing
    Text = My.Application.Info.ProductName & " (" & Registros & ") Marcas Encontradas "
    Exit Function
L0:
    If Reg IsNot Nothing AndAlso Not Reg.IsClosed Then Reg.Close()
    Reg = Nothing
    MsgBox(Err.Description, vbOKOnly, "Error (RellenaGrid)")
  End Function 'TraerDatos
  Private Sub Reset()
    TxtTipoMaquinaria.Text = ""
    Txt_Id.Text = ""
    chkArticulos.Checked = False
    chkHerramienta.Checked = False
    chkMaquinaria.Checked = False
    chkVehiculos.Checked = False
    chkEqComputo.Checked = False
    chkMobiliario.Checked = False
  End Sub
  ''' <summary>
  ''' Reset clears Txt_Id, and Insertar later takes the new id from whatever Txt_Id holds at Accept
  ''' time.
  ''' </summary>
  Private Sub cmdNuevo_Click(sender As System.Object, e As System.EventArgs) Handles cmdNuevo.Click
    Accion = 1
    DesActivaAcciones()
    ActivaOpciones()
    ActivaControles()
    Reset()
    TxtTipoMaquinaria.Focus()
    Me.Text = " ( Nueva Marca de Maquinaria )"
  End Sub
  Private Sub cmdModificar_Click(sender As System.Object, e As System.EventArgs) Handles CmdModificar.Click
    ' The guard only checks that the grid has rows; the id then comes from the ColIdMarca cell of
    ' the current cell's row, its string converted implicitly to Integer (for example "12" becomes
    ' 12).
    If Grid.Rows.Count < 1 Then
      MsgBox("Selecciona una celda valida e intenta de nuevo la funcion", vbInformation, "Celda Invalida")
      Exit Sub
    End If
    Accion = 2
    Id_Marca = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColIdMarca").Value.ToString
    If TraerDatos(Id_Marca) = True Then
      ActivaControles()
      ActivaOpciones()
      DesActivaAcciones()
      Me.Text = " ( Modificar Marca ) "
    Else
      MsgBox("El Id de la marca : " & Trim(Id_Marca) & " no ha sido localizado, refresca los datos", vbCritical, "Marca no Localizado")
    End If
  End Sub
  ''' <summary>
  ''' The record is loaded read-only with the name box disabled, so Accept in mode 3 just returns to
  ''' idle.
  ''' </summary>
  Private Sub cmdConsultar_Click(sender As System.Object, e As System.EventArgs) Handles CmdConsultar.Click
    If Grid.Rows.Count < 1 Then
      MsgBox("Selecciona una celda Valida e Intenta de Nuevo La Funcion", vbInformation, "Celda Invalida")
      Exit Sub
    End If
    Accion = 3
    Id_Marca = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColIdMarca").Value.ToString
    If TraerDatos(Id_Marca) = True Then
      DesActivaControles()
      ActivaOpciones()
      DesActivaAcciones()
      Me.Text = " ( Consultando Marca ) "
    Else
      MsgBox("El Id de la marca : " & Trim(Id_Marca) & " no ha sido localizado, refresca los datos", vbCritical, "Marca no Localizado")
    End If
  End Sub
  ''' <summary>
  ''' Loads the record read-only; the actual deletion waits for Accept, the confirmation box and the
  ''' supervisor check.
  ''' </summary>
  Private Sub cmdEliminar_Click(sender As System.Object, e As System.EventArgs) Handles CmdEliminar.Click
    If Grid.Rows.Count < 1 Then
      MsgBox("Selecciona una celda valida e intenta de nuevo la funcion", vbInformation, "Celda Invalida")
      Exit Sub
    End If
    Accion = 4
    Id_Marca = Grid.Rows(Grid.CurrentCell.RowIndex).Cells("ColIdMarca").Value.ToString
    If TraerDatos(Id_Marca) = True Then
      DesActivaControles()
      ActivaOpciones()
      DesActivaAcciones()
      CmdSalir.Enabled = False
      Me.Text = " ( Eliminar Marca)"
    Else
      MsgBox("El Id de la marca " & Trim(Id_Marca) & " no ha sido Localizado, refresca los datos", vbCritical, "Marca no localizado")
    End If
  End Sub
  Private Sub cmdRefrescar_Click(sender As System.Object, e As System.EventArgs) Handles CmdRefrescar.Click
    Call RellenaGrid()
  End Sub
  ''' <summary>
  ''' Reloads every brand, ordered by id, or only those whose name contains the trimmed filter text
  ''' when the filter is not blank. The user name comes from a correlated subquery on Gob_Usuarios.
  ''' </summary>
  Private Sub RellenaGrid()
    On Error GoTo L0
    Dim Instruc As String = ""
    Dim Reg As SqlDataReader
    Dim Registros As Integer

    Instruc = ""
    Instruc = Instruc & " Select M.Id_Marca,"
    Instruc = Instruc & " M.Marca, Ver_Articulos, Ver_Herramienta ,Ver_Maquinaria ,Ver_Vehiculos ,Ver_EqComputo,Ver_Mobiliario,"
    Instruc = Instruc & " (Select usuario  from Gob_Usuarios N Where N.id= M.Id_Usuario ) Usuario,    "
    Instruc = Instruc & " M.Fum         "
    Instruc = Instruc & " From Marcas M "
    If Trim(TxtFiltro.Text) <> "" Then
      Instruc = Instruc & " Where Marca Like '%' + @Filtro + '%'"
    End If
    Instruc = Instruc & " Order by Id_Marca Asc "
    Dim Comando As New SqlCommand(Instruc, Glb_cnnServer)
    ' The parameter is added in both cases; without the Where clause the query simply does not
    ' reference it.
    Comando.Parameters.AddWithValue("@Filtro", Trim(TxtFiltro.Text))
    Reg = Comando.ExecuteReader

    Registros = 0
    Cursor = Cursors.WaitCursor
    Grid.Rows.Clear()
    If Reg.HasRows Then
      Do While Reg.Read
        ' Values are added by position, so their order must match the grid's column order; Fum is
        ' shown as day/month/year with 24-hour time, and a null user name becomes an empty string.
        Grid.Rows.Add(Reg!Id_Marca, Trim(Reg!Marca), Reg!Ver_Articulos, Reg!Ver_Maquinaria, Reg!Ver_Vehiculos, Reg!Ver_Herramienta, _
                      Reg!Ver_EqComputo, Reg!Ver_Mobiliario, Format(Reg!Fum, "dd/MM/yyyy HH:mm:ss"), IIf(Reg!Usuario Is DBNull.Value, "", Trim(Reg!Usuario.ToString)))
        Registros = Registros + 1
      Loop
    End If
    Cursor = Cursors.Default
    Me.Text = My.Application.Info.ProductName & " (" & Registros & ") Registros Encontrados "
    Reg.Close()
    Reg = Nothing
    Exit Sub
L0:
    ' Restores the cursor and closes a reader left open by the failure before reporting it.
    Cursor = Cursors.Default
    If Reg IsNot Nothing AndAlso Not Reg.IsClosed Then Reg.Close()
    MsgBox(Err.Description, vbOKOnly, "Error ( RellenaGrid )")
  End Sub
  ''' <summary>
  ''' Inserts the brand with each check box written as 1 or 0, Estatus fixed at 1 and fum as the
  ''' current local date and time. It returns True on success; on failure it shows the error and
  ''' returns False, which leaves the form in editing mode because Accept only resets on True.
  ''' </summary>
  Public Function Insertar() As Boolean
    On Error GoTo L0
    Dim Instruc As String = ""
    Instruc = ""
    Instruc = Instruc & " Insert Into Marcas ("
    Instruc = Instruc & " Id_Marca, Id_Empresa, Marca,     "
    Instruc = Instruc & " Ver_Articulos   , "
    Instruc = Instruc & " Ver_Herramienta ,"
    Instruc = Instruc & " Ver_Maquinaria  ,"
    Instruc = Instruc & " Ver_Vehiculos   ,"
    Instruc = Instruc & " Ver_EqComputo   ,"
    Instruc = Instruc & " Ver_Mobiliario  ,"
    Instruc = Instruc & " Estatus  ,"
    Instruc = Instruc & " fum             ,"
    Instruc = Instruc & " id_usuario      )"
    Instruc = Instruc & " Values ( "
    Instruc = Instruc & "@Id_Marca, @Id_Empresa, "
    Instruc = Instruc & "@Marca,"
    Instruc = Instruc & IIf(chkArticulos.Checked = True, 1, 0) & ","
    Instruc = Instruc & IIf(chkHerramienta.Checked = True, 1, 0) & ","
    Instruc = Instruc & IIf(chkMaquinaria.Checked = True, 1, 0) & ","
    Instruc = Instruc & IIf(chkVehiculos.Checked = True, 1, 0) & ","
    Instruc = Instruc & IIf(chkEqComputo.Checked = True, 1, 0) & ","
    Instruc = Instruc & IIf(chkMobiliario.Checked = True, 1, 0) & ","
    Instruc = Instruc & "1,"
    ' The timestamp is embedded as a year/month/day string with time, unlike Modificar, which
    ' stores today's date without a time part.
    Instruc = Instruc & "'" & Format(Date.Now, "yyyy/MM/dd HH:mm:ss") & "', "
    Instruc = Instruc & "@Id_Usuario) "
    Dim Comando As New SqlCommand(Instruc, Glb_cnnServer)
    Comando.Parameters.AddWithValue("@Id_Marca", Txt_Id.Text)
    Comando.Parameters.AddWithValue("@Id_Empresa", Glb_Id_Empresa & "")
    Comando.Parameters.AddWithValue("@Marca", TxtTipoMaquinaria.Text)
    Comando.Parameters.AddWithValue("@Id_Usuario", Trim(Glb_Id_Usuario))
    Comando.ExecuteNonQuery()
    Return True
L0:
    Insertar = False
    MsgBox(Err.Description, vbCritical, "Error ( Insertar Marca )")
  End Function
  ''' <summary>
  ''' Updates the row whose Id_Marca equals the text in Txt_Id, setting the flags to 1/0, Fum to
  ''' today's date and the current user. It has no error handler, so a database error propagates to
  ''' cmdAceptar_Click.
  ''' </summary>
  Private Function Modificar(ByVal Id As Integer) As Boolean
    Dim Instruc As String = ""
    Instruc = ""
    Instruc = Instruc & "Update Marcas  "
    Instruc = Instruc & " Set "
    Instruc = Instruc & " Marca= @Marca,       "
    Instruc = Instruc & " Ver_Articulos   =" & IIf(chkArticulos.Checked = True, 1, 0) & ","
    Instruc = Instruc & " Ver_Herramienta =" & IIf(chkHerramienta.Checked = True, 1, 0) & ","
    Instruc = Instruc & " Ver_Maquinaria  =" & IIf(chkMaquinaria.Checked = True, 1, 0) & ","
    Instruc = Instruc & " Ver_Vehiculos   =" & IIf(chkVehiculos.Checked = True, 1, 0) & ","
    Instruc = Instruc & " Ver_EqComputo   =" & IIf(chkEqComputo.Checked = True, 1, 0) & ","
    Instruc = Instruc & " Ver_Mobiliario  =" & IIf(chkMobiliario.Checked = True, 1, 0) & ","
    Instruc = Instruc & " Fum          = '" & Format(Date.Today, "yyyy/MM/dd") & "',"
    Instruc = Instruc & " Id_usuario   = @Id_Usuario                           "
    Instruc = Instruc & " Where Id_Marca = @Id_Marca"
    Dim Comando As New SqlCommand(Instruc, Glb_cnnServer)
    Comando.Parameters.AddWithValue("@Marca", Trim(TxtTipoMaquinaria.Text))
    Comando.Parameters.AddWithValue("@Id_Usuario", Glb_Id_Usuario & "")
    Comando.Parameters.AddWithValue("@Id_Marca", Txt_Id.Text)
    Comando.ExecuteNonQuery()
    Return True
  End Function
  ''' <summary>
  ''' Deletes the row inside a transaction on the shared connection and commits it. On an exception
  ''' it shows the message, disposes the transaction (which rolls back uncommitted work in
  ''' SqlClient) and returns False.
  ''' </summary>
  Private Function EliminarMarca(ByVal Id As Integer) As Boolean
    Dim transaccion As SqlTransaction = Nothing
    Try
      Cursor = Cursors.Default
      Dim Instruc As String = ""
      transaccion = Glb_cnnServer.BeginTransaction
      Instruc = ""
      Instruc = Instruc & " Delete Marcas                 "
      Instruc = Instruc & " Where Id_Marca = '" & Id & "' "
      Dim Comando As New SqlCommand(Instruc, Glb_cnnServer)
      Comando.Transaction = transaccion
      Comando.ExecuteNonQuery()
      transaccion.Commit()
      Cursor = Cursors.Default
      Return True
    Catch ex As Exception
      EliminarMarca = False
      MsgBox(Err.Description, vbOKOnly, "Error ( EliminarMarca )")
      If transaccion IsNot Nothing Then transaccion.Dispose()
    End Try
  End Function
  Private Sub cmdAceptar_Click(sender As System.Object, e As System.EventArgs) Handles CmdAceptar.Click
    ' The name is required only when Accion is 2 or less, so Consult and Delete pass even with an
    ' empty name.
    If Len(Trim(TxtTipoMaquinaria.Text)) <= 0 And Accion <= 2 Then
      MsgBox("El Campo Marca es Obligatorio, Verifica la informacion ", vbInformation, " Marca Incorrecta")
      Exit Sub
    End If
    Select Case Accion
      Case 1 ' Nuevo
        If Insertar() = True Then
          MsgBox("La Marca se Inserto Correctamente", vbInformation, "Marca Insertada Correctamente")
          Reset()
          ActivaAcciones()
          DesActivaOpciones()
        End If
      Case 2 ' Modificar
        ' Answering No leaves the form in editing mode with the data still loaded.
        If MsgBox("Modificar Marca con Id : " & Trim(Txt_Id.Text) & " ?", vbYesNo + vbQuestion, "Confirmar") = vbYes Then
          If Modificar(Trim(Txt_Id.Text)) = True Then
            MsgBox("La Marca Se Modifico Correctamente", vbInformation, "Marca Actualizada")
            Reset()
            ActivaAcciones()
            DesActivaOpciones()
          End If
        End If
      Case 3 ' Consultar
        Reset()
        ActivaAcciones()
        DesActivaOpciones()
      Case 4
        If MsgBox("Deseas Eliminar la Marca ?", vbYesNo + vbQuestion, "Confirmar") = vbYes Then
          ' After confirmation, the supervisor dialog must leave Supervisor set to "SI"; it is
          ' reset to "NO" at once so each deletion needs a fresh authorisation. Success or failure
          ' both return the form to idle.
          frmSupervisor.ShowDialog()
          If Supervisor = "SI" Then
            Supervisor = "NO"
            If EliminarMarca(Trim(Txt_Id.Text)) = True Then
              MsgBox("El Registro Se Elimino Correctamente", vbInformation, "Registro  Eliminado")
              Reset()
              ActivaAcciones()
              DesActivaOpciones()
            Else
              Reset()
              ActivaAcciones()
              DesActivaOpciones()
            End If
          Else
            MsgBox("No Tienes Permiso de Eliminar El Registro", vbCritical, "Permiso Denegado")
          End If
        End If
    End Select
    ' Runs after every branch, including declined confirmations, so the grid is re-read from the
    ' database each time Accept is pressed.
    Call RellenaGrid()
    Me.Text = " Catalogo Marcas de Maquinaria"
  End Sub
  Private Sub cmdCancela_Click(sender As System.Object, e As System.EventArgs) Handles CmdCancela.Click
    Select Case Accion
      ' Modes 1, 2 and 4 show a message and disable the name box; 5 to 7 are accepted here, though
      ' this class never assigns them.
      Case 1, 2, 4, 5, 6, 7 : MsgBox("Accion Cancelada", vbExclamation, "Cancelar")
        Reset()
        ActivaAcciones()
        DesActivaOpciones()
        DesActivaControles()
        CmdSalir.Enabled = True
      ' Consult already disabled the name box, so only the idle state is restored.
      Case 3
        Reset()
        ActivaAcciones()
        DesActivaOpciones()
        CmdSalir.Enabled = True
    End Select
    Accion = 0
    Text = My.Application.Info.ProductName & " Catalogo Marcas de Maquinaria"
  End Sub
  Private Sub cmdSalir_Click(sender As System.Object, e As System.EventArgs) Handles CmdSalir.Click
    ' Because Accion is Shared, clearing it here means a reopened form starts in idle mode.
    Accion = 0
    Me.Close()
  End Sub
End Class
