Imports System.Data.SqlClient
Imports Azure.Core
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmTraspasosDet
    Inherits Form

    ''' <summary>
    ''' Bound through the Handles clause to cmdRegresar, whatever the Button2 name suggests.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles cmdRegresar.Click
        Me.Close()
    End Sub

End Class
