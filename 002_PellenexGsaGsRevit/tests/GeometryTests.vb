Imports Autodesk.Revit.DB

''' <summary>How the export groups a floor's or wall's boundary loops into outlines and openings.</summary>
Public Class GeometryTests

    Private Shared Function Loop3(ByVal ParamArray xyz As Double()) As List(Of XYZ)
        Dim pts As New List(Of XYZ)
        For i As Integer = 0 To xyz.Length - 1 Step 3
            pts.Add(New XYZ(xyz(i), xyz(i + 1), xyz(i + 2)))
        Next
        Return pts
    End Function

    <Fact>
    Public Sub PolygonsInOutPutsEachOpeningUnderItsOutline()
        ' a slab (horizontal: the plan test) and a wall (vertical: the 3D polygon test), each with an opening
        Dim slab = Loop3(0, 0, 3, 10, 0, 3, 10, 8, 3, 0, 8, 3)
        Dim hole = Loop3(2, 2, 3, 4, 2, 3, 4, 4, 3, 2, 4, 3)
        Dim wall = Loop3(20, 0, 0, 30, 0, 0, 30, 0, 3, 20, 0, 3)
        Dim door = Loop3(22, 0, 0, 23, 0, 0, 23, 0, 2, 22, 0, 2)
        Dim result As New Dictionary(Of List(Of XYZ), List(Of List(Of XYZ)))
        Assert.True(RevitUtil.PolygonsInOut(New List(Of List(Of XYZ)) From {slab, hole, wall, door}, result))
        Assert.Equal(2, result.Count)
        Assert.Same(hole, result(slab).Single())
        Assert.Same(door, result(wall).Single())
        ' a loop off the wall's plane is not in it
        result.Clear()
        RevitUtil.PolygonsInOut(New List(Of List(Of XYZ)) From {wall, Loop3(22, 1, 0, 23, 1, 0, 23, 1, 2, 22, 1, 2)}, result)
        Assert.Empty(result(wall))
    End Sub

    <Fact>
    Public Sub AGridAlongNegativeXPointsAtPi()
        Dim angle As Double
        Assert.Equal(3.0, RevitUtil.VectorRTheta(New XYZ(3, 0, 0), New XYZ(0, 0, 0), angle))
        Assert.Equal(Math.PI, angle)
    End Sub

End Class
