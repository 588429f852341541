using Interop.Gsa_10_3;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Media.Media3D;

namespace gsa_statica_link
{
    /// <summary>
    /// Reads nodal offsets from an EL.4 element record returned by GSA.
    /// </summary>
    public class GWAElementOutputParser
    {

        /// <summary>
        /// Any failure of the GWA command is reported as a format error, with the cause kept as the
        /// inner exception.
        /// </summary>
        public static Dictionary<string, object> GetProperties(ComAuto gsaInstance, int elementRef)
        {
            string result = string.Empty;
            var elementProperties = new Dictionary<string, object>(); 

            try
            {
                result = (string)gsaInstance.GwaCommand(string.Format("GET,EL.{0},{1}", "4", elementRef));
            }
            catch (Exception ex)
            {
                throw new RecordFormatException ("Element record format not supported. Expecting version EL.4.", ex);
            }

            return GetProperties(result);
        }

        /// <summary>
        /// Returns "element ref" as the raw string and "nodal offset" as two vectors, index 0 for
        /// end 1 and index 1 for end 2.
        /// </summary>
        public static Dictionary<string, object> GetProperties (string gwaCommandOutput)
        {
            var elementProperties = new Dictionary<string, object>();

            string[] recoredFields = gwaCommandOutput.Split(',');
            // Sixteen fields is the least this method reads without an index error in the usual
            // layout.
            if (recoredFields.Length < 16)
            {
                throw new RecordFormatException ("GWA element has too few fields.");
            }

            var recordTypeToken = recoredFields[0];
            // The type token may carry a suffix after a colon, so only the part before it is
            // compared.
            var segements = recordTypeToken.Split (':');
            var recordType = segements[0];
            if (recordType != "EL.4")
            {
                throw new RecordFormatException ("Element record format not supported. Expecting version EL.4.");
            }


            Vector3D[] nodalOffset = new Vector3D[2];
            double nodeOffsetValue;

            // The field at 11 is either NO_RLS or the start of release data, and it decides where
            // the offsets begin.
            int offsetIndexFrom = 11;

            var topo1 = recoredFields[offsetIndexFrom];
            if (topo1 == "NO_RLS")
            {
                // With no releases, the offsets start at the next field.
                offsetIndexFrom++;
            }
            else
            {
                // Skips the release marker and the first release field; when the next field holds
                // K, R or F stiffness data, one more field is skipped.
                offsetIndexFrom = offsetIndexFrom + 2;
                var rlsFrom = recoredFields[offsetIndexFrom];
                if (rlsFrom.Contains("K") || rlsFrom.Contains("R") || rlsFrom.Contains("F"))
                {
                    offsetIndexFrom++;
                }
            }

            foreach (Constants.ElementExtendedPropEnum prop in Enum.GetValues(typeof(Constants.ElementExtendedPropEnum)))
            {
                // The enum values act as offsets from offsetIndexFrom, so they must follow the
                // record's field order.
                if (double.TryParse(recoredFields[offsetIndexFrom + (int)prop], NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out nodeOffsetValue))
                {
                    switch (prop)
                    {

                        case Constants.ElementExtendedPropEnum.NodalOffsetX1:
                            nodalOffset[0].X = nodeOffsetValue;
                            break;
                        case Constants.ElementExtendedPropEnum.NodalOffsetX2:
                            nodalOffset[1].X = nodeOffsetValue;
                            break;
                        case Constants.ElementExtendedPropEnum.NodalOffsetY:
                            // One Y and one Z offset apply to both ends, while X is given per end.
                            nodalOffset[0].Y = nodeOffsetValue;
                            nodalOffset[1].Y = nodeOffsetValue;
                            break;
                        case Constants.ElementExtendedPropEnum.NodalOffsetZ:
                            nodalOffset[0].Z = nodeOffsetValue;
                            nodalOffset[1].Z = nodeOffsetValue;
                            break;
                        default:
                            break;
                    }
                }
                else
                {
                    // A non-numeric field fails the whole record rather than defaulting to zero.
                    throw new GSAStaticaException("Nodal offsets for element " + recoredFields[1] + " are not numeric.");
                }
            }

            elementProperties.Add("element ref", recoredFields[1]);
            elementProperties.Add("nodal offset", nodalOffset);
            return elementProperties;

        }
    }

}
