// The caller's part of the link: exports the connections at the given nodes of a GSA model for
// one combination case to IOM files, prints the files written and the warnings, and with --open
// starts the connection program on them.
using gsa_statica_link;
using System;
using System.IO;
using System.Linq;
using System.Threading;

static class Program
{
    static int Main(string[] args)
    {
        if (args.Length < 3)
        {
            Console.Error.WriteLine("usage: GSAStaticaLinkExample.exe model.gwa nodes(1,2,...) case [--open]");
            return 2;
        }

        string gwa = Path.GetFullPath(args[0]);
        int[] nodes = args[1].Split(',').Select(int.Parse).ToArray();
        string iom = Path.ChangeExtension(gwa, ".iom.xml");
        string iomResults = Path.ChangeExtension(gwa, ".iomres.xml");
        SynchronizationContext.SetSynchronizationContext(new SynchronizationContext());
        var progress = new StringProgressReporter(Console.WriteLine);

        using (IGSAStaticaLink link = new GSAStaticaLinkFactory().CreateInstance(gwa, iom, iomResults, progress))
        {
            link.OpenGSAModel();
            try
            {
                link.Export(nodes, args[2], 0.001);
            }
            catch (GSAStaticaException ex)
            {
                Console.WriteLine("Export failed: " + ex.Message);
                return 1;
            }
            finally
            {
                link.CloseGSAModel();
            }

            Console.WriteLine("Written: " + iom);
            Console.WriteLine("Written: " + iomResults);
            foreach (string warning in link.Warnings)
            {
                Console.WriteLine("Warning: " + warning);
            }

            if (args.Contains("--open"))
            {
                link.OpenIOMFile();
            }
        }

        return 0;
    }
}
