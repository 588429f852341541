// Stand-in for the IDEA StatiCa connection program that the link starts on an IOM file: it opens
// the IOM model file (and the result file when given) and prints what they hold. With --register
// it writes its folder where its installer would, the registry key that the link reads.
using IdeaRS.OpenModel;
using IdeaRS.OpenModel.Result;
using Microsoft.Win32;
using System;

static class Program
{
    static int Main(string[] args)
    {
        if (args.Length == 0)
        {
            Console.Error.WriteLine("usage: IdeaConnection.exe model.xml [results.xml] | --register");
            return 2;
        }

        if (args[0] == "--register")
        {
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Classes\IDEAConnection.ideaFile\DefaultIcon"))
            {
                key.SetValue("", string.Format("\"{0}\",0", typeof(Program).Assembly.Location));
            }

            return 0;
        }

        OpenModel model = OpenModel.LoadFromXmlFile(args[0]);
        Console.WriteLine("{0}: {1} points, {2} members, {3} cross-sections, {4} materials, {5} connections",
            args[0], model.Point3D.Count, model.Member1D.Count, model.CrossSection.Count, model.Material.Count, model.ConnectionPoint.Count);
        if (args.Length > 1)
        {
            OpenModelResult results = OpenModelResult.LoadFromXmlFile(args[1]);
            Console.WriteLine("{0}: {1} member results, {2} node results", args[1], results.ResultOnMembers.Count, results.ResultOnNodes.Count);
        }

        return 0;
    }
}
