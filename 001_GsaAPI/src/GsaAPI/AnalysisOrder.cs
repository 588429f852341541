namespace GsaAPI
{
    /// <summary>
    /// Result Array Analysis Order
    /// </summary>
    public enum AnalysisOrder
    {
        /// <summary>
        /// Linear analysis.
        /// </summary>
        LINEAR = 0,
        /// <summary>
        /// Quadratic analysis.
        /// </summary>
        QUADRATIC = 1,
        /// <summary>
        /// Rigid Diaphragm.
        /// </summary>
        RIGID_DIAPHRAGM = 2,
        /// <summary>
        /// Load panel.
        /// </summary>
        LOAD_PANEL = 3
    }
}
