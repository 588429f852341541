Imports System.Diagnostics

''' <summary>
''' The add-in's commands run as Revit runs them: the host runner loads a model into the Revit
''' stand-in, calls ExportToGsa or ImportFromGsa, and presses through the add-in's own forms.
''' </summary>
Public Class RevitHostTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "gsrevit-" & Guid.NewGuid().ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
    End Sub

    ''' <summary>A folder of its own holding a copy of the example models.</summary>
    Private Function Work() As String
        Dim example As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "example")
        For Each file As String In Directory.GetFiles(example, "*", SearchOption.AllDirectories)
            Dim target As String = Path.Combine(dir, file.Substring(example.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            IO.File.Copy(file, target)
        Next
        Return dir
    End Function

    Private Shared Function Run(ByVal dir As String, ByVal ParamArray args As String()) As Integer
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RevitHost.exe") & """ " & String.Join(" ", args.Select(Function(a) """" & a & """")))
        info.WorkingDirectory = dir
        info.UseShellExecute = False
        Using p As Process = Process.Start(info)
            Assert.True(p.WaitForExit(120000), "the runner did not end")
            Return p.ExitCode
        End Using
    End Function

    Private Shared Function Records(ByVal file As String, ByVal keyword As String) As List(Of String())
        Return IO.File.ReadAllLines(file).Select(Function(l) l.Split(ControlChars.Tab)).Where(Function(f) f(0) = keyword).ToList()
    End Function

    ''' <summary>Adds the lines to the example model and exports it, with the steps taken on the mapping form.</summary>
    Private Function Export(ByVal steps As String, ByVal ParamArray lines As String()) As String
        IO.File.AppendAllLines(Path.Combine(dir, "model.txt"), lines)
        Assert.Equal(0, Run(dir, "export", "model.txt", "--out", "exported.txt", "--press", "ExportToGsaForm.okButton;" & steps & ";ModifyMapping.btnOK;ExportToGsaLogForm.closeButton"))
        Return Path.Combine(dir, "model.gwb")
    End Function

    ''' <summary>Updates the example model from its export with the wizard's options set, and gives the saved document.</summary>
    Private Function Update(ByVal ParamArray options As String()) As String()
        Assert.Equal(0, Run(dir, "update", "model.txt", "--out", "updated.txt", "--press",
            "MessageBoxForm.Yes;ImportFromGsaForm.gsaFilenameTextBox=model.gwb;" & String.Concat(options.Select(Function(o) "ImportFromGsaForm." & o & ";")) &
            "ImportFromGsaForm.NextButton;ImportFromGsaForm.NextButton;ImportFromGsaLogForm.closeButton"))
        Return IO.File.ReadAllLines(Path.Combine(dir, "updated.txt"))
    End Function

    <Fact>
    Public Sub ExportWritesTheModelsFrameAndSlabToGsa()
        Dim dir As String = Work()
        Dim gwb As String = Export("")
        ' four columns on two levels: eight nodes; four columns, four beams and the slab
        Assert.Equal(8, Records(gwb, "NODE").Count)
        Dim members = Records(gwb, "MEMB")
        Assert.Equal(4, members.Where(Function(m) m(4) = "E_COLUMN").Count)
        Assert.Equal(4, members.Where(Function(m) m(4) = "BEAM").Count)
        Assert.Single(members.Where(Function(m) m(4) = "SLAB" AndAlso m(7).Contains("4 6 8 2")))
        ' sections named from the mapping database, materials from the structural assets
        Assert.Equal({"CAT UC UC203x203x46", "CAT UB UB305x165x40"}, Records(gwb, "PROP_SEC").Select(Function(s) s(6)).ToArray())
        Assert.Equal({"MT_STEEL", "MT_CONCRETE"}, Records(gwb, "MAT").Select(Function(m) m(3)).ToArray())
        ' both sections are steel, as their types' material is
        Assert.All(Records(gwb, "PROP_SEC"), Sub(s) Assert.Equal(Pellenex.Gsa.DotNetHelpers.GsaComUtil.MembMat.mmSTEEL, [Enum].Parse(GetType(Pellenex.Gsa.DotNetHelpers.GsaComUtil.MembMat), s(4))))
        ' the slab's area load, on a polyline of its outline
        Assert.Equal("-100", Records(gwb, "LOAD_GRID_AREA").Single()(7))
        Assert.Contains("(5.999988,4.9999392)", Records(gwb, "POLYLINE").Single()(3))
        ' it lies on the second level, so on the grid surface of that level's grid plane
        Dim surface = Records(gwb, "GRID_SURFACE").Single(Function(s) s(1) = Records(gwb, "LOAD_GRID_AREA").Single()(3))
        Assert.Equal("Revit Level 'Level 2'", Records(gwb, "GRID_PLANE").Single(Function(p) p(1) = surface(3))(2))
        ' the second level is at 13.123 ft = 4.0 m
        Assert.Equal(3.99989, Double.Parse(Records(gwb, "NODE")(1)(6), Globalization.CultureInfo.InvariantCulture), 4)
    End Sub

    <Fact>
    Public Sub ImportCreatesTheMembersOfBothMappedSectionsAsColumnsAndBeams()
        Dim dir As String = Work()
        IO.File.Copy(Path.Combine(dir, "import.gwa"), Path.Combine(dir, "run.gwb"))
        ' the third section maps to no type: its member is left out when the user does not map it
        Assert.Equal(0, Run(dir, "import", "empty.txt", "--out", "saved.txt", "--press",
            "MessageBoxForm.Yes;ImportFromGsaForm.gsaFilenameTextBox=run.gwb;ImportFromGsaForm.NextButton;ImportFromGsaForm.NextButton;ImportFromGsaForm.NextButton;MessageBoxForm.No;ImportFromGsaLogForm.closeButton"))
        Dim saved As String() = IO.File.ReadAllLines(Path.Combine(dir, "saved.txt"))
        Assert.Equal(4, saved.Count(Function(l) l.StartsWith("column|UC-Universal Columns|UC254x254x73|Ground|First floor")))
        Assert.Equal(4, saved.Count(Function(l) l.StartsWith("beam|")))
        Assert.Equal(4, saved.Count(Function(l) l.StartsWith("beam|UB-Universal Beams|UB406x178x54|First floor")))
        ' GSA metres come in as Revit feet: the 6 m bay is 19.685 ft, and a column reaches the first floor at 4 m
        Assert.Contains(saved, Function(l) l.StartsWith("beam|") AndAlso l.Contains("|19.685039,0,13.12336|"))
        Assert.Contains(saved, Function(l) l.StartsWith("column|") AndAlso l.EndsWith("|19.685039,0,0|19.685039,0,13.12336"))
        ' the grid lines too, with the Grid Import box as it starts (ticked) and Grid Update not
        Assert.Equal({"grid|1|0,0,0|19.685039,0,0", "grid|2|0,0,0|0,16.404199,0"}, saved.Where(Function(l) l.StartsWith("grid|")).ToArray())
        ' the import writes its sync data (the model sid) back to the GSA file
        Assert.Single(Records(Path.Combine(dir, "run.gwb"), "SID_MODEL"))
    End Sub

    <Fact>
    Public Sub AnUnmappedSectionComesInAsANewTypeThroughAHighLevelMapping()
        Dim dir As String = Work()
        IO.File.Copy(Path.Combine(dir, "import.gwa"), Path.Combine(dir, "run.gwb"))
        ' CAT UB UB533x210x92 is in no mapping table; the row typed on the mappings page maps its numbers
        ' onto a type of the beam family, whose first type loaded (UB406x178x54) is the template
        Assert.Equal(0, Run(dir, "import", "empty.txt", "--out", "saved.txt", "--press",
            "MessageBoxForm.Yes;ImportFromGsaForm.gsaFilenameTextBox=run.gwb;ImportFromGsaForm.NextButton;" &
            "ImportFromGsaForm.grdHighLevelMapping[0,0]=CAT UB UB[h][b][m];ImportFromGsaForm.grdHighLevelMapping[0,1]=UB-Universal Beams[h][b][m];" &
            "ImportFromGsaForm.NextButton;FamilyCreation.btnOK;ImportFromGsaForm.NextButton;ImportFromGsaLogForm.closeButton"))
        Dim saved As String() = IO.File.ReadAllLines(Path.Combine(dir, "saved.txt"))
        ' the new type has the section's depth and width, 533 mm and 210 mm, in feet
        Dim sizes = saved.Single(Function(l) l.StartsWith("symbol|UB-Universal Beams|UB533x210x92_gsa_prop3|")).Split("|"c)(5).Split(";"c) _
            .ToDictionary(Function(p) p.Split("="c)(0), Function(p) Double.Parse(p.Split("="c)(1), Globalization.CultureInfo.InvariantCulture))
        Assert.Equal(533 / 304.8, sizes("h:PG_STRUCTURAL_SECTION_GEOMETRY"), 6)
        Assert.Equal(210 / 304.8, sizes("b:PG_STRUCTURAL_SECTION_GEOMETRY"), 6)
        ' and the section's member comes in with it
        Assert.Single(saved.Where(Function(l) l.StartsWith("beam|UB-Universal Beams|UB533x210x92_gsa_prop3|First floor|0,0,13.12336|19.685039,16.404199,13.12336")))
    End Sub

    <Fact>
    Public Sub ExportOfAModelWithNoStructureEndsInTheLogNotAThrow()
        Dim dir As String = Work()
        Assert.Equal(0, Run(dir, "export", "empty.txt", "--out", "saved.txt", "--press", "ExportToGsaForm.okButton;ExportToGsaLogForm.closeButton"))
        Assert.Empty(Records(Path.Combine(dir, "empty.gwb"), "MEMB"))
        Assert.Contains("Number of new Elements = 0", IO.File.ReadAllText(Path.Combine(dir, "empty.rtf")))
    End Sub

    <Theory>
    <InlineData("1 2")>
    <InlineData("2 1")>
    Public Sub UpdateFromTheExportedFileFindsEveryElementByItsSidAndMovesAColumnMovedInGsa(ByVal topology As String)
        Dim dir As String = Work()
        Dim gwb As String = Export("")
        ' in GSA, the column at the origin, drawn upwards or downwards, moves 1 m along -x and its foot rises 0.5 m
        IO.File.WriteAllLines(gwb, IO.File.ReadAllLines(gwb).Select(Function(l) l.Split(ControlChars.Tab)).Select(Function(f)
            If f(0) = "NODE" AndAlso (f(1) = "1" OrElse f(1) = "2") Then f(4) = "-1"
            If f(0) = "NODE" AndAlso f(1) = "1" Then f(6) = "0.5"
            If f(0) = "MEMB" AndAlso f(1) = "1" Then f(7) = topology
            Return String.Join(ControlChars.Tab, f)
        End Function))
        Dim updated As String() = Update()
        ' the export's model sid is read back, so nothing is created twice
        Assert.DoesNotContain("not exported from a GsRevit session", IO.File.ReadAllText(Path.Combine(dir, "model.rtf")))
        Dim exported As String() = IO.File.ReadAllLines(Path.Combine(dir, "exported.txt"))
        Assert.Equal(exported.Length, updated.Length)
        ' the column, from its raised foot to its top level, and the two beams on its top
        Assert.Contains("column|UC-Universal Columns|UC203x203x46|Level 1|Level 2|-3.28084,0,1.64042|-3.28084,0,13.123", updated)
        Assert.Equal(3, updated.Except(exported).Count())
        Assert.Equal(2, updated.Count(Function(l) l.StartsWith("beam|") AndAlso l.Contains("-3.28084,0,13.123")))
    End Sub

    <Fact>
    Public Sub ExportWritesALineLoadAsOneAndAPointLoadAtItsPoint()
        Work()
        Dim gwb As String = Export("", "lineload|Cladding|DL1|0,0,-5|0,0,13.123|10,0,13.123", "pointload|Plant|DL1|0,0,-7|10,5,13.123")
        Assert.Single(Records(gwb, "LOAD_GRID_AREA"))
        Assert.Equal({"Z", "-5", "-5"}, Records(gwb, "LOAD_GRID_LINE").Single().Skip(6).Take(3))
        Assert.Equal({"3.048", "1.524", "1", "Z", "-7"}, Records(gwb, "LOAD_GRID_POINT").Single().Skip(4).Take(5))
    End Sub

    <Fact>
    Public Sub ExportNumbersSectionsAnd2DPropertiesApartAndOverwritesNone()
        Work()
        ' the column types take 2, which the beams had, and 3; the slab is given 5, where the 2D numbers start
        Dim gwb As String = Export("ModifyMapping.txtColumn=2;ModifyMapping.txt2dstarting=5;ModifyMapping.dgupdateSectionInfo[2,4]=5",
            "walltype|Wall 200|0.6562|Concrete C30", "wall|Wall 200|Level 1|0,0|19.685,0|13.123",
            "symbol|UC-Universal Columns|UC254x254x73|Structural Columns|Steel S355", "column|UC-Universal Columns|UC254x254x73|Level 1|Level 2|30,0")
        Assert.Equal({"2 CAT UC UC203x203x46", "3 CAT UC UC254x254x73", "4 CAT UB UB305x165x40"}, Records(gwb, "PROP_SEC").Select(Function(s) s(1) & " " & s(6)))
        Assert.Equal({"5", "6"}, Records(gwb, "PROP_2D").Select(Function(p) p(1)))
    End Sub

    <Fact>
    Public Sub UpdateShiftsGridsLikeMembersAndDeletesOnlyThoseGoneFromGsa()
        Work()
        Dim gwb As String = Export("", "grid|A|0,0,0|10,0,0|1", "grid|B|0,5,0|10,5,0|2", "grid|C|0,10,0|10,10,0|3", "grid|D|0,9.84252,0|-9.84252,0,0|4|-6.959713,6.959713,0")
        ' in GSA, lines 1 and 3 are deleted, line 2 loses its sid and a line 5 is drawn
        IO.File.WriteAllLines(gwb, IO.File.ReadAllLines(gwb).Where(Function(l) Not Text.RegularExpressions.Regex.IsMatch(l, "^(GRID_LINE\t[13]|SID_GRID_LINE\t[123])\t")) _
            .Append("GRID_LINE,5,E,LINE,0,0,3.048,0,0".Replace(",", vbTab)))
        Assert.Equal({"grid|B|2,5,0|12,5,0", "grid|D|2,9.84252,0|-7.84252,0,0", "grid|E|2,0,0|12,0,0"},
            Update("txtX=2", "chkGridUpdate", "chkdelete", "chkMismatchID").Where(Function(l) l.StartsWith("grid|")))
    End Sub

    <Fact>
    Public Sub UpdateByCoordinatesFindsTheShiftedFrames()
        Work()
        Dim gwb As String = Export("")
        ' the GSA model lies 10 ft along -x, and the shift takes it back
        IO.File.WriteAllLines(gwb, IO.File.ReadAllLines(gwb).Select(Function(l) l.Split(ControlChars.Tab)).Select(Function(f)
            If f(0) = "NODE" Then f(4) = Str(Val(f(4)) - 3.048).Trim()
            Return String.Join(ControlChars.Tab, f)
        End Function))
        Assert.Equal(8, Update("txtX=10", "rbCoordinate").Count(Function(l) l.StartsWith("column|") OrElse l.StartsWith("beam|")))
    End Sub

    <Theory>
    <InlineData("chkSlabImport=false", "floor|Slab 200|Level 2|0,0,", "wall|Wall 200|Level 1|21.685,0,0|2,0,0")>
    <InlineData("chkWallImport=false", "floor|Slab 200|Level 2|21.685,0,", "wall|Wall 200|Level 1|0,0,")>
    Public Sub ForceUpdateKeepsWhatItCannotRebuild(ByVal importOff As String, ByVal floor As String, ByVal wall As String)
        Work()
        Export("", "walltype|Wall 200|0.6562|Concrete C30", "wall|Wall 200|Level 1|0,0|19.685,0|13.123")
        ' the one that is rebuilt shows the shift
        Dim updated As String() = Update("txtX=2", "chkForceUpdate", importOff)
        Assert.StartsWith(floor, updated.Single(Function(l) l.StartsWith("floor|")))
        Assert.StartsWith(wall, updated.Single(Function(l) l.StartsWith("wall|")))
    End Sub

End Class
