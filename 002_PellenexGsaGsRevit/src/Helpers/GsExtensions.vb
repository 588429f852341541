Imports System.Runtime.CompilerServices

Namespace GsExtensions

    Public Class GeoPoint
        Public X, Y, Z As Double
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
    End Class

    Public Class GeoPolygon
        Public ReadOnly Vertices As List(Of GeoPoint)
        Public Sub New(ByVal points As List(Of GeoPoint))
            Vertices = points
        End Sub
    End Class

    ''' <summary>A planar polygon in 3D: tells whether a point lies in its plane and inside it.</summary>
    Public Class Class3D
        Private ReadOnly m_polygon As GeoPolygon
        Private ReadOnly m_normal As Double()
        Private Const Tolerance As Double = 0.001

        Public Sub New(ByVal polygon As GeoPolygon)
            m_polygon = polygon
            ' Newell's normal of the polygon
            Dim n As Double() = {0, 0, 0}
            Dim v As List(Of GeoPoint) = polygon.Vertices
            For i As Integer = 0 To v.Count - 1
                Dim a As GeoPoint = v(i)
                Dim b As GeoPoint = v((i + 1) Mod v.Count)
                n(0) += (a.Y - b.Y) * (a.Z + b.Z)
                n(1) += (a.Z - b.Z) * (a.X + b.X)
                n(2) += (a.X - b.X) * (a.Y + b.Y)
            Next
            Dim len As Double = Math.Sqrt(n(0) * n(0) + n(1) * n(1) + n(2) * n(2))
            m_normal = If(len > 0, New Double() {n(0) / len, n(1) / len, n(2) / len}, n)
        End Sub

        Public Function PointInside3DPolygon(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Boolean
            Dim o As GeoPoint = m_polygon.Vertices(0)
            Dim dist As Double = (x - o.X) * m_normal(0) + (y - o.Y) * m_normal(1) + (z - o.Z) * m_normal(2)
            If Math.Abs(dist) > Tolerance Then Return False
            ' drop the axis the plane faces most and test in the other two
            Dim drop As Integer = Array.IndexOf(m_normal.Select(Function(c) Math.Abs(c)).ToArray(), m_normal.Max(Function(c) Math.Abs(c)))
            Dim project = Function(p As Double()) As Double()
                              Return If(drop = 0, New Double() {p(1), p(2)}, If(drop = 1, New Double() {p(0), p(2)}, New Double() {p(0), p(1)}))
                          End Function
            Dim poly As List(Of Double()) = m_polygon.Vertices.Select(Function(p) project(New Double() {p.X, p.Y, p.Z})).ToList()
            Return Pellenex.Gsa.DotNetHelpers.Utils.IsInsidePolygon(poly, project(New Double() {x, y, z}))
        End Function
    End Class

    Public Module DataRowExtensions
        ''' <summary>Whether the other row has the same GSA section description (first column).</summary>
        <Extension()>
        Public Function SectionDesciptionExists(ByVal row As DataRow, ByVal other As DataRow) As Boolean
            Return String.Equals(CStr(row(0)), CStr(other(0)))
        End Function
    End Module

End Namespace
