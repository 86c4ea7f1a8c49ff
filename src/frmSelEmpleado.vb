''' <summary>
''' The employee picker of FrmModalEmpleado as the custody screen calls it: the employee chosen is
''' left in iId_EmpleadoSel and sNombreEmpleadoSel (both "" when it was closed without a choice).
''' </summary>
Public Class frmSelEmpleado
    Inherits FrmModalEmpleado

    Private Sub frmSelEmpleado_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        iId_EmpleadoSel = If(id_empl = "-1", "", id_empl)
        sNombreEmpleadoSel = If(id_empl = "-1", "", id_nomEmpl)
        id_empl = "-1"
    End Sub

End Class
