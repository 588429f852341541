using GSAStaticaLink;
using Interop.Gsa_10_3;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;

namespace gsa_statica_link
{
    /// <summary>
    /// Creates links between IDEA Statica and GSA.
    /// </summary>
    public class GSAStaticaLinkFactory : IGSAStaticaLinkFactory
    {
         /// <summary>
         /// Any construction failure is wrapped with the inner exception's text in the message.
         /// </summary>
         public IGSAStaticaLink CreateInstance(string gsaProjectPath, string iomFilePath, string iomResultFilePath, IProgress<string> progressReporter)
        {
            try
            {
                return new GSAStaticaLink(GetGSA, gsaProjectPath, iomFilePath, iomResultFilePath, progressReporter);
            }
            catch (Exception thrown)
            {
                throw new Exception(string.Format("IDEA Statica Connection not found {0}.", thrown));
            }
        }

        /// <summary>
        /// Creates the GSA COM object from its class id; this throws if the class is not
        /// registered.
        /// </summary>
        ComAuto GetGSA()
        {
            Type oGSAType = null;
            Guid oGSAGuid;
            oGSAGuid = new Guid("77644F17-E6EB-49E3-AA35-39CC6A3484C9");
            // Mono has no COM class registry: there the class that carries the id is found among the
            // program's own assemblies.
            oGSAType = Type.GetType("Mono.Runtime") == null ? System.Runtime.InteropServices.Marshal.GetTypeFromCLSID(oGSAGuid)
                : Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll").SelectMany(f => Assembly.LoadFrom(f).GetTypes()).First(t => t.IsClass && t.GUID == oGSAGuid);
            var oGSAObj = Activator.CreateInstance(oGSAType);
            return (ComAuto)oGSAObj;
        }

        /// <summary>
        /// Reads the default icon path from the registry and takes the folder of the first
        /// comma-separated field. A missing key throws.
        /// </summary>
        internal static string GetIDEAStaticaConnectionPath()
        {
            using (RegistryKey ideaConnectionKey =
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                       @"SOFTWARE\Classes\IDEAConnection.ideaFile\DefaultIcon", false))
            using (System.IO.StringReader sreader = new StringReader((string)ideaConnectionKey.GetValue("")))
            {

                CSVReader csvReader = new CSVReader(sreader, false);

                List<string> fields = csvReader.ReadRecord();

                return Path.GetDirectoryName(fields[0]);

            }


        }

    }
}
