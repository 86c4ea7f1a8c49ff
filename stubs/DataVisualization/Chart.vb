' Stand-in for System.Windows.Forms.DataVisualization (the .NET chart control, which Mono only
' holds as an unimplemented skeleton): the members the program's charts use. The chart draws its
' series as plain grouped bars with their X labels and a legend; it is not the original renderer.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum AxisType
        Primary
        Secondary
    End Enum

    Public Enum Docking
        Top
        Right
        Bottom
        Left
    End Enum

    Public Enum LightStyle
        None
        Simplistic
        Realistic
    End Enum

    Public Enum TextOrientation
        Auto
        Horizontal
        Rotated90
        Rotated270
        Stacked
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Dash
        DashDot
        DashDotDot
        Dot
        Solid
    End Enum

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property Series As New SeriesCollection(Me)
        Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
        Public ReadOnly Property Legends As New Collection(Of Legend)

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim Etiquetas As List(Of String) = Series.SelectMany(Function(s) s.Points.Select(Function(p) p.AxisLabel)).Distinct().ToList()
            Dim Maximo As Double = Math.Max(1, Series.SelectMany(Function(s) s.Points).Select(Function(p) p.YValues(0)).DefaultIfEmpty(0).Max())
            Dim Area As New Rectangle(40, 10, Math.Max(1, Width - 50), Math.Max(1, Height - 60))
            g.DrawRectangle(Pens.Gray, Area)
            If Etiquetas.Count > 0 AndAlso Series.Count > 0 Then
                Dim Grupo As Single = CSng(Area.Width / Etiquetas.Count)
                Dim Barra As Single = Grupo / (Series.Count + 1)
                For i As Integer = 0 To Series.Count - 1
                    Using Brocha As New SolidBrush(Series(i).Color)
                        For Each Punto As DataPoint In Series(i).Points
                            ' Negative values are drawn as zero-height bars, where the real chart
                            ' draws them below the zero line.
                            Dim Alto As Single = CSng(Area.Height * Math.Max(0, Punto.YValues(0)) / Maximo)
                            Dim x As Single = Area.Left + Etiquetas.IndexOf(Punto.AxisLabel) * Grupo + i * Barra + Barra / 2
                            g.FillRectangle(Brocha, x, Area.Bottom - Alto, Math.Max(1, Barra - 1), Alto)
                        Next
                    End Using
                Next
                For j As Integer = 0 To Etiquetas.Count - 1
                    g.DrawString(Etiquetas(j), Font, Brushes.Black, Area.Left + j * Grupo, Area.Bottom + 2)
                Next
            End If
            Dim xLeyenda As Single = Area.Left
            For Each Serie As Series In Series
                Using Brocha As New SolidBrush(Serie.Color)
                    g.FillRectangle(Brocha, xLeyenda, Height - 20, 10, 10)
                End Using
                g.DrawString(Serie.Name, Font, Brushes.Black, xLeyenda + 14, Height - 22)
                xLeyenda += g.MeasureString(Serie.Name, Font).Width + 30
            Next
        End Sub

    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Private ReadOnly Grafica As Chart

        Friend Sub New(ByVal Grafica As Chart)
            Me.Grafica = Grafica
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal Nombre As String) As Series
            Get
                ' The name must match exactly, and an unknown name throws
                ' InvalidOperationException, where the real collection throws ArgumentException.
                Return Me.First(Function(s) s.Name = Nombre)
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Series)
            item.Grafica = Grafica
            MyBase.InsertItem(index, item)
            Grafica.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Grafica.Invalidate()
        End Sub

    End Class

    Public Class Series
        Friend Grafica As Chart
        Public Property Name As String = ""
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        ''' <summary>
        ''' Every series starts SteelBlue, where the real chart leaves Color empty and picks from
        ''' its palette, so series that are not given a colour look alike here.
        ''' </summary>
        Public Property Color As Color = Color.SteelBlue
        Public Property BorderColor As Color
        Public Property BorderWidth As Integer = 1
        ''' <summary>
        ''' YAxisType, BorderColor, BorderWidth, LabelAngle, ToolTip, ChartArea and Legend are only
        ''' stored; painting reads none of them.
        ''' </summary>
        Public Property YAxisType As AxisType
        Public Property LabelAngle As Integer
        Public Property ToolTip As String = ""
        Public ReadOnly Property Points As New DataPointCollection(Me)
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Private ReadOnly Serie As Series

        Friend Sub New(ByVal Serie As Series)
            Me.Serie = Serie
        End Sub

        Public Function AddXY(ByVal xValue As Object, ByVal yValue As Object) As Integer
            ' The X value becomes only label text, so numeric X values act as categories and are
            ' not placed along a scale as in the real chart.
            Add(New DataPoint With {.AxisLabel = Convert.ToString(xValue), .YValues = {Convert.ToDouble(yValue)}})
            Serie.Grafica?.Invalidate()
            Return Count - 1
        End Function

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Serie.Grafica?.Invalidate()
        End Sub

    End Class

    Public Class DataPoint
        Public Property AxisLabel As String = ""
        Public Property YValues As Double() = {0}
    End Class

    Public Class ChartArea
        Public Property Name As String = ""
        Public Property BackColor As Color
        Public Property BorderColor As Color
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
        Public ReadOnly Property CursorX As New Cursor
    End Class

    Public Class Axis
        Public Property Interval As Double
        Public Property IsLabelAutoFit As Boolean = True
        Public Property TextOrientation As TextOrientation
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
    End Class

    Public Class LabelStyle
        Public Property Angle As Integer
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class

    Public Class ChartArea3DStyle
        Public Property Inclination As Integer
        Public Property LightStyle As LightStyle
    End Class

    Public Class Cursor
        Public Property SelectionColor As Color
    End Class

    Public Class Legend
        Public Property Name As String = ""
        Public Property Alignment As StringAlignment
        Public Property BorderWidth As Integer
        Public Property Docking As Docking
    End Class

End Namespace
