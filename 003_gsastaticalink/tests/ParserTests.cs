/*
 * Tests the material, element-offset, command-record and CSV parsers on hand-written GWA records
 * and text. The material tests store one MAT_STEEL record in an in-memory GsaStandIn.ComAuto with
 * a SET command. They point the static MaterialHelper.Warnings at a list and then convert material
 * 1. The offset tests read the nodal-offset entry from the property bag that GetProperties
 * returns. The CSV tests feed a StringReader and read records until null.
 */
using gsa_statica_link;
using IdeaRS.OpenModel.Material;
using Interop.Gsa_10_3;
using System.Collections.Generic;
using System.IO;
using System.Windows.Media.Media3D;
using Xunit;

public class MaterialTests
{
    /// <summary>
    /// The grade sits in quotes so that a grade containing a space stays one field; string.Format
    /// fills in {0}.
    /// </summary>
    const string Steel = "MAT_STEEL.3,1,MAT.11,\"{0}\",2.05e11,3.55e8,0.3,7.88e10,7850,1.2e-5,3.55e8,4.7e8,0.05,0";

    static Material Convert(string grade, List<string> warnings)
    {
        var gsa = new GsaStandIn.ComAuto();
        // With the "SET," prefix, GwaCommand stores the rest as a record under number 1, its
        // second field.
        gsa.GwaCommand("SET," + string.Format(Steel, grade));
        // This is a static list, so each call redirects where the following conversion reports its
        // warnings.
        MaterialHelper.Warnings = warnings;
        return MaterialHelper.GetStaticaMaterial(gsa, MaterialType.STEEL, 1, null);
    }

    [Fact]
    public void SteelGradesGetTheirReducedStrengths()
    {
        var warnings = new List<string>();
        var steel = (MatSteelEc2)Convert("S275 JR", warnings);
        // fy and fu equal the record's 3.55e8 and 4.7e8 even for S275, while fy40 (255e6) and fu40
        // (410e6) follow the grade.
        Assert.Equal(("S275 JR", 2.05e11, 0.3, 355e6, 470e6, 255e6, 410e6), (steel.Name, steel.E, steel.Poisson, steel.fy, steel.fu, steel.fy40, steel.fu40));
        Assert.Empty(warnings);
    }

    [Fact]
    public void NumbersAreReadWithADotDecimalUnderACommaCulture()
    {
        var culture = System.Globalization.CultureInfo.CurrentCulture;
        // de-DE treats '.' as a group separator, so parsing "0.3" with the current culture would
        // give 3.
        System.Globalization.CultureInfo.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
        try
        {
            var steel = (MatSteelEc2)Convert("S355", new List<string>());
            Assert.Equal((2.05e11, 0.3), (steel.E, steel.Poisson));
            var offsets = (Vector3D[])GWAElementOutputParser.GetProperties("EL.4,7,B,NO_RGB,BEAM,1,1,1,2,0,0,NO_RLS,0.1,0.2,0.3,0.4")[Constants.NodalOffsetPropertyName];
            Assert.Equal((0.1, 0.2), (offsets[0].X, offsets[1].X));
        }
        finally
        {
            // Restoring the culture in finally keeps the comma culture from leaking into later
            // tests on this thread.
            System.Globalization.CultureInfo.CurrentCulture = culture;
        }
    }

    [Fact]
    public void UnknownOrShortGradesGiveZeroAndWarnings()
    {
        var warnings = new List<string>();
        // An unknown grade leaves fy40 at 0 rather than throwing.
        Assert.Equal(0, ((MatSteel)Convert("S690", warnings)).fy40);
        Convert("S3", warnings);
        // The same list collects from both calls, two warnings each, with the ultimate-strength
        // warning before the yield one.
        Assert.Equal(new[] { "No ultimate strength found for S690.", "No yield strength found for S690.", "No ultimate strength found for S3.", "No yield strength found for S3." }, warnings);
    }

    [Fact]
    public void OnlySteelConverts()
    {
        // The store is empty, so this only shows that a non-steel type throws.
        Assert.Throws<GSAStaticaMaterialException>(() => MaterialHelper.GetStaticaMaterial(new GsaStandIn.ComAuto(), MaterialType.CONCRETE, 1, null));
    }

    [Fact]
    public void ARecordOtherThanSteelIsRefused()
    {
        // The first record has the wrong keyword; the second has a record number that is not
        // numeric.
        Assert.Throws<GSAStaticaException>(() => new GWACommandOutputParser("MAT_CONCRETE.17,1,MAT.11,C30").GetMatSteel());
        Assert.Throws<GSAStaticaException>(() => new GWACommandOutputParser("MAT_STEEL.3,x,MAT.11,S355").GetMatSteel());
    }
}

public class ElementOffsetTests
{
    static Vector3D[] Offsets(string record) => (Vector3D[])GWAElementOutputParser.GetProperties(record)[Constants.NodalOffsetPropertyName];

    [Fact]
    public void OffsetsFollowNoReleases()
    {
        // The four numbers after NO_RLS are x at end 1 (0.1), x at end 2 (0.2), then y (0.3) and z
        // (0.4), shared by both ends.
        var offsets = Offsets("EL.4,7,B,NO_RGB,BEAM,1,1,1,2,0,0,NO_RLS,0.1,0.2,0.3,0.4");
        Assert.Equal((0.1, 0.3, 0.4), (offsets[0].X, offsets[0].Y, offsets[0].Z));
        Assert.Equal((0.2, 0.3, 0.4), (offsets[1].X, offsets[1].Y, offsets[1].Z));
    }

    [Fact]
    public void OffsetsFollowTheReleaseCodes()
    {
        // With RLS, the two release-code fields come before the offsets, so the offsets start two
        // fields later.
        var offsets = Offsets("EL.4,7,B,NO_RGB,BEAM,1,1,1,2,0,0,RLS,FFFFRR,FFFFRR,0.1,0.2,0.3,0.4");
        Assert.Equal((0.1, 0.2, 0.4), (offsets[0].X, offsets[1].X, offsets[1].Z));
    }

    [Fact]
    public void ShortOtherVersionAndNonNumericRecordsAreRefused()
    {
        // Records are refused when the offsets are missing, when the version is EL.2, and when an
        // offset is not numeric.
        Assert.Throws<RecordFormatException>(() => Offsets("EL.4,7,B,NO_RGB,BEAM,1,1,1,2,0,0,NO_RLS"));
        Assert.Throws<RecordFormatException>(() => Offsets("EL.2,7,B,NO_RGB,BEAM,1,1,1,2,0,0,NO_RLS,0,0,0,0"));
        var ex = Assert.Throws<GSAStaticaException>(() => Offsets("EL.4,7,B,NO_RGB,BEAM,1,1,1,2,0,0,NO_RLS,0,x,0,0"));
        // The 7 is the element number, taken from the record's second field.
        Assert.Equal("Nodal offsets for element 7 are not numeric.", ex.Message);
    }
}

public class CSVReaderTests
{
    [Fact]
    public void QuotedFieldsKeepCommasQuotesAndLineBreaks()
    {
        // true makes the first line the header. Inside quotes, a doubled quote becomes one quote
        // and the line break is kept.
        var reader = new CSVReader(new StringReader("a,b,c\n1,\"x, \"\"y\"\"\",\"two\nlines\"\n2\n"), true);
        Assert.Equal(new[] { "a", "b", "c" }, reader.Header);
        // The line break inside the quoted field comes back as Environment.NewLine; the Replace
        // makes the expected value match on any platform.
        Assert.Equal(new[] { "1", "x, \"y\"", "two\r\nlines".Replace("\r\n", System.Environment.NewLine) }, reader.ReadRecord());
        // A short row is padded with empty strings up to the header's three columns.
        Assert.Equal(new[] { "2", "", "" }, reader.ReadRecord());
        Assert.Null(reader.ReadRecord());
    }

    [Fact]
    public void BadQuotingIsAnError()
    {
        // Assert.Throws needs exactly System.Exception. The first input has a quote inside an
        // unquoted field; the second has text after a closing quote.
        Assert.Throws<System.Exception>(() => new CSVReader(new StringReader("a\"b,c"), false).ReadRecord());
        Assert.Throws<System.Exception>(() => new CSVReader(new StringReader("\"a\" b"), false).ReadRecord());
    }
}
