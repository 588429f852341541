using gsa_statica_link;
using GSAStaticaLink;
using IdeaRS.OpenModel;
using IdeaRS.OpenModel.Connection;
using IdeaRS.OpenModel.CrossSection;
using IdeaRS.OpenModel.Geometry2D;
using IdeaRS.OpenModel.Geometry3D;
using IdeaRS.OpenModel.Loading;
using IdeaRS.OpenModel.Result;

namespace GSAStaticaLinkLib
{ 
    public class Translator
    {
        private IdeaRS.OpenModel.OpenModel openModel;

        #region public methods
        /// <summary>
        /// Open always starts from an empty model; call it before adding any data.
        /// </summary>
        public void Open()
        {
            CreateIDEAOpenModel();
        }

        public void Close()
        {
        }

        #endregion


        #region private methods

        private void CreateIDEAOpenModel()
        {
            // Each call replaces any earlier model, discarding whatever was filled in before.
            this.openModel = new OpenModel();
            openModel.OriginSettings = new OriginSettings(); ;
            // Section names are read through the SCIA conversion table, so incoming section names
            // must follow that naming to map onto IDEA StatiCa sections.
            openModel.OriginSettings.CrossSectionConversionTable = CrossSectionConversionTable.SCIA;
            openModel.OriginSettings.ProjectName = "Project 1";
            openModel.OriginSettings.Author = "Author prj";
            openModel.OriginSettings.ProjectDescription = "Part 27";
        }

        #endregion

    }
}
