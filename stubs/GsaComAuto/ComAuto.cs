// Stand-in for the GSA analysis program's COM automation object (class id 77644F17-..., ProgId
// "Gsa.ComAuto"). GSA is not to be had here, so this class keeps GWA records in memory by keyword and
// number, opens and saves them as a plain .gwa text file (one record a line, fields split by tabs),
// answers the GWA command text it is sent, and gives results (Output_*) from RESULT records held in
// that file: RESULT, case, data group (data ref rounded down to 1000), entity, position, values...
// where value k is the component of data ref group + k. It computes no analysis.
using Interop.Gsa_10_3;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;

[assembly: ComVisible(true)]

namespace GsaStandIn
{
    [ComVisible(true), Guid("77644F17-E6EB-49E3-AA35-39CC6A3484C9"), ProgId("Gsa.ComAuto")]
    public class ComAuto : Interop.Gsa_10_3.ComAuto
    {
        readonly Dictionary<string, SortedDictionary<int, string[]>> records = new Dictionary<string, SortedDictionary<int, string[]>>();
        readonly List<string[]> results = new List<string[]>();
        string path, outputCase;
        int outputGroup, outputComponent;

        static string Keyword(string token) => token.Split('.')[0].Trim().ToUpperInvariant();

        SortedDictionary<int, string[]> Table(string keyword)
        {
            if (!records.TryGetValue(keyword, out var table)) records[keyword] = table = new SortedDictionary<int, string[]>();
            return table;
        }

        IEnumerable<string[]> All(string keyword) => Table(keyword).Values;

        string[] Get(string keyword, int num) => Table(keyword).TryGetValue(num, out var fields) ? fields : null;

        /// <summary>Stores one record; a record with no number of its own is kept under its keyword.</summary>
        void Set(string[] fields)
        {
            string keyword = Keyword(fields[0]);
            if (keyword == "RESULT") { results.Add(fields); return; }
            int num;
            if (fields.Length < 2 || !int.TryParse(fields[1], out num)) num = 0;
            Table(keyword)[num] = fields;
        }

        public short NewFile()
        {
            records.Clear();
            results.Clear();
            path = null;
            return 0;
        }

        public short Open(string sPathName)
        {
            if (!File.Exists(sPathName)) return 1;
            NewFile();
            foreach (string line in File.ReadAllLines(sPathName))
            {
                if (line.Trim().Length == 0 || line.StartsWith("!")) continue;
                Set(line.Split(line.Contains("\t") ? '\t' : ','));
            }
            path = sPathName;
            return 0;
        }

        public short Save() => path == null ? (short)1 : SaveAs(path);

        public short SaveAs(string sPathName)
        {
            var lines = records.Values.SelectMany(t => t.Values).Concat(results).Select(f => string.Join("\t", f));
            File.WriteAllLines(sPathName, lines);
            path = sPathName;
            return 0;
        }

        public short Close()
        {
            NewFile();
            return 0;
        }

        /// <summary>
        /// Answers SET, GET, EXIST, HIGHEST, DELETE and GET_ALL; a bare record line is a SET.
        /// </summary>
        public object GwaCommand(string sCommand)
        {
            string[] fields = Fields(sCommand);
            string command = fields[0].Trim().ToUpperInvariant();
            int num = 0;
            if (fields.Length > 2) int.TryParse(fields[2], out num);
            switch (command)
            {
                case "SET":
                    Set(fields.Skip(1).ToArray());
                    return 1;
                case "GET":
                    string[] record = Get(Keyword(fields[1]), num);
                    return record == null ? "" : string.Join(",", record);
                case "EXIST":
                    return Get(Keyword(fields[1]), num) == null ? 0 : 1;
                case "HIGHEST":
                    var table = Table(Keyword(fields[1]));
                    return table.Count == 0 ? 0 : table.Keys.Max();
                case "DELETE":
                    return Table(Keyword(fields[1])).Remove(num) ? 1 : 0;
                case "GET_ALL":
                    return string.Join("\n", All(Keyword(fields[1])).Select(f => string.Join(",", f)));
                default:
                    Set(fields);
                    return 1;
            }
        }

        /// <summary>The comma-separated fields of a command; a field in double quotes keeps its commas.</summary>
        static string[] Fields(string line)
        {
            var fields = new List<string>();
            int start = 0;
            bool quoted = false;
            for (int i = 0; i < line.Length; i++)
            {
                if (line[i] == '"') quoted = !quoted;
                else if (line[i] == ',' && !quoted) { fields.Add(line.Substring(start, i - start)); start = i + 1; }
            }
            fields.Add(line.Substring(start));
            return fields.ToArray();
        }

        /// <summary>The field at a zero-based index of a comma-separated line, or "" past its end.</summary>
        public string Arg(int iIndex, string sLine)
        {
            string[] fields = sLine.Split(',');
            return iIndex < fields.Length ? fields[iIndex] : "";
        }

        public short Output_Init(int iFlags, string sAxis, string sCase, int iDataRef, int iNumEqInt1DPos)
        {
            outputCase = sCase;
            outputGroup = iDataRef / 1000 * 1000;
            outputComponent = iDataRef - outputGroup;
            return (short)(results.Any(r => r[1] == sCase) ? 0 : 1);
        }

        IEnumerable<string[]> OutputRows(int iRef) =>
            results.Where(r => r[1] == outputCase && r[2] == outputGroup.ToString() && r[3] == iRef.ToString());

        public float Output_UnitFactor() => 1f;

        public short Output_DataExist(int iRef) => (short)(OutputRows(iRef).Any() ? 1 : 0);

        public int Output_NumElemPos(int iRef) => OutputRows(iRef).Count();

        public object Output_Extract(int iRef, int iPos)
        {
            string[] row = OutputRows(iRef).First(r => r[4] == iPos.ToString());
            return double.Parse(row[4 + outputComponent], CultureInfo.InvariantCulture);
        }

        /// <summary>Case kinds: A is an analysis case (ANAL record), C a combination (COMBINATION record).</summary>
        public short CaseExist(string sCaseOp, int iRef)
        {
            string keyword = sCaseOp.ToUpperInvariant() == "C" ? "COMBINATION" : "ANAL";
            return (short)(Get(keyword, iRef) == null ? 0 : 1);
        }

        public int CaseNumPerm(string sCaseOp, int iRef) => throw new NotSupportedException();
        public int MembNumElem(int iRef) => throw new NotSupportedException();
        public int MembElemNum(int iRef, int iIdx) => throw new NotSupportedException();
        public int ElemMembNum(int iRef) => throw new NotSupportedException();

        static int TopoCount(string type)
        {
            switch (type)
            {
                case "TRI3": return 3;
                case "QUAD4": case "TETRA4": return 4;
                case "PYRAMID5": return 5;
                case "TRI6": case "WEDGE6": return 6;
                case "QUAD8": case "BRICK8": return 8;
                default: return 2;
            }
        }

        static int[] Topology(string[] el) => el.Skip(7).Take(TopoCount(el[4])).Select(int.Parse).ToArray();

        /// <summary>Elements whose topology holds the node, from EL records (num, name, colour, type, property, group, topology...).</summary>
        public short NodeConnectedEnt(GsaEntity entityType, int nodeRef, out int[] entRefs)
        {
            entRefs = All("EL").Where(el => Topology(el).Contains(nodeRef)).Select(el => int.Parse(el[1])).ToArray();
            return 0;
        }

        static double Number(string field) => double.Parse(field, CultureInfo.InvariantCulture);

        /// <summary>Nodes from NODE records: num, name, colour, x, y, z.</summary>
        public short Nodes(int[] nodeRefs, out GsaNode[] objNodes)
        {
            objNodes = nodeRefs.Select(n => Get("NODE", n)).Where(f => f != null).Select(f => new GsaNode
            {
                Ref = int.Parse(f[1]),
                Name = f[2],
                Coor = new[] { Number(f[4]), Number(f[5]), Number(f[6]) },
                Restraint = new int[0],
            }).ToArray();
            return (short)(objNodes.Length == nodeRefs.Length ? 0 : 1);
        }

        public short Elements(int[] elemRefs, out GsaElement[] objElems)
        {
            objElems = elemRefs.Select(n => Get("EL", n)).Where(f => f != null).Select(f =>
            {
                int[] topo = Topology(f);
                return new GsaElement
                {
                    Ref = int.Parse(f[1]),
                    Name = f[2],
                    eType = (int)Enum.Parse(typeof(ElementType), f[4], true),
                    Property = int.Parse(f[5]),
                    Group = int.Parse(f[6]),
                    NumTopo = topo.Length,
                    Topo = topo,
                    OrientNode = int.Parse(f[7 + topo.Length]),
                    Beta = Number(f[8 + topo.Length]),
                };
            }).ToArray();
            return (short)(objElems.Length == elemRefs.Length ? 0 : 1);
        }

        /// <summary>Sections from PROP_SEC records: num, name, colour, material type, material grade, description.</summary>
        public short Sections(int[] sectRefs, out GsaSection[] objSections)
        {
            objSections = sectRefs.Select(n => Get("PROP_SEC", n)).Where(f => f != null).Select(f => new GsaSection
            {
                Ref = int.Parse(f[1]),
                Name = f[2],
                eMatType = (int)Enum.Parse(typeof(MaterialType), f[4], true),
                MaterialGrade = int.Parse(f[5]),
                SectDesc = f[6],
                Props = new double[0],
            }).ToArray();
            return (short)(objSections.Length == sectRefs.Length ? 0 : 1);
        }
    }
}
