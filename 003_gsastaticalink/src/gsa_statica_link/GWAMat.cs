namespace gsa_statica_link
{
    /// <summary>
    /// Fields of a GWA MAT record; GetMatSteel fills only Name, E, F, Nu, G, Rho and Alpha, and
    /// sets Num to -1.
    /// </summary>
    public class GWAMat
    {
        public int Num { get; set; }
        public string Name {get; set;}
        public bool Mod {get; set;}
        public double E {get; set;}
        public double F { get; set; }
        public double Nu { get; set; }
        public double G { get; set; }
        public double Rho { get; set; }
        public double Alpha { get; set; }
        public int NumUC { get; set; }
        public CurvePoints ExplicitULSCompressionCurve { get; set; }
        public int NumSC { get; set; }
        public CurvePoints ExplicitSLSCompressionCurve { get; set; }
        public int NumUT { get; set; }
        public CurvePoints ExplicitULSTensionCurve { get; set; }
        public int NumST { get; set; }
        public CurvePoints ExplicitSLSTensionCurve { get; set; }
        public double Eps { get; set; }
        public GWAMatCurveParam Uls { get; set; }
        public GWAMatCurveParam Sls { get; set; }
        public double Cost { get; set; }
    }

    /// <summary>
    /// Parameters of a MAT_CURVE_PARAM record; Num is -1 when the record has no number.
    /// </summary>
    public class GWAMatCurveParam
    {
        public int Num { get; set; }
        public string Name {get; set;}
        public string Model { get; set; }
        public double GammaF { get; set; }
        public double GammaE { get; set; }
    }

    /// <summary>
    /// A MAT_STEEL record: its number, the embedded MAT definition, and the trailing Fy, Fu, Eps_p
    /// and Eh values.
    /// </summary>
    public class GWAMatSteel
    {
        public int Num { get; set; }
        public GWAMat BasicMaterialDefinition { get; set; }
        public double Fy { get; set; }
        public double Fu { get; set; }
        public double Eps_p { get; set; }
        public double Eh { get; set; }

    }
        
    
}
