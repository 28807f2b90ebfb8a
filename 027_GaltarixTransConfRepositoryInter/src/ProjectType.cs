namespace Galtarix.TransConf.Repository.Interface
{
    /// <summary>
    /// Kind of project; StandardKtmProject is the last member.
    /// </summary>
    public enum ProjectType
    {
        Shared,
        ClassificationGroup,
        ExtractionGroup,
        StandardKtmProject,
        ClassificationFolder = ClassificationGroup,
        ExtractionFolder = ExtractionGroup,
        SharedAssets = Shared,
        QuickProject = 7,
        Advanced,
        ClassOnly,
        FormsProcessingProject,
        DocumentProject,
        Classification = ClassificationGroup,
        Extraction = ExtractionGroup,
        /// <summary>A project of the repository (the designer's repository mode, 117's TreeCommandShared).</summary>
        Barracuda = 14,
        /// <summary>Further kinds of project that the designer's project settings pages (120) test for.</summary>
        Invoice,
        MLC,
        ECM,
        VRS,
        /// <summary>A project of the older designer (119), whose extraction benchmark tests for it.</summary>
        CascadeArchitect
    }
}
