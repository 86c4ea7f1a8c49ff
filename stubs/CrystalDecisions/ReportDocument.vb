' Stand-in for the Crystal Reports engine (CrystalDecisions.CrystalReports.Engine, not to be
' had): a report as the program fills it. Load remembers the report file (the .rpt files are
' not read), the formula fields keep the texts that the program sets, and SetDataSource keeps
' the rows; the viewer (CrystalDecisions.Windows.Forms.CrystalReportViewer) shows them.
Imports System.Collections.Generic
Imports System.Data

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument

        Private ReadOnly _DataDefinition As New DataDefinition

        ''' <summary>The report file that Load was given.</summary>
        Friend FileName As String = ""

        ''' <summary>The rows that SetDataSource was given.</summary>
        Friend Datos As DataTable

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                Return _DataDefinition
            End Get
        End Property

        ''' <summary>Takes the report file; like a report just opened, it has no formula texts and no rows yet.</summary>
        Public Sub Load(ByVal filename As String)
            Me.FileName = filename
            _DataDefinition.FormulaFields.Campos.Clear()
            Datos = Nothing
        End Sub

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            Datos = dataTable
        End Sub

    End Class

    Public Class DataDefinition

        Private ReadOnly _FormulaFields As New FormulaFieldDefinitions

        Public ReadOnly Property FormulaFields As FormulaFieldDefinitions
            Get
                Return _FormulaFields
            End Get
        End Property

    End Class

    ''' <summary>The formula fields by name, in the order the program first set them.</summary>
    Public Class FormulaFieldDefinitions

        Friend ReadOnly Campos As New List(Of FormulaFieldDefinition)

        ''' <summary>The field of that name (names compare without case); with no .rpt read, every name exists.</summary>
        Default Public ReadOnly Property Item(ByVal fieldName As String) As FormulaFieldDefinition
            Get
                Dim Campo As FormulaFieldDefinition = Campos.Find(Function(c) String.Equals(c.Name, fieldName, StringComparison.OrdinalIgnoreCase))
                If Campo Is Nothing Then
                    Campo = New FormulaFieldDefinition(fieldName)
                    Campos.Add(Campo)
                End If
                Return Campo
            End Get
        End Property

    End Class

    Public Class FormulaFieldDefinition

        Friend ReadOnly Name As String

        Friend Sub New(ByVal fieldName As String)
            Name = fieldName
        End Sub

        ''' <summary>The formula as the program wrote it (a string constant comes in single quotes).</summary>
        Public Property Text As String = ""

    End Class

End Namespace
