' Stand-in for the Crystal Reports viewer control (CrystalDecisions.Windows.Forms, not to be
' had; no report is rendered): it shows what the program handed the report: the report file's
' name, each formula field with its text, and the data rows in a grid.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    ''' <summary>
    ''' A ReportSource given as a string file path, which the Crystal Reports viewer loads itself,
    ''' is treated here like no report at all, so the view is left blank.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly LblReporte As New Label
        Private ReadOnly GridFormulas As New DataGridView
        Private ReadOnly GridDatos As New DataGridView
        Private _ReportSource As Object

        Public Sub New()
            GridDatos.Name = "GridDatos"
            GridDatos.Dock = DockStyle.Fill
            GridDatos.ReadOnly = True
            GridDatos.AllowUserToAddRows = False
            GridFormulas.Name = "GridFormulas"
            GridFormulas.Dock = DockStyle.Top
            GridFormulas.Height = 180
            GridFormulas.ReadOnly = True
            GridFormulas.AllowUserToAddRows = False
            GridFormulas.RowHeadersVisible = False
            GridFormulas.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            GridFormulas.Columns.Add("Formula", "Formula")
            GridFormulas.Columns.Add("Texto", "Texto")
            GridFormulas.Columns(0).FillWeight = 30
            LblReporte.Name = "LblReporte"
            LblReporte.Dock = DockStyle.Top
            LblReporte.Height = 28
            LblReporte.TextAlign = ContentAlignment.MiddleLeft
            LblReporte.Font = New Font(Font, FontStyle.Bold)
            Controls.Add(GridDatos)
            Controls.Add(GridFormulas)
            Controls.Add(LblReporte)
        End Sub

        ''' <summary>The report to show (a ReportDocument).</summary>
        Public Property ReportSource As Object
            Get
                Return _ReportSource
            End Get
            Set(ByVal value As Object)
                _ReportSource = value
                Dim Reporte As ReportDocument = TryCast(value, ReportDocument)
                GridFormulas.Rows.Clear()
                If Reporte Is Nothing Then
                    LblReporte.Text = ""
                    GridDatos.DataSource = Nothing
                    Return
                End If
                LblReporte.Text = "Reporte: " & Path.GetFileName(Reporte.FileName.Replace("\", "/"))
                For Each Campo As FormulaFieldDefinition In Reporte.DataDefinition.FormulaFields.Campos
                    GridFormulas.Rows.Add(Campo.Name, Campo.Text)
                Next
                GridDatos.DataSource = Reporte.Datos
            End Set
        End Property

    End Class

End Namespace
