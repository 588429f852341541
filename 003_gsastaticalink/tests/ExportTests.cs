/*
 * Runs the whole GSA-to-IDEA export on sample .gwa files and checks the open-model and results XML
 * it writes. The Export helper builds a link through the factory with two temporary output files,
 * opens the model, exports the chosen nodes for one combination case, and then closes the model.
 * It returns the link so that tests can read its Warnings. Tests then load both files back with
 * the OpenModel and OpenModelResult loaders.
 */
using gsa_statica_link;
using IdeaRS.OpenModel;
using IdeaRS.OpenModel.Material;
using IdeaRS.OpenModel.Result;
using System;
using System.IO;
using System.Linq;
using Xunit;

public class ExportTests
{
    /// <summary>
    /// Names resolve against the test assembly's base directory, so the .gwa files must be copied
    /// next to the built tests.
    /// </summary>
    static string Data(string name) => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name);

    static IGSAStaticaLink Export(string gwa, int[] nodes, string combinationCase, out string iom, out string iomResults)
    {
        // GetTempFileName creates an empty file with a unique name; the export fills this file in.
        iom = Path.GetTempFileName();
        iomResults = Path.GetTempFileName();
        IGSAStaticaLink link = new GSAStaticaLinkFactory().CreateInstance(Data(gwa), iom, iomResults, null);
        // OpenGSAModel must come before Export; the finally block below depends on it having
        // succeeded.
        link.OpenGSAModel();
        try
        {
            link.Export(nodes, combinationCase, 0.001);
        }
        finally
        {
            // Runs even when Export throws, as in the unknown-case test, so the model is closed
            // before the exception reaches the test.
            link.CloseGSAModel();
        }

        return link;
    }

    [Fact]
    public void ExportWritesTheConnectionsWithTheirMembersMaterialAndForces()
    {
        var link = Export("sample.gwa", new[] { 2, 3 }, "C1", out string iom, out string iomResults);
        var model = OpenModel.LoadFromXmlFile(iom);
        var results = OpenModelResult.LoadFromXmlFile(iomResults);

        Assert.Empty(link.Warnings);
        // There is one count per connection point, in order: node 2 joins two members and node 3
        // joins three.
        Assert.Equal(new[] { 2, 3 }, model.ConnectionPoint.Select(c => c.ConnectedMembers.Count));
        Assert.Equal(4, model.Member1D.Count);
        var steel = Assert.IsType<MatSteelEc2>(Assert.Single(model.Material));
        // A tuple lets one Assert compare all three values at once; fy40 (335e6) is lower than fy
        // (355e6).
        Assert.Equal(("S355", 355e6, 335e6), (steel.Name, steel.fy, steel.fy40));
        Assert.Equal(new[] { "UC254/254/73", "UB406/178/60", "RHS300x200x10" }, model.CrossSection.Select(c => c.Name));
        var beam = model.Element1D.Single(e => e.Name == "E2");
        Assert.Equal((2, 3, 0.13, 0.05), (beam.BeginNode, beam.EndNode, beam.EccentricityBegin.X, beam.EccentricityEnd.Z));

        // Element 1 meets node 2 at its second end, element 2 at its first.
        var atNode2 = results.ResultOnMembers.Take(2).ToArray();
        Assert.Equal((1, -118000.0), (atNode2[0].End, atNode2[0].Forces.N));
        Assert.Equal((0, -60000.0, -40000.0), (atNode2[1].End, atNode2[1].Forces.Qy, atNode2[1].Forces.Mz));
        var sum = results.ResultOnNodes.Single(r => r.Node == 2).Forces;
        // The node total matches neither member's value alone: N is -126000 against -118000, and
        // Mz is 0 against -40000.
        Assert.Equal((-126000.0, -52000.0, 0.0), (sum.N, sum.Qy, sum.Mz));
    }

    [Fact]
    public void NodesWithNoElementAndNonSteelElementsGoToWarnings()
    {
        // The discard drops the results path, because only the model and the warnings are checked
        // here.
        var link = Export("second.gwa", new[] { 2, 9 }, "C2", out string iom, out _);
        var model = OpenModel.LoadFromXmlFile(iom);

        // Order matters: the material warning comes before the node warning, and the export still
        // finishes instead of throwing.
        Assert.Equal(new[] { "Unrecognized material type CONCRETE. Element 1 is left out.", "Node 9 is not connected to any element." }, link.Warnings);
        Assert.Equal("M2", Assert.Single(model.Member1D).Name);
        Assert.Equal(2, Assert.Single(model.ConnectionPoint).Node);
    }

    [Fact]
    public void AnUnknownCombinationCaseThrows()
    {
        var ex = Assert.Throws<GSAStaticaException>(() => Export("sample.gwa", new[] { 2 }, "C9", out _, out _));
        Assert.Equal("Combination case C9 not found.", ex.Message);
    }

    [Fact]
    public void AMissingModelCannotBeOpened()
    {
        // CreateInstance accepts a path that does not exist; the failure only shows once
        // OpenGSAModel is called.
        var link = new GSAStaticaLinkFactory().CreateInstance(Data("missing.gwa"), "a.xml", "b.xml", null);
        Assert.Throws<GSAStaticaException>(() => link.OpenGSAModel());
    }
}
