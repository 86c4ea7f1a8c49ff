Imports System.Data.SqlClient

''' <summary>
''' Shows an accounting entry (póliza) of the company CmbEmpresa: its header from Ctb_Polizas and
''' its lines (account, description, debit, credit) from Ctb_PolizasDet, with the totals. The
''' callers set CmbEmpresa, TxtPoliza and TxtAccion ("CONSULTA": the entry is only read).
''' </summary>
Public Class frmVerCtbPoliza

    Private Sub frmVerCtbPoliza_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim Cmd As New SqlCommand("Select Fecha, Concepto From Ctb_Polizas Where Id_Empresa = @Id_Empresa And Poliza = @Poliza", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", CmbEmpresa.Text.Trim)
        Cmd.Parameters.AddWithValue("@Poliza", TxtPoliza.Text.Trim)
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            If Not Dr.Read() Then
                LblFecha.Text = "La Poliza " & TxtPoliza.Text.Trim & " no existe"
                LblConcepto.Text = ""
                LblTotales.Text = ""
                Exit Sub
            End If
            LblFecha.Text = "Fecha: " & Format(Dr("Fecha"), "dd/MM/yyyy")
            LblConcepto.Text = "Concepto: " & Dr("Concepto").ToString.Trim
        End Using

        Cmd = New SqlCommand("Select Renglon, Cuenta, Descripcion, Cargo, Abono From Ctb_PolizasDet Where Id_Empresa = @Id_Empresa And Poliza = @Poliza Order By Renglon", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", CmbEmpresa.Text.Trim)
        Cmd.Parameters.AddWithValue("@Poliza", TxtPoliza.Text.Trim)
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Cmd)
            Da.Fill(Dt)
        End Using
        Grid.DataSource = Dt
        LblTotales.Text = "Totales:  Cargos " & FormatNumber(If(Dt.Rows.Count > 0, Dt.Compute("Sum(Cargo)", ""), 0), 2) &
                          "   Abonos " & FormatNumber(If(Dt.Rows.Count > 0, Dt.Compute("Sum(Abono)", ""), 0), 2)
    End Sub

End Class
