// Stand-in for the product's OEM assembly Galtarix.OEM.Product (not in this tree), which OEMInfo loads from the exe's
// folder: the product's names, registry section, versions and modules; its licence providers refuse.
using System.Collections.Generic;
using Galtarix.Mailroom.Licensing;
using Galtarix.Transformation.Product;
using ProductLicenseProvider = Galtarix.Transformation.Product.ILicenseProvider;

namespace Galtarix.OEM.Product
{
    /// <summary>
    /// The designer. Its licence providers are the licence server's.
    /// </summary>
    public class ProjectBuilder : ProductModule, IOEM_ProjectBuilder
    {
        public ProjectBuilder() : base("Project Builder", "ProjectBuilder", "GTX_PB")
        {
        }

        public ProjectBuilderTypes ProjectBuilderType => ProjectBuilderTypes.Transformations;
        public bool IsTotalAgility => false;
        public bool SupportInvoiceEdition => true;

        /// <summary>Empty: the designer's defaults lie under the common application data.</summary>
        public string SystemBasePath => string.Empty;

        public string RuntimeModuleServerInst1 => "Server Instance 1";
        public string RuntimeModuleServerInst2 => "Server Instance 2";
        public string RuntimeModuleDocumentReview => "Document Review";
        public string RuntimeModuleVerification => "Verification";
        public string RuntimeModuleValidation => "Validation";
        public string RuntimeModuleValidationStepN => "Validation Step {0}";

        public ProductLicenseProvider CreateLicenseProvider(object param)
        {
            return new KcLicenseProvider();
        }
    }

    public class Server : ProductModule, IOEM_Server
    {
        private static readonly Dictionary<int, string> LicenseNames = new Dictionary<int, string>
        {
            { LicenseData.LICID_OLD_PAGE_COUNT, "Page Count" },
            { LicenseData.LICID_PROFESSIONAL, "Professional" },
            { LicenseData.LICID_CURSIVE_FIELD_RECOGNITION, "Cursive Field Recognition" },
            { LicenseData.LICID_CHECK_RECOGNITION, "Check Recognition" },
            { 200, "Cursive Page Recognition" },
            { 201, "Arabic OCR" },
            { LicenseData.LICID_INVOICE_ADD_ON, "Invoice Add-on Pack" },
            { LicenseData.LICID_LINE_ITEM_MATCHING, "Invoice Line Item Matching" },
            { LicenseData.LICID_BASE5_FIELDS, "5-Fields Extraction" },
            { LicenseData.LICID_BASE_UNLIMITED_FIELDS, "Unlimited Fields Extraction" },
            { LicenseData.LICID_CLARITY, "Clarity OCR Pages" },
            { LicenseData.LICID_OLD_AUTO_INDEX_BASE, "Auto-Index Base" },
            { LicenseData.LICID_OLD_UMLIMITED_FIELDS_UPGRADE, "Unlimited Fields Upgrade" },
            { LicenseData.LICID_TABLE, "Table Extraction" },
            { LicenseData.LICID_KEYING_MODULES, "Desktop Keying Modules" },
            { LicenseData.LICID_WEB_SERVER, "Web Server" }
        };

        public Server() : base("Server", "Server", "GTX_SRV")
        {
        }

        /// <summary>A licence without a name of its own is named by its number.</summary>
        public string GetLicenseName(int licenseId)
        {
            string name;
            return LicenseNames.TryGetValue(licenseId, out name) ? name : licenseId.ToString();
        }
    }

    public class KBModuleServer : ProductModule, IOEM_KBModuleServer
    {
        public KBModuleServer() : base("Knowledge Base Learning Server", "Server", "GTX_KB")
        {
        }

        public string ProductNameProjectBuilder => ProductName + " Project Builder";
    }

    public class DocumentReview : ProductModule, IOEM_DocumentReview
    {
        public DocumentReview() : base("Document Review", "DocumentReview", "GTX_DR")
        {
        }

        public string ProductNameModules => ProductName + " Modules";

        public Galtarix.Mailroom.Licensing.ILicenseProvider CreateLicenseProvider()
        {
            return new KcLicenseProvider();
        }
    }

    public class Verification : ProductModule, IOEM_Verification
    {
        public Verification() : base("Verification", "Verification", "GTX_VER")
        {
        }
    }

    public class Validation : ProductModule, IOEM_Validation
    {
        public Validation() : base("Validation", "Validation", "GTX_VAL")
        {
        }
    }

    public class Correction : ProductModule, IOEM_Correction
    {
        public Correction() : base("Correction", "Correction", "GTX_COR")
        {
        }
    }
}
