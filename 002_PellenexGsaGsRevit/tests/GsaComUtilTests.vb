Imports Autodesk.Revit.DB
Imports Pellenex.Gsa.DotNetHelpers

''' <summary>The add-in's GSA lookups, through the add-in's own callers, on the GSA stand-in.</summary>
Public Class GsaComUtilTests

    <Fact>
    Public Sub EntityByCoordinateFindsAWrittenMemberFromEitherEnd()
        Dim gsa As New GsaComUtil()
        gsa.GsaNewFile()
        Dim a As Integer = gsa.NodeAt(0, 0, 0, 0.001)
        Dim b As Integer = gsa.NodeAt(6, 0, 0, 0.001)
        Assert.Equal(a, gsa.NodeAt(0, 0, 0.0005, 0.001))
        Dim num As Integer = gsa.SetMember(0, "B1", 1, "uid", gsa.ListToString(New List(Of Integer) From {a, b}), 0, 0, Nothing, Nothing, GsaComUtil.MembType.beam, "", "")
        Assert.Equal(num, RevitUtil.EntityByCoordinate(gsa, New XYZ(0, 0, 0), New XYZ(6, 0, 0), "MEMB", 0.01))
        Assert.Equal(num, RevitUtil.EntityByCoordinate(gsa, New XYZ(6, 0, 0), New XYZ(0, 0, 0), "MEMB", 0.01))
        Assert.Equal(-1, RevitUtil.EntityByCoordinate(gsa, New XYZ(0, 0, 0), New XYZ(6, 1, 0), "MEMB", 0.01))
        Dim name As String = "", sid As String = "", topo As String = "", prop As Integer, orNode As Integer, beta As Double
        Dim releases As List(Of String) = Nothing, offsets As List(Of Double()) = Nothing
        Dim type As GsaComUtil.MembType
        Assert.True(gsa.Member(num, name, prop, sid, topo, orNode, beta, releases, offsets, type, "", ""))
        Assert.Equal({"B1", "uid", "1 2"}, {name, sid, topo})
        Assert.Equal(GsaComUtil.MembType.beam, type)
    End Sub

    <Fact>
    Public Sub NameToRevitLooksTheSectionUpInTheTableOfItsUse()
        Dim gsa As New GsaComUtil()
        Dim family As String = "", found As Boolean
        Assert.Equal("UC203x203x46", RevitUtil.NameToRevit("CAT UC UC203x203x46", GsaComUtil.SectionUsage.GSA_COLUMN, gsa, family, found))
        Assert.True(found)
        Assert.Equal("UC-Universal Columns", family)
        ' a column section is not in the framing table
        RevitUtil.NameToRevit("CAT UC UC203x203x46", GsaComUtil.SectionUsage.Beam, gsa, family, found)
        Assert.False(found)
    End Sub

    <Fact>
    Public Sub SectionDescriptionsAndLengthsConvertByTheirUnits()
        ' the description's own unit: centimetres scale by 10 into millimetres
        Assert.Equal("STD R(cm) 300 100", RevitUtil.GetModifiedSectionDes("STD R(cm) 30 10"))
        Assert.Equal("STD R 30 10", RevitUtil.GetModifiedSectionDes("STD R 30 10"))
        Dim gsa As New GsaComUtil()
        gsa.GsaNewFile()
        gsa.SetGsaModelUnits(GsaComUtil.Units.metric)
        Dim p As Double() = {1.0, 2.0, 0.3048}
        gsa.ChangeUnits(p)
        Assert.Equal(1.0 / 0.3048, p(0), 6)
        Assert.Equal(1.0, p(2), 6)
        gsa.SetGsaModelUnits(GsaComUtil.Units.imperial)
        Assert.Equal(1.0, gsa.m_cfactor, 6)
    End Sub

End Class
