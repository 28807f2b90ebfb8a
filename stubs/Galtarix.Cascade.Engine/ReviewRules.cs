// Stand-in for the native document engine (see EngineObject.cs): the document and folder review rules. Each kind gives
// its fixed description (the stand-in's own words, by which the review rule dialogs tell the kinds apart), and a new
// rule that counts pages or documents counts from 1 (the fewest that those dialogs offer). Checking a rule is the
// engine's work.
namespace Galtarix.Cascade.Engine
{
    internal partial class CscStandardDocRuleClass
    {
        public CscStandardDocRuleClass()
        {
            Values["NumberOfPages"] = 1m;
        }

        public override string FixedDescription => "Number of pages";
    }

    internal partial class CscScriptDocRuleClass
    {
        public override string FixedDescription => "Script";
    }

    internal partial class CscStandardFolderRuleClass
    {
        public CscStandardFolderRuleClass()
        {
            Values["NumberOfDocuments"] = 1m;
        }

        public override string FixedDescription => "Number of documents";
    }

    internal partial class CscClassFolderRuleClass
    {
        public CscClassFolderRuleClass()
        {
            Values["NumberOfDocuments"] = 1m;
        }

        public override string FixedDescription => "Documents of a class";
    }

    internal partial class CscScriptFolderRuleClass
    {
        public override string FixedDescription => "Script";
    }
}
