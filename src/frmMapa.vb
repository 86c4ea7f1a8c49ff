Imports System.Web.Script.Serialization

''' <summary>
''' The points of an exit (a GeoJSON FeatureCollection of points: factura, cliente) as a list and a
''' plain drawing scaled to the panel; no map service is used.
''' </summary>
Public Class frmMapa

    ''' <summary>
    ''' Each tuple holds the label "factura cliente", then the feature's first coordinate (longitude
    ''' in GeoJSON order) and its second (latitude). The paint handler uses them as X and Y.
    ''' </summary>
    Private _puntos As New List(Of Tuple(Of String, Double, Double))

    Public Sub New(mapa As Object)
        InitializeComponent()
        ' The argument must be GeoJSON text. CStr and the CType casts throw if the shape differs,
        ' such as a feature with no geometry or properties.
        Dim geo = CType(New JavaScriptSerializer().DeserializeObject(CStr(mapa)), Dictionary(Of String, Object))
        For Each f As Dictionary(Of String, Object) In CType(geo("features"), Object())
            Dim c = CType(CType(f("geometry"), Dictionary(Of String, Object))("coordinates"), Object())
            Dim p = CType(f("properties"), Dictionary(Of String, Object))
            _puntos.Add(Tuple.Create(String.Format("{0} {1}", p("factura"), p("cliente")), CDbl(c(0)), CDbl(c(1))))
            ' The list shows the second coordinate before the first. Its number is the same
            ' 1-based position drawn beside the point.
            lstPuntos.Items.Add(String.Format("{0}. {1} ({2:0.0000}, {3:0.0000})", _puntos.Count, _puntos.Last().Item1, CDbl(c(1)), CDbl(c(0))))
        Next
    End Sub

    Private Sub pnlMapa_Paint(sender As Object, e As PaintEventArgs) Handles pnlMapa.Paint
        If _puntos.Count = 0 Then Exit Sub
        Dim minX = _puntos.Min(Function(p) p.Item2), maxX = _puntos.Max(Function(p) p.Item2)
        Dim minY = _puntos.Min(Function(p) p.Item3), maxY = _puntos.Max(Function(p) p.Item3)
        ' The 0.0001 floor avoids dividing by zero when every point shares a coordinate; those
        ' points then sit on the margin edge.
        Dim ancho = Math.Max(maxX - minX, 0.0001), alto = Math.Max(maxY - minY, 0.0001)
        Dim margen = 30
        For i As Integer = 0 To _puntos.Count - 1
            Dim x = CInt(margen + (_puntos(i).Item2 - minX) / ancho * (pnlMapa.Width - 2 * margen))
            ' Y is flipped because screen Y grows downward. For a panel 300 high, a value halfway
            ' up the range lands at 300-30-0.5*240=150.
            Dim y = CInt(pnlMapa.Height - margen - (_puntos(i).Item3 - minY) / alto * (pnlMapa.Height - 2 * margen))
            e.Graphics.FillEllipse(Brushes.Red, x - 5, y - 5, 10, 10)
            e.Graphics.DrawString(CStr(i + 1), Me.Font, Brushes.Black, x + 6, y - 6)
        Next
    End Sub

End Class
