using Interop.Gsa_10_3;
using System;
using System.Globalization;

namespace gsa_statica_link
{
    /// <summary>
    /// Parses the text of a GWA command that returns one material record.
    /// </summary>
    public class GWACommandOutputParser
    {
        #region FIELDS

        private readonly string gwaCommandOutput;
        #endregion

        #region CONSTRUCTORS
        public GWACommandOutputParser(string gwaCommandOutput)
        {
            this.gwaCommandOutput = gwaCommandOutput;
        }
        #endregion


        #region METHODS


        
        public GWAMatSteel GetMatSteel()
        {
            int matPropStartIndex = 0;
            int value;
            GWAMat basicMatDefinition = null;
            GWAMatSteel retVal = new GWAMatSteel();

            string[] matSteelFields = this.gwaCommandOutput.Split(',');
            // This is the index of the last field, not a count; with 10 fields it is 9, so Eh is
            // read from index 9.
            int fieldCount = matSteelFields.Length - 1;

            string recordType = this.GetRecordTypeName(matSteelFields[matPropStartIndex]);

            if (recordType != "MAT_STEEL")
            {
                throw new GSAStaticaException("Unexpected record type. MAT_STEEL marker not found.");
            }

            matPropStartIndex++;
            
            if (int.TryParse(matSteelFields[matPropStartIndex], out value))
            {
                retVal.Num = value;
                matPropStartIndex++;
            }
            else
            {
                throw new GSAStaticaException("Unrecognized format. Type mismatch when processing material properties." );
            }

            retVal.Eh = System.Convert.ToDouble(matSteelFields[fieldCount], CultureInfo.InvariantCulture);
            retVal.Eps_p = Convert.ToDouble(matSteelFields[fieldCount - 1], CultureInfo.InvariantCulture);
            retVal.Fu = Convert.ToDouble(matSteelFields[fieldCount - 2], CultureInfo.InvariantCulture);
            retVal.Fy = Convert.ToDouble(matSteelFields[fieldCount - 3], CultureInfo.InvariantCulture);

            // basic mat properties
            basicMatDefinition = new GWAMat();
            retVal.BasicMaterialDefinition = basicMatDefinition;
            recordType = this.GetRecordTypeName(matSteelFields[matPropStartIndex]);
            if (recordType != "MAT")
            {
                throw new GSAStaticaException("Unexpected record type. MAT marker not found.");
            }

            matPropStartIndex++;
            basicMatDefinition.Num = -1;
            // Quotes are stripped from the name because Split leaves them in place.
            basicMatDefinition.Name = matSteelFields[matPropStartIndex].Replace("\"","");
            matPropStartIndex++;
            basicMatDefinition.E = Convert.ToDouble(matSteelFields[matPropStartIndex], CultureInfo.InvariantCulture);

            matPropStartIndex++;
            basicMatDefinition.F = Convert.ToDouble(matSteelFields[matPropStartIndex], CultureInfo.InvariantCulture);

            matPropStartIndex++;
            basicMatDefinition.Nu = Convert.ToDouble(matSteelFields[matPropStartIndex], CultureInfo.InvariantCulture);

            matPropStartIndex++;
            basicMatDefinition.G = Convert.ToDouble(matSteelFields[matPropStartIndex], CultureInfo.InvariantCulture);

            matPropStartIndex++;
            basicMatDefinition.Rho = Convert.ToDouble(matSteelFields[matPropStartIndex], CultureInfo.InvariantCulture);

            matPropStartIndex++;
            basicMatDefinition.Alpha = Convert.ToDouble(matSteelFields[matPropStartIndex], CultureInfo.InvariantCulture);


            return retVal;
        
        }

        double GetYoungModulus(string[] fields, int matPropIndex)
        {
            double eX = Convert.ToDouble(fields[matPropIndex], CultureInfo.InvariantCulture);
            double eY = Convert.ToDouble(fields[matPropIndex + 1], CultureInfo.InvariantCulture);
            double eZ = Convert.ToDouble(fields[matPropIndex + 2], CultureInfo.InvariantCulture);

            // Takes the smallest of three consecutive moduli, for example 200, 210 and 205 gives
            // 200.
            return Math.Min(Math.Min(eX, eY), eZ);
        }

        bool IsGWABoolean(string value)
        {
            if (value == "TRUE" || value == "FALSE" || value == "NO" || value == "YES")
            {
                return true;
            }

            return false;
        }

        GWAMatCurveParam GetMatCurveParam(int matPropIndex, string[] fields)
        {
            int value;
            GWAMatCurveParam retVal = new GWAMatCurveParam();

            string recordType = this.GetRecordTypeName(fields[matPropIndex]);

            if (recordType != "MAT_CURVE_PARAM")
            {
                throw new GSAStaticaException("Unexpected record type. MAT_CURVE_PARAM marker not found.");
            }

            matPropIndex++;

            // An empty number field is consumed; a non-numeric one is not consumed and is read as
            // the name.
            if (string.IsNullOrEmpty(fields[matPropIndex]))
            {
                retVal.Num = -1;
                matPropIndex++;
            }
            else if (int.TryParse(fields[matPropIndex], out value))
            {
                retVal.Num = value;
                matPropIndex++;
            }
            else
            {
                retVal.Num = -1;
            }

            retVal.Name = fields[matPropIndex++];
            retVal.Model = fields[matPropIndex++];
            retVal.GammaF = Convert.ToInt32(fields[matPropIndex]);
            matPropIndex++;
            retVal.GammaE = Convert.ToInt32(fields[matPropIndex]);

            return retVal;
        }

        string GetRecordTypeName(string tokenString)
        {
            // "mat_steel.3" gives "MAT_STEEL"; only the part before the first dot is used.
            return tokenString.Split('.')[0].ToUpper();
        }


        #endregion
    }

}
