/*
 * Turns nodes of a GSA model into IOM connection points. For each requested node it asks GSA,
 * through the COM automation object, which elements meet there and keeps the two-node ones. It
 * reads their end forces for one combination case and writes points, materials, cross sections,
 * members, member-end results and nodal results into an OpenModel and an OpenModelResult.
 * OpenGSAModel must run before Export, which uses the opened object, and CloseGSAModel or Dispose
 * releases it. Maps from node, property, grade and element to IOM ids last for one Export call, so
 * anything shared by several connections is written once; both XML files are saved only after
 * every node has been handled.
 */
using GSAStaticaLink;
using IdeaRS.OpenModel;
using IdeaRS.OpenModel.Connection;
using IdeaRS.OpenModel.CrossSection;
using IdeaRS.OpenModel.Geometry3D;
using IdeaRS.OpenModel.Loading;
using IdeaRS.OpenModel.Result;
using IdeaStatiCa.Plugin;
using Interop.Gsa_10_3;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace gsa_statica_link
{
    /// <summary>
    /// Exports the connections at chosen nodes of a GSA model, with the forces of the members that
    /// meet there for one combination case, to an IOM model file and an IOM result file.
    /// </summary>
    public class GSAStaticaLink : IGSAStaticaLink
    {
        /// <summary>
        /// Called in OpenGSAModel, so each opening gets its object from this factory.
        /// </summary>
        private readonly Func<ComAuto> getGSA;
        private readonly string gsaProjectPath;
        private readonly string iomFilePath;
        private readonly string iomResultFilePath;
        private readonly IProgress<string> progressReporter;
        /// <summary>
        /// Null until OpenGSAModel runs and again after CloseGSAModel; Export and the readers need
        /// it set.
        /// </summary>
        private ComAuto gsa;

        public GSAStaticaLink(Func<ComAuto> getGSA, string gsaProjectPath, string iomFilePath, string iomResultFilePath, IProgress<string> progressReporter)
        {
            this.getGSA = getGSA;
            this.gsaProjectPath = gsaProjectPath;
            this.iomFilePath = iomFilePath;
            this.iomResultFilePath = iomResultFilePath;
            this.progressReporter = progressReporter;
            Warnings = new List<string>();
        }

        public List<string> Warnings { get; private set; }

        public void OpenGSAModel()
        {
            // The object is assigned before the result is checked, so after a failed Open,
            // CloseGSAModel still closes it.
            gsa = getGSA();
            if (gsa.Open(gsaProjectPath) != 0)
            {
                throw new GSAStaticaException(string.Format("GSA model {0} could not be opened.", gsaProjectPath));
            }
        }

        public void CloseGSAModel()
        {
            // The null check lets Dispose follow an explicit CloseGSAModel, as in a using block,
            // without closing twice.
            if (gsa != null)
            {
                gsa.Close();
                gsa = null;
            }
        }

        public void Dispose()
        {
            CloseGSAModel();
        }

        /// <summary>
        /// Starts the connection program on the IOM files.
        /// </summary>
        public void OpenIOMFile()
        {
            string program = Path.Combine(GSAStaticaLinkFactory.GetIDEAStaticaConnectionPath(), ConnectionApplication.ExeName);
            // Each path is wrapped in quotes so that a path with spaces stays one argument.
            Process.Start(program, string.Format("\"{0}\" \"{1}\"", iomFilePath, iomResultFilePath));
        }

        /// <summary>
        /// Nodes that no element meets, elements of a material other than steel and sections with
        /// no profile of that name go to Warnings; an unknown combination case throws.
        /// </summary>
        public void Export(int[] nodeIds, string combinationCaseName, double tolerance)
        {
            // MaterialHelper keeps its list in a static property, so this points it at this link's
            // list before any material is read; whichever link exported last is the one it writes
            // to.
            MaterialHelper.Warnings = Warnings;
            // The name must be letters then digits: "C3" gives type "C" and number 3, while "C3a"
            // or "3" fails the match and throws the same not-found error.
            Match caseName = Regex.Match(combinationCaseName, @"^([A-Za-z]+)(\d+)$");
            if (!caseName.Success || gsa.CaseExist(caseName.Groups[1].Value, int.Parse(caseName.Groups[2].Value)) == 0)
            {
                throw new GSAStaticaException(string.Format("Combination case {0} not found.", combinationCaseName));
            }

            var model = new OpenModel { OriginSettings = new OriginSettings { CrossSectionConversionTable = CrossSectionConversionTable.SCIA } };
            // Results later refer to the case by name; the single CombiInput gets id 1.
            model.CombiInput.Add(new CombiInput { Id = 1, Name = combinationCaseName });
            var results = new OpenModelResult();
            // Both tables map a GSA profile name to the name written into the IOM; a name found in
            // both tables makes ToDictionary throw.
            var profiles = ReadProfiles(Properties.Resources.statica_european_profiles).Concat(ReadProfiles(Properties.Resources.statica_chs_profiles)).ToDictionary(p => p.Key, p => p.Value);
            var pointByNode = new Dictionary<int, int>();
            var sectionByProperty = new Dictionary<int, int>();
            var steelByGrade = new Dictionary<int, int>();
            var memberByElement = new Dictionary<int, int>();

            foreach (int nodeId in nodeIds)
            {
                progressReporter?.Report(string.Format("Exporting the connection at node {0}.", nodeId));
                int[] elementRefs;
                gsa.NodeConnectedEnt(GsaEntity.ELEMENT, nodeId, out elementRefs);
                // A null elementRefs is treated as empty, which ends in the not-connected warning
                // below.
                List<GSAStaticaElement> elements = ReadElements(elementRefs ?? new int[0]);
                Dictionary<int, int> connectedEnd = GSAStaticaHelper.GetConnectedEnd(elements, nodeId);
                if (connectedEnd.Count == 0)
                {
                    Warnings.Add(string.Format("Node {0} is not connected to any element.", nodeId));
                    continue;
                }

                // The outer key is the case name, the shape that SumElementalForcesAtNode is given
                // below; only the one case is ever in it.
                var forces = new Dictionary<string, Dictionary<int, ElementForce[]>> { { combinationCaseName, ReadForces(elements, combinationCaseName) } };
                // Ids count from 1 in the order connections are added, and the node's point may be
                // shared with an earlier one within the tolerance.
                var connection = new ConnectionPoint { Id = model.ConnectionPoint.Count + 1, Name = "Node " + nodeId, Node = AddPoint(model, pointByNode, nodeId, tolerance) };
                foreach (GSAStaticaElement element in elements)
                {
                    int member;
                    // An element that meets two exported nodes becomes one member, reused by the
                    // second connection.
                    if (!memberByElement.TryGetValue(element.Ref, out member))
                    {
                        int section;
                        if (!sectionByProperty.TryGetValue(element.Property, out section))
                        {
                            try
                            {
                                section = AddSection(model, profiles, steelByGrade, element.Property);
                            }
                            catch (GSAStaticaMaterialException ex)
                            {
                                Warnings.Add(string.Format("{0} Element {1} is left out.", ex.Message, element.Ref));
                                // continue skips only this element. Its property is not cached, so
                                // another element with the same property tries again and adds its
                                // own warning.
                                continue;
                            }

                            sectionByProperty.Add(element.Property, section);
                        }

                        member = AddMember(model, pointByNode, element, section, tolerance);
                        memberByElement.Add(element.Ref, member);
                    }

                    connection.ConnectedMembers.Add(member);
                    // The end index from GetConnectedEnd picks force 0 or 1 from ReadForces, so
                    // the member result is the force at the end touching this node.
                    int end = connectedEnd[element.Ref];
                    results.ResultOnMembers.Add(new ResultOnMember { Member = member, End = end, LoadCase = combinationCaseName, Forces = forces[combinationCaseName][element.Ref][end].Force });
                }

                model.ConnectionPoint.Add(connection);
                foreach (var sum in GSAStaticaHelper.SumElementalForcesAtNode(nodeId, connectedEnd, forces))
                {
                    results.ResultOnNodes.Add(new ResultOnNode { Node = nodeId, LoadCase = sum.Key, Forces = sum.Value });
                }
            }

            model.SaveToXmlFile(iomFilePath);
            results.SaveToXmlFile(iomResultFilePath);
        }

        static IEnumerable<KeyValuePair<string, string>> ReadProfiles(string table)
        {
            var reader = new CSVReader(new StringReader(table), true);
            for (List<string> row = reader.ReadRecord(); row != null; row = reader.ReadRecord())
            {
                // Column 0 is the GSA name and column 1 the IOM name; any further columns are
                // ignored.
                yield return new KeyValuePair<string, string>(row[0], row[1]);
            }
        }

        /// <summary>
        /// The 1D elements among the given ones, with their nodal offsets; others go to Warnings.
        /// </summary>
        List<GSAStaticaElement> ReadElements(int[] elementRefs)
        {
            GsaElement[] gsaElements;
            gsa.Elements(elementRefs, out gsaElements);
            var elements = new List<GSAStaticaElement>();
            foreach (GsaElement gsaElement in gsaElements)
            {
                // AddMember reads Topology[0] and [1] and Offsets[0] and [1], so only two-node
                // elements are passed on.
                if (gsaElement.NumTopo != 2)
                {
                    Warnings.Add(string.Format("Element {0} is not a 1D element and is left out.", gsaElement.Ref));
                    continue;
                }

                // The offsets come from a separate lookup keyed by property name, and the cast
                // below expects that entry to hold a Vector3D array.
                var properties = GWAElementOutputParser.GetProperties(gsa, gsaElement.Ref);
                // Topo may hold more slots than NumTopo; Take keeps only the used ones.
                elements.Add(new GSAStaticaElement
                {
                    Ref = gsaElement.Ref,
                    Property = gsaElement.Property,
                    Topology = gsaElement.Topo.Take(gsaElement.NumTopo).ToArray(),
                    Offsets = (System.Windows.Media.Media3D.Vector3D[])properties[Constants.NodalOffsetPropertyName],
                });
            }

            return elements;
        }

        /// <summary>
        /// The forces at both ends of each element, index 0 for the first end.
        /// </summary>
        Dictionary<int, ElementForce[]> ReadForces(List<GSAStaticaElement> elements, string combinationCaseName)
        {
            // Both ends start with a fresh force object, so an element without results still has
            // entries for Export to index.
            var forces = elements.ToDictionary(e => e.Ref, e => new[]
            {
                new ElementForce { Element = e, Force = new ResultOfInternalForces() },
                new ElementForce { Element = e, Force = new ResultOfInternalForces() },
            });
            // Every ForceComponentEnum value is initialised and read, but values other than the
            // six cases in SetComponent fall through its switch and change nothing.
            foreach (ForceComponentEnum component in Enum.GetValues(typeof(ForceComponentEnum)))
            {
                // Output_Init selects the component for the whole pass, so it must run before the
                // per-element reads of that component.
                gsa.Output_Init(0, "local", combinationCaseName, (int)component, 0);
                foreach (GSAStaticaElement element in elements)
                {
                    if (gsa.Output_DataExist(element.Ref) == 0)
                    {
                        // The warning is added once, on the FX pass, rather than once per
                        // component.
                        if (component == ForceComponentEnum.REF_FORCE_EL1D_FX)
                        {
                            Warnings.Add(string.Format("Element {0} has no results for {1}.", element.Ref, combinationCaseName));
                        }

                        continue;
                    }

                    // Positions count from 0, so the last is one less than the count: 3 positions
                    // give 0 and 2 for the two ends.
                    int last = gsa.Output_NumElemPos(element.Ref) - 1;
                    SetComponent(forces[element.Ref][0].Force, component, Convert.ToDouble(gsa.Output_Extract(element.Ref, 0)));
                    SetComponent(forces[element.Ref][1].Force, component, Convert.ToDouble(gsa.Output_Extract(element.Ref, last)));
                }
            }

            return forces;
        }

        static void SetComponent(ResultOfInternalForces force, ForceComponentEnum component, double value)
        {
            switch (component)
            {
                case ForceComponentEnum.REF_FORCE_EL1D_FX:
                    force.N = value;
                    break;
                case ForceComponentEnum.REF_FORCE_EL1D_FY:
                    force.Qy = value;
                    break;
                case ForceComponentEnum.REF_FORCE_EL1D_FZ:
                    force.Qz = value;
                    break;
                case ForceComponentEnum.REF_FORCE_EL1D_MXX:
                    force.Mx = value;
                    break;
                case ForceComponentEnum.REF_FORCE_EL1D_MYY:
                    force.My = value;
                    break;
                case ForceComponentEnum.REF_FORCE_EL1D_MZZ:
                    force.Mz = value;
                    break;
            }
        }

        /// <summary>
        /// The point of a node; a node within the tolerance of a point already written shares it.
        /// </summary>
        int AddPoint(OpenModel model, Dictionary<int, int> pointByNode, int nodeRef, double tolerance)
        {
            int id;
            // A node seen earlier in this export returns its id without asking GSA again.
            if (pointByNode.TryGetValue(nodeRef, out id))
            {
                return id;
            }

            GsaNode[] nodes;
            gsa.Nodes(new[] { nodeRef }, out nodes);
            double[] c = nodes[0].Coor;
            // Each coordinate is compared separately, so the match region is a box of half-width
            // tolerance, not a sphere. With 0.001, a point 0.0008 away in both X and Y still
            // matches.
            Point3D point = model.Point3D.FirstOrDefault(p => Math.Abs(p.X - c[0]) <= tolerance && Math.Abs(p.Y - c[1]) <= tolerance && Math.Abs(p.Z - c[2]) <= tolerance);
            if (point == null)
            {
                // A new point takes the GSA node number as its id, so these ids are not sequential
                // like those of the other collections.
                point = new Point3D { Id = nodeRef, Name = "N" + nodeRef, X = c[0], Y = c[1], Z = c[2] };
                model.Point3D.Add(point);
            }

            pointByNode.Add(nodeRef, point.Id);
            return point.Id;
        }

        /// <summary>
        /// The section and its steel material; catalogue names are looked up in the profile tables,
        /// and an RHS is given by its dimensions.
        /// </summary>
        int AddSection(OpenModel model, Dictionary<string, string> profiles, Dictionary<int, int> steelByGrade, int property)
        {
            GsaSection[] sections;
            gsa.Sections(new[] { property }, out sections);
            GsaSection gsaSection = sections[0];
            int material;
            // A steel grade already written is reused; anything else, including a non-steel
            // section, goes to MaterialHelper, and a GSAStaticaMaterialException from there is
            // caught in Export.
            if (gsaSection.eMatType != (int)MaterialType.STEEL || !steelByGrade.TryGetValue(gsaSection.MaterialGrade, out material))
            {
                IdeaRS.OpenModel.Material.Material steel = MaterialHelper.GetStaticaMaterial(gsa, (MaterialType)gsaSection.eMatType, gsaSection.MaterialGrade, model);
                // The material id is its position after adding, counting from 1.
                steel.Id = material = model.Material.Count + 1;
                model.Material.Add(steel);
                steelByGrade.Add(gsaSection.MaterialGrade, material);
            }

            var section = new CrossSectionParameter { Id = model.CrossSection.Count + 1, Material = material };
            string[] desc = gsaSection.SectDesc.Split(' ');
            // For a catalogue description such as "CAT UB UB305x165x40" the third word is the
            // profile; any other description is used whole.
            string profile = desc.Length > 2 && desc[0] == "CAT" ? desc[2] : gsaSection.SectDesc;
            if (desc.Length > 2 && desc[0] == "CAT" && desc[1] == "RHS")
            {
                // Substring(3) drops the first three characters of the profile word, so
                // "RHS100x50x5" passes "100x50x5".
                SectionDimension dimension = SectionDimension.CreateRHSDimension(profile.Substring(3));
                section.Name = profile;
                section.Shape = "RHS";
                section.Parameters.Add(new Parameter { Name = "Depth", Value = dimension.Depth });
                section.Parameters.Add(new Parameter { Name = "Breadth", Value = dimension.Breadth });
                section.Parameters.Add(new Parameter { Name = "Thickness", Value = dimension.Thickness });
            }
            else if (profiles.TryGetValue(profile, out string name))
            {
                section.Name = name;
            }
            else
            {
                Warnings.Add(string.Format("No profile found for section {0}; its GSA name is used.", gsaSection.SectDesc));
                // The unmatched name still goes into the IOM, so the section is written even
                // without a table entry.
                section.Name = profile;
            }

            model.CrossSection.Add(section);
            return section.Id;
        }

        int AddMember(OpenModel model, Dictionary<int, int> pointByNode, GSAStaticaElement element, int section, double tolerance)
        {
            // One Element1D is made per GSA element, with its own id apart from the member id that
            // Export records. Offsets are copied component by component from the WPF Vector3D into
            // the IOM's own Vector3D.
            var element1D = new Element1D
            {
                Id = model.Element1D.Count + 1,
                Name = "E" + element.Ref,
                BeginNode = AddPoint(model, pointByNode, element.Topology[0], tolerance),
                EndNode = AddPoint(model, pointByNode, element.Topology[1], tolerance),
                CrossSection = section,
                EccentricityBegin = new Vector3D { X = element.Offsets[0].X, Y = element.Offsets[0].Y, Z = element.Offsets[0].Z },
                EccentricityEnd = new Vector3D { X = element.Offsets[1].X, Y = element.Offsets[1].Y, Z = element.Offsets[1].Z },
            };
            model.Element1D.Add(element1D);
            var member = new Member1D { Id = model.Member1D.Count + 1, Name = "M" + element.Ref };
            // The member holds just its one element, by id.
            member.Elements1D.Add(element1D.Id);
            model.Member1D.Add(member);
            return member.Id;
        }
    }
}
