''' <summary>
''' The report window: the screens hand their report to Visor (Visor.ReportSource = Reporte) and
''' show the form maximised.
''' </summary>
Public Class FrmReporte

End Class
