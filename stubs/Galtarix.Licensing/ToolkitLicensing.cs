// Stand-in for ToolkitLicensing of the maker's older licensing library Galtarix.Licensing, the
// licence check of the extraction server for a project and each document. It asks its module
// licensing provider (the licence server's, which always refuses, unless a test hands in another).
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Licensing
{
    public class ToolkitLicensing
    {
        private readonly ILicenseProvider _provider;
        private bool _initialized;

        public ToolkitLicensing() : this(new clsKCLicenseProvider())
        {
        }

        public ToolkitLicensing(ILicenseProvider provider)
        {
            _provider = provider;
        }

        public string ErrorMessage { get; private set; } = string.Empty;

        public bool Validate(CscProject project)
        {
            _initialized = _provider.Init();
            ErrorMessage = _initialized ? string.Empty : "The licence for processing documents could not be initialized.";
            return _initialized;
        }

        public bool StartDocumentProcessing(CscXDocument document)
        {
            ErrorMessage = _initialized ? string.Empty : "The licence for processing documents is not initialized.";
            return _initialized;
        }

        public void EndDocumentProcessing(CscXDocument document)
        {
        }
    }
}
