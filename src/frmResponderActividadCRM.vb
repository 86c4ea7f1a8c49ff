Imports System.Data.SqlClient
Public Class frmResponderActividadCRM
    ''' <summary>
    ''' Transaction opened in cmdAceptar_Click and passed to both the status change and the comment
    ''' insert, so the two writes are committed or rolled back together.
    ''' </summary>
    Dim Transa As SqlTransaction
    Private Sub frmCerrarActividad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtFum.Text = Format(Date.Today, "dd/MM/yyyy")
        TxtUsuario.Text = Format(Glb_Usuario, "")
        ' The status is read before the existence check, and its trimmed value later decides
        ' whether the form stays open.
        TxtEstatus.Text = Conexiones.DameEstatusActividadCRM(Trim(Me.txtIdActividad.Text))
        TxtTitulo.Text = Conexiones.TraerDetallesActividadCRM(txtIdActividad.Text, "TituloActividad")
        TxtDescripcion.Text = Conexiones.TraerDetallesActividadCRM(txtIdActividad.Text, "DescripcionActividad")
        Dim Ident As Int64
        ' A result of zero or less counts as the activity not being found; the fields are cleared
        ' and the form closes.
        Ident = Conexiones.ExisteActividadCRM(Trim(Me.txtIdActividad.Text))
        If Ident <= 0 Then
            MsgBox("La Actvidad Con El Folio : " + Trim(txtIdActividad.Text) + ", No Fue Localizada en La Base de Datos", MsgBoxStyle.Critical, "Actividad no Localizada")
            Call Reset()
            Me.Close()
            Me.Dispose()
            Exit Sub
        End If
        ' Only an ACTIVO or REALIZADO status keeps the form open, with Realizado preselected; any
        ' other status, including an empty one, closes it without clearing the fields.
        If Trim(TxtEstatus.Text) = "ACTIVO" Or Trim(TxtEstatus.Text) = "REALIZADO" Then
            OptRealizado.Checked = True
        Else
            MsgBox("La Actividad No Es Presenta Un Estatus 'ACTIVO', No es Posible Modificar el Estatus", MsgBoxStyle.Critical, "Fecha de Movimiento Incorrecta")
            Me.Close()
            Me.Dispose()
            Exit Sub
        End If
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        If Trim(txtIdActividad.Text) = "" Then
            MsgBox("El Id de la Actividad es Incorrecto, Imposible Continuar", MsgBoxStyle.Critical, "Id Actividad Incorrecto")
            Call Reset()
            Me.Close()
            Me.Dispose()
            Exit Sub
        End If
        ' The OptActivo option maps to CANCELADO. If both options were checked, REALIZADO would
        ' win because it is assigned last, and if neither is checked opcion stays empty and the
        ' next check exits.
        Dim opcion As String = ""
        If OptActivo.Checked = True Then
            opcion = "CANCELADO"
        End If
        If OptRealizado.Checked = True Then
            opcion = "REALIZADO"
        End If
        If Not (OptActivo.Checked) And Not (OptRealizado.Checked) Then
            MsgBox("Selecciona el Estatus Para Marcar la Actividad ( CANCELADO O REALIZADO )", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If
        ' A response of only spaces counts as empty because it is trimmed first.
        If Trim(TxtRespuesta.Text) = "" Then
            MsgBox("Debes Escribir la Respuesta de Finalizacion Para Esta Actividad", MsgBoxStyle.Critical, "Estatus Incorrecto")
            Exit Sub
        End If
        Conexiones.Glb_cnnServer().Dispose()
        Transa = Conexiones.Glb_cnnServer().BeginTransaction()
        ' When the status change returns False the transaction is rolled back and the form stays
        ' open, so no comment is written.
        If Conexiones.CambiaEstatusActividadCRM(txtIdActividad.Text, opcion, Transa) = False Then
            Transa.Rollback()
            Exit Sub
        End If
        Conexiones.AgregaComentarioActividadCRM(txtIdActividad.Text, TxtRespuesta.Text, Transa)
        ' The commit follows the comment insert, so both writes become visible together.
        Transa.Commit()
        MsgBox("La Actividad : " + Trim(txtIdActividad.Text) + " Fue Marcada Como " + opcion, MsgBoxStyle.Information, "Actividad Respondida")
        Me.Close()
    End Sub

    Private Sub OptCancelado_CheckedChanged(sender As Object, e As EventArgs) Handles OptActivo.CheckedChanged

    End Sub

    Private Sub OptRealizado_CheckedChanged(sender As Object, e As EventArgs) Handles OptRealizado.CheckedChanged

    End Sub

    Private Sub cmdCancela_Click(sender As Object, e As EventArgs) Handles cmdCancela.Click
        MsgBox("Accion Cancelada", MsgBoxStyle.Information, "Accion Cancelada")
        Call Reset()
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Clears every text box except the title; it runs before the form closes on a missing
    ''' activity, an empty id or a cancel.
    ''' </summary>
    Private Sub Reset()
        TxtDescripcion.Text = ""
        TxtEstatus.Text = ""
        txtIdActividad.Text = ""
        TxtRespuesta.Text = ""
        TxtFum.Text = ""
        TxtUsuario.Text = ""
    End Sub
End Class
