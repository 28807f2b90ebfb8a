// Stand-in for the maker's OEM library Galtarix.OEM (not in this tree): the OEM interfaces that every program's
// start asks, OEMInfo, which loads the product's OEM assembly from a folder, and the licence object (no licence data: expired).
using System.Windows.Forms;
using Galtarix.Transformation.Product;

namespace Galtarix.OEM
{
    /// <summary>
    /// What every program asks the product for: names, versions, registry section, log file prefix
    /// and the licence object.
    /// </summary>
    public interface IOEM_Base
    {
        Licensing License { get; }
        string ProductName { get; }
        string ModuleName { get; }
        string ModuleShortcutName { get; }
        string MsgBoxTitle { get; }
        string IntegratorName { get; }
        string PlatformName { get; }
        string ProductGaltarixVersion { get; }
        string GaltarixVersion { get; }
        string ComponentGaltarixVersion { get; }
        /// <summary>The product's section under HKLM SOFTWARE\Galtarix.</summary>
        string RegSection { get; }
        string LogFilePrefix { get; }
    }

    /// <summary>
    /// A program with windows: splash, about box, help root and the language link.
    /// </summary>
    public interface IOEM_BaseRichClient : IOEM_Base
    {
        bool ShowLanguageLink { get; }
        string DefaultRootHostedHelp { get; }
        void ShowSplash();
        void HideSplash();
        void ShowAbout(IWin32Window owner);
    }

    public interface IOEM_ProjectBuilder : IOEM_BaseRichClient, ILicenseProviderFactory
    {
        ProjectBuilderTypes ProjectBuilderType { get; }
        bool IsTotalAgility { get; }
        bool SupportInvoiceEdition { get; }
        string SystemBasePath { get; }
        string RuntimeModuleServerInst1 { get; }
        string RuntimeModuleServerInst2 { get; }
        string RuntimeModuleDocumentReview { get; }
        string RuntimeModuleVerification { get; }
        string RuntimeModuleValidation { get; }
        /// <summary>Format with the step number, e.g. String.Format(RuntimeModuleValidationStepN, 2).</summary>
        string RuntimeModuleValidationStepN { get; }
    }

    public interface IOEM_Server : IOEM_BaseRichClient
    {
        /// <summary>The readable name of a volume or feature licence.</summary>
        string GetLicenseName(int licenseId);
    }

    /// <summary>The server's second instance.</summary>
    public interface IOEM_Server2 : IOEM_Server
    {
    }

    public interface IOEM_KBModuleServer : IOEM_BaseRichClient
    {
        string ProductNameProjectBuilder { get; }
    }

    public interface IOEM_DocumentReview : IOEM_BaseRichClient
    {
        string ProductNameModules { get; }
        Galtarix.Mailroom.Licensing.ILicenseProvider CreateLicenseProvider();
    }

    public interface IOEM_Verification : IOEM_BaseRichClient
    {
    }

    public interface IOEM_Validation : IOEM_BaseRichClient
    {
    }

    public interface IOEM_Correction : IOEM_BaseRichClient
    {
    }

    /// <summary>
    /// What a capture module's own OEM object (its Oemization class) offers its forms: the product
    /// values it passes through, and its private folder, registry root and help.
    /// </summary>
    public interface IOemization
    {
        Licensing License { get; }
        string ProductName { get; }
        string ModuleName { get; }
        string ModuleShortcutName { get; }
        string MsgBoxTitle { get; }
        string IntegratorName { get; }
        string PlatformName { get; }
        string ProductGaltarixVersion { get; }
        string PrivateFolder { get; }
        string RegRoot { get; }
        bool ShowLanguageLink { get; }
        void ShowSplash();
        void HideSplash();
        void ShowAbout(Form owner);
        void ShowHelp(int topicId = 0);
    }

    /// <summary>The edition of the project builder.</summary>
    public enum ProjectBuilderTypes
    {
        Cascade,
        Transformations,
        Scripting
    }

    /// <summary>The components whose licence a capture module activates at its start.</summary>
    public enum LicenseError
    {
        Image,
        Project,
        XDoc,
        RecSearch,
        Script,
        Intelligent_Indexing
    }
}
