using System;

namespace gsa_statica_link
{
    public class SectionDimension
    {
        public double Depth { get; set; }
        public double Breadth { get; set; }
        public double Thickness { get; set; }

        /// <summary>
        /// Expects three parts separated by 'x'. Fewer parts throw IndexOutOfRangeException, and
        /// numbers are read with a dot decimal.
        /// </summary>
        public static SectionDimension CreateRHSDimension(string spec)
        {
           
            // spec in format 762x254x25
            string[] dims = spec.Split ('x');
            return new SectionDimension() { Depth = System.Convert.ToDouble(dims[0], System.Globalization.CultureInfo.InvariantCulture), Breadth= System.Convert.ToDouble(dims[1], System.Globalization.CultureInfo.InvariantCulture), Thickness = System.Convert.ToDouble(dims[2], System.Globalization.CultureInfo.InvariantCulture) };
        }

    }
}
