Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

''' <summary>The add-in's section mappings and family types, on the Revit stand-in.</summary>
Public Class MappingTests

    Private Shared Function Project() As UIApplication
        Dim app As New Autodesk.Revit.ApplicationServices.Application()
        app.LibraryPaths("Families") = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "example", "families")
        Return New UIApplication(app, New Document())
    End Function

    <Fact>
    Public Sub HighLevelMappingsSavedInTheProjectShowInItsGridAgain()
        Dim uiApp = Project()
        Dim edited As New DataGridView()
        edited.Columns.Add("gsa", "GSA Format")
        edited.Columns.Add("revit", "Revit Format")
        edited.Rows.Add("CAT UB UB[d]", "UB-Universal Beams>UB[d]")
        Assert.True(RevitUtil.SaveHighLevelMapping(uiApp, edited))
        Dim table As New DataTable()
        table.Columns.Add("GSA Format")
        table.Columns.Add("Revit Format")
        Using form As New Form()
            Dim grid As New DataGridView()
            form.Controls.Add(grid)
            form.Show()
            Assert.True(RevitUtil.LoadHighLevelMapping(uiApp, grid, table))
            Application.DoEvents()
            ' the saved row, then the grid's line for a new one
            Assert.Equal(2, grid.Rows.Count)
            Assert.Equal({"CAT UB UB[d]", "UB-Universal Beams>UB[d]"}, {grid.Rows(0).Cells(0).Value, grid.Rows(0).Cells(1).Value})
        End Using
    End Sub

    <Fact>
    Public Sub A2DFamilyTypeLoadsFromTheFileTheLibrarySearchFinds()
        Dim uiApp = Project()
        Dim name As String = "UB406x178x54", uid As String = ""
        Assert.True(RevitUtil.LoadFamilySymbol2D(uiApp, name, "UB-Universal Beams.rfa", uid, False))
        Assert.Equal("UB-Universal Beams>UB406x178x54", name)
        Assert.NotEmpty(uid)
        ' no such file in the library and no such type in the project
        Assert.False(RevitUtil.LoadFamilySymbol2D(uiApp, "Slab 300", "Slabs.rfa", uid, False))
    End Sub

    <Theory>
    <InlineData("r", "h b", "600 300", "STD R 600x300")>
    <InlineData("ub", "Height Width Flange_Thickness Web_Thickness", "400 200 16 10", "400x200x16x10")>
    <InlineData("gi", "D Wt Wb Tt Tb t", "900 300 400 20 30 12", "STD GI 900x300x400x20x30x12")>
    Public Sub ASizeNoTypeHasBecomesANewTypeInFeet(ByVal profile As String, ByVal parameters As String, ByVal millimetres As String, ByVal name As String)
        Dim uiApp = Project()
        Dim names = parameters.Split().Select(Function(n) n.Replace("_", " ")).ToList()
        Dim sizes = millimetres.Split().Select(Function(mm) Decimal.Parse(mm) / 304.8D).ToList()
        ' the family's one type differs in the last size but one alone (for "gi", the bottom flange)
        Dim template = uiApp.ActiveUIDocument.Document.Add(New FamilySymbol With {.FamilyName = "Beams"})
        For i As Integer = 0 To names.Count - 1
            template.AddParameter(names(i), StorageType.Double, If(i = names.Count - 2, 5.0, CDbl(sizes(i))))
        Next
        Dim made = RevitUtil.LoopSymbol("", "Beams", profile, sizes, Nothing, uiApp)
        Assert.EndsWith(name, made.Name)
        Assert.Equal(sizes.Select(Function(s) CDbl(s)), names.Select(Function(n) made.LookupParameter(n).AsDouble()))
        Assert.Equal(5.0, template.LookupParameter(names(names.Count - 2)).AsDouble())
        Assert.Same(made, RevitUtil.LoopSymbol("", "Beams", profile, sizes, Nothing, uiApp))
    End Sub

End Class
