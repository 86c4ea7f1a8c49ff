' Lets the user pick a stored inventory snapshot and generate, in one call, the physical inventory
' of every branch of the active company from it. Load fills the combo from zz_snap_cierre_cab.
' Each change of selection refreshes a summary label with that snapshot's period, its row and
' branch counts, and whether invfisicos already holds rows for that period. The generate button
' re-reads the snapshot's period, asks for confirmation and passes the snapshot id and the user id
' to SP_InsertaInvFisico_Snapshot_Masivo. All queries share Glb_cnnServer, which each method opens
' when it is not already open and leaves open.
Imports System.Data.SqlClient

Public Class frmInvFisicoMasivo

    Private Sub frmInvFisicoMasivo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Binding the combo's DataSource can already raise SelectedIndexChanged, so this call
        ' makes sure the label matches the selection that CargarSnapshots finally set.
        CargarSnapshots()
        ActualizaContexto()
    End Sub

    ' Lista de snapshots-corte (lo que queda congelado).
    Private Sub CargarSnapshots()
        Try
            Dim dt As New DataTable
            dt.Columns.Add("id", GetType(Integer))
            dt.Columns.Add("texto", GetType(String))
            ' The period is padded to two digits: periodo 3 gives RIGHT('03',2) = '03', and
            ' periodo 11 gives RIGHT('011',2) = '11'. fecha_corte uses style 120 (yyyy-mm-dd
            ' hh:mi:ss), and rows arrive with the highest id first.
            Dim sql As String = "SELECT id_snapshot, " & _
                "'Snapshot '+CONVERT(varchar,id_snapshot)+' - '+CONVERT(varchar,ejercicio)+'/'+RIGHT('0'+CONVERT(varchar,periodo),2)+' - '+RTRIM(tipo)+' - '+CONVERT(varchar,fecha_corte,120) AS texto " & _
                "FROM zz_snap_cierre_cab ORDER BY id_snapshot DESC"
            If Glb_cnnServer.State <> ConnectionState.Open Then Glb_cnnServer.Open()
            Using cmd As New SqlCommand(sql, Glb_cnnServer())
                Using dr As SqlDataReader = cmd.ExecuteReader()
                    Do While dr.Read
                        dt.Rows.Add(CInt(dr("id_snapshot")), dr("texto").ToString())
                    Loop
                End Using
            End Using
            cboSnapshot.DataSource = dt
            cboSnapshot.ValueMember = "id"
            cboSnapshot.DisplayMember = "texto"
            ' Sugerir el ultimo snapshot AUTO_3AM (el del dia) si existe.
            Dim ultimoAuto As DataRow() = dt.Select("texto LIKE '%AUTO_3AM%'")
            If ultimoAuto.Length > 0 Then
                cboSnapshot.SelectedValue = CInt(ultimoAuto(0)("id"))
            ElseIf dt.Rows.Count > 0 Then
                cboSnapshot.SelectedIndex = 0
            End If
        Catch ex As Exception
            ' On failure the combo stays unbound, so ActualizaContexto and btnGenerar_Click both
            ' stop at their SelectedValue checks.
            MsgBox("No se pudo cargar la lista de snapshots: " & ex.Message, MsgBoxStyle.Critical, "Generar Masivo")
        End Try
    End Sub

    Private Sub cboSnapshot_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSnapshot.SelectedIndexChanged
        ActualizaContexto()
    End Sub

    ' Panel de relevos + estado: informacion del snapshot elegido y si ya
    ' existe (o no) el fisico de ese periodo para la empresa activa.
    Private Sub ActualizaContexto()
        lblCtx.Text = "Selecciona un snapshot para ver su informacion."
        ' When nothing numeric is selected, such as with an empty list, the method leaves the
        ' prompt text and queries nothing.
        If cboSnapshot.SelectedValue Is Nothing OrElse Not IsNumeric(cboSnapshot.SelectedValue) Then Exit Sub
        Try
            Dim idSnap As Integer = CInt(cboSnapshot.SelectedValue)
            Dim ctx As String = NetVariables.Glb_Id_Empresa.Trim()
            If Glb_cnnServer.State <> ConnectionState.Open Then Glb_cnnServer.Open()
            ' All three subqueries filter by the same @emp, so every count belongs to the active
            ' company. The last subquery counts invfisicos rows for the snapshot's ejercicio and
            ' periodo, not for the snapshot itself.
            Dim sql As String = "SELECT c.ejercicio, c.periodo, c.fecha_corte, RTRIM(ISNULL(c.tipo,'')), ISNULL(c.oficial,0), " & _
                "(SELECT COUNT(*) FROM zz_snap_exist e WHERE e.id_snapshot=c.id_snapshot AND e.id_empresa=@emp), " & _
                "(SELECT COUNT(DISTINCT e2.tienda) FROM zz_snap_exist e2 WHERE e2.id_snapshot=c.id_snapshot AND e2.id_empresa=@emp), " & _
                "(SELECT COUNT(*) FROM invfisicos f WHERE f.id_empresa=@emp AND f.ejercicio=c.ejercicio AND f.periodo=c.periodo) " & _
                "FROM zz_snap_cierre_cab c WHERE c.id_snapshot=@id"
            Using cmd As New SqlCommand(sql, Glb_cnnServer())
                cmd.Parameters.AddWithValue("@id", idSnap)
                cmd.Parameters.AddWithValue("@emp", ctx)
                Using dr As SqlDataReader = cmd.ExecuteReader()
                    If dr.Read Then
                        Dim ej As Integer = CInt(dr(0))
                        Dim pd As Integer = CInt(dr(1))
                        Dim fc As Date = CDate(dr(2))
                        Dim tipo As String = dr(3).ToString()
                        ' Only an oficial value of exactly 1 marks the snapshot as official;
                        ' ISNULL turns a null value into 0.
                        Dim oficial As Boolean = (CInt(dr(4)) = 1)
                        Dim registros As Integer = CInt(dr(5))
                        Dim sucursales As Integer = CInt(dr(6))
                        Dim generados As Integer = CInt(dr(7))
                        ' Any nonzero invfisicos count switches the last line to say that existing
                        ' inventories are not recreated.
                        lblCtx.Text = "Snapshot " & idSnap & "        " & tipo & _
                            IIf(oficial, "        (Oficial)", "") & vbCrLf & _
                            "Generado:        " & Format(fc, "dd/MMM/yyyy  HH:mm:ss") & vbCrLf & _
                            "Periodo:          " & ej & " / " & pd.ToString("00") & _
                            "            Empresa:  " & ctx & vbCrLf & _
                            "Sucursales con existencia:  " & sucursales & _
                            "            Registros:  " & registros.ToString("N0") & vbCrLf & _
                            IIf(generados > 0, _
                                "Fisico de este periodo: ya existe (" & generados & " sucursales), no se recrean.", _
                                "Fisico de este periodo: aun no generado.")
                    Else
                        lblCtx.Text = "El snapshot elegido no existe."
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' The exception detail is dropped, and only a generic message reaches the label.
            lblCtx.Text = "No se pudo leer la informacion del snapshot."
        End Try
    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        Try
            If cboSnapshot.SelectedValue Is Nothing OrElse Not IsNumeric(cboSnapshot.SelectedValue) Then
                MsgBox("Elige el snapshot antes de generar.", MsgBoxStyle.Exclamation, "Generar Masivo")
                Exit Sub
            End If
            Dim idSnap As Integer = CInt(cboSnapshot.SelectedValue)

            ' Leer ejercicio y periodo que guardo el snapshot
            Dim ej As Integer = 0, pd As Integer = 0, tipo As String = ""
            If Glb_cnnServer.State <> ConnectionState.Open Then Glb_cnnServer.Open()
            Using cmd As New SqlCommand("SELECT ejercicio, periodo, RTRIM(tipo)+' '+CONVERT(varchar,fecha_corte,120) FROM zz_snap_cierre_cab WHERE id_snapshot=@id", Glb_cnnServer())
                cmd.Parameters.AddWithValue("@id", idSnap)
                Using dr As SqlDataReader = cmd.ExecuteReader()
                    If dr.Read Then
                        ' ej stays 0 when no row is read, and the check that follows uses that 0
                        ' as the sign that the snapshot was not found.
                        ej = CInt(dr(0)) : pd = CInt(dr(1)) : tipo = dr(2).ToString()
                    End If
                End Using
            End Using
            If ej = 0 Then
                MsgBox("El snapshot elegido no existe.", MsgBoxStyle.Exclamation, "Generar Masivo")
                Exit Sub
            End If

            ' Confirmar -> luego generar (el SP crea solo los que faltan)
            If MsgBox("¿Generar el INVENTARIO FISICO de TODAS las sucursales de " & NetVariables.Glb_Id_Empresa.Trim() & _
                " para el periodo " & ej & "-" & pd.ToString("00") & "?" & vbCrLf & _
                "Fuente: snapshot " & idSnap & " (" & tipo & ")." & vbCrLf & _
                "Se crearan solo las sucursales que aun no tengan fisico de ese periodo. Puede tardar unos segundos.", _
                MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Generar Fisico Masivo desde Snapshot") = MsgBoxResult.No Then Exit Sub

            Dim usr As Integer = 1
            Integer.TryParse(Glb_Id_Usuario, usr)

            ' The cursor returns to the default after the call, or in the Catch block if the call
            ' throws.
            Me.Cursor = Cursors.WaitCursor
            Dim res As String() = SP_InsertaInvFisico_Snapshot_Masivo(idSnap, usr)
            Me.Cursor = Cursors.Default

            ' Success means a non-null array whose element 1 evaluates to 0 under Val. Element 2
            ' holds the message that is shown in both outcomes. DialogResult OK then tells the
            ' calling form that the generation ran.
            If Not res Is Nothing AndAlso Val(res(1)) = 0 Then
                MsgBox(res(2), MsgBoxStyle.Information, "Generar Fisico Masivo")
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                MsgBox("Error al generar masivo: " & If(Not res Is Nothing, res(2), "sin respuesta"), MsgBoxStyle.Critical, "Generar Fisico Masivo")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Generar Fisico Masivo")
        End Try
    End Sub

End Class
