using Interop.Gsa_10_3;
using IdeaRS.OpenModel;
using IdeaRS.OpenModel.Material;
using IdeaRS.OpenModel.CrossSection;
using System.Windows;
using System;
using System.Collections.Generic;

namespace gsa_statica_link
{
    /// <summary>
    /// Converts GSA material records into Eurocode steel materials for the design model.
    /// </summary>
    public static class MaterialHelper
    {

        /// <summary>
        /// Must be assigned before any conversion, or adding a grade warning throws
        /// NullReferenceException.
        /// </summary>
        public static List<string> Warnings { get; set; }

        public static IdeaRS.OpenModel.Material.Material GetStaticaMaterial(IComAuto gsaInstance, MaterialType matType, int matGrade, OpenModel staticaModel)
        {
            if (matType == MaterialType.STEEL)
            {
                var baseMatSteel = (string)gsaInstance.GwaCommand("GET,MAT_STEEL," + matGrade);

              GWACommandOutputParser gwaParser = new GWACommandOutputParser (baseMatSteel);
              GWAMatSteel matSteel = gwaParser.GetMatSteel();

                IdeaRS.OpenModel.Material.Material staticaMat = Translate(matSteel, staticaModel);
                return staticaMat;
            }
            else
            {
                // Only steel is supported.
                throw new GSAStaticaMaterialException (string.Format("Unrecognized material type {0}.", matType));
            }

            
        }


        /// <summary>
        /// The staticaModel argument is not read here.
        /// </summary>
        static IdeaRS.OpenModel.Material.Material Translate(GWAMatSteel gwaMatSteel, OpenModel staticaModel)
        {

            IdeaRS.OpenModel.Material.MatSteelEc2 material = new MatSteelEc2();

            GWAMat mat = gwaMatSteel.BasicMaterialDefinition;

            material.Name = mat.Name;
            material.E = mat.E;
            material.Poisson = mat.Nu;
            material.G = mat.G;
            material.UnitMass = mat.Rho;

            material.fu = gwaMatSteel.Fu;
            material.fy = gwaMatSteel.Fy;
            material.fu40 = GetFu40(mat.Name);
            material.fy40 = GetFy40(mat.Name);

            material.ThermalExpansion = mat.Alpha;
            // Fixed thermal values; the GSA record supplies no specific heat or conductivity.
            material.SpecificHeat = 490d;
            material.ThermalConductivity = 50d;

            return material;
        }

        /// <summary>
        /// Reduced yield strength in Pa, chosen by the first four letters of the name, for example
        /// "S355 JR" gives 335000000. An unknown grade returns 0 and adds a warning.
        /// </summary>
        static double GetFy40(string grade)
        {
            if (string.IsNullOrEmpty(grade))
            {
                Warnings.Add("No yield strength found. Grade has no name.");
                return 0;
            }

            if (grade.Length < 4)
            {
                Warnings.Add(string.Format("No yield strength found for {0}.", grade));
                return 0;
            }

            grade = grade.Substring(0, 4).ToUpper();

            switch (grade)
            {
                case "S235":
                    return 215000000;
                case "S275":
                    return 255000000;
                case "S355":
                    return 335000000;
                case "S450":
                    return 420000000;
                default:
                    Warnings.Add(string.Format("No yield strength found for {0}.", grade));
                    return 0;
            }
        }

        /// <summary>
        /// Same grade lookup for ultimate strength, also in Pa; an unknown grade returns 0.
        /// </summary>
        static double GetFu40(string grade)
        {
            if (string.IsNullOrEmpty(grade))
            {
                Warnings.Add("No ultimate strength found. Grade has no name.");
                return 0;
            }

            if (grade.Length < 4)
            {
                Warnings.Add(string.Format("No ultimate strength found for {0}.", grade));
                return 0;
            }

            grade = grade.Substring(0, 4).ToUpper();

            switch (grade)
            {
                case "S235":
                    return 360000000;
                case "S275":
                    return 410000000;
                case "S355":
                    return 470000000;
                case "S450":
                    return 550000000;
                default:
                    Warnings.Add(string.Format("No ultimate strength found for {0}.", grade));
                    return 0;
            }
        }

    }
}
