// Stand-in for the BPM server SDK's data model (Agility.Sdk.Model.*), continued: capture
// configuration, assets, rules, processes, server, licensing, source control and provider objects.
using System;
using System.Collections.Generic;

namespace Agility.Sdk.Model.Capture
{
    using Agility.Sdk.Model.Categories;

    public class DocumentGroupIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public double Version { get; set; }
    }

    public class DocumentGroup
    {
        public DocumentGroupIdentity Identity { get; set; } = new DocumentGroupIdentity();
        public CategoryIdentity Category { get; set; }
        public string LockedBy { get; set; }
    }

    public class DocumentGroupSummary
    {
        public DocumentGroupIdentity Identity { get; set; } = new DocumentGroupIdentity();
        public CategoryIdentity Category { get; set; }
    }

    public class DocumentGroupSummaryCollection : List<DocumentGroupSummary> { }

    public class DocumentGroupFilter
    {
        public CategoryIdentity Category { get; set; }
    }

    public class ClassificationGroupIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public double Version { get; set; }
    }

    public class ClassificationGroupIdentityCollection : List<ClassificationGroupIdentity> { }

    public class ClassificationGroup
    {
        public ClassificationGroupIdentity Identity { get; set; } = new ClassificationGroupIdentity();
        public CategoryIdentity Category { get; set; }
        public string LockedBy { get; set; }
    }

    public class DocumentTypeIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public double Version { get; set; }
    }

    public class DocumentTypeIdentityCollection : List<DocumentTypeIdentity> { }

    public class FolderTypeIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }

    public class FolderTypeIdentityCollection : List<FolderTypeIdentity> { }

    public class FolderType
    {
        public FolderTypeIdentity Identity { get; set; } = new FolderTypeIdentity();
        public CategoryIdentity Category { get; set; }
        public string Xml { get; set; }

        /// <summary>
        /// Takes the folder type that the project manager read from a project.
        /// </summary>
        public void ConvertFromCoreModel(Agility.Server.Core.Model.Capture.FolderType folderType)
        {
            Identity = new FolderTypeIdentity { Id = folderType.Id, Name = folderType.Name };
            Category = folderType.Category == null ? null : new CategoryIdentity { Id = folderType.Category.Id, Name = folderType.Category.Name };
            Xml = folderType.Xml;
        }
    }
}

namespace Agility.Sdk.Model.Capture.Formatting
{
    using Agility.Sdk.Model.Categories;

    public class FormatterIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }

    public class FieldFormatter
    {
        public FormatterIdentity Identity { get; set; } = new FormatterIdentity();
        public CategoryIdentity Category { get; set; }
        public string Description { get; set; }
    }

    public class FormatterSummary
    {
        public FormatterIdentity Identity { get; set; } = new FormatterIdentity();
        public CategoryIdentity Category { get; set; }
    }

    public class FormatterSummaryCollection : List<FormatterSummary> { }
}

namespace Agility.Sdk.Model.Assets
{
    using Agility.Sdk.Model.Categories;

    public class AssetIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public short AssetType { get; set; }
    }

    public class Asset
    {
        public AssetIdentity Identity { get; set; } = new AssetIdentity();
        public CategoryIdentity Category { get; set; }
        public string Description { get; set; }
        public byte[] AssetData { get; set; }
    }

    public class AssetSummary
    {
        public AssetIdentity Identity { get; set; } = new AssetIdentity();
        public CategoryIdentity Category { get; set; }
    }

    public class AssetSummaryCollection : List<AssetSummary> { }
}

namespace Agility.Sdk.Model.BusinessRules
{
    using Agility.Sdk.Model.Categories;

    public class BusinessRuleIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }

    public class BusinessRule
    {
        public BusinessRuleIdentity Identity { get; set; } = new BusinessRuleIdentity();
        public CategoryIdentity Category { get; set; }
    }

    public class BusinessRuleSummary
    {
        public BusinessRuleIdentity Identity { get; set; } = new BusinessRuleIdentity();
        public CategoryIdentity Category { get; set; }
    }

    public class BusinessRuleSummaryCollection : List<BusinessRuleSummary> { }

    public class BusinessRuleFilter
    {
        public CategoryIdentity Category { get; set; }
    }
}

namespace Agility.Sdk.Model.Processes
{
    using Agility.Sdk.Model.Categories;

    public class ProcessIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public double Version { get; set; }
    }

    public class Process
    {
        public ProcessIdentity Identity { get; set; } = new ProcessIdentity();
        public CategoryIdentity Category { get; set; }
    }

    public class SaveProcessOptions
    {
        public bool Overwrite { get; set; }
    }

    public class SavedProcess
    {
        public ProcessIdentity Identity { get; set; } = new ProcessIdentity();
    }
}

namespace Agility.Sdk.Model.Server
{
    public class StringCollection : List<string> { }

    public class ServerEntity
    {
        public bool EnableAutomaticDocumentTypeImprovement { get; set; }
    }

    public class ServerSettings2
    {
        public ServerEntity ServerEntity { get; set; }
    }

    public class ServerSettings3
    {
        public ServerEntity ServerEntity { get; set; }
    }

    public class AutoUpgradeConfiguration
    {
        public string SetupPath { get; set; }
    }

    public class PendingUpgradeConfiguration
    {
        public AutoUpgradeConfiguration AutoUpgradeConfiguration { get; set; }
        public string AvailableVersion { get; set; }
        public bool IsUpgradeRequired { get; set; }
    }
}

namespace Agility.Sdk.Model.Client
{
    public class TDCompatibility
    {
        public string CurrentTAVersion { get; set; }
        public string MinimumTDVersion { get; set; }
    }
}

namespace Agility.Sdk.Model.Lookups
{
    public class LookupIdentity
    {
        public string Id { get; set; }
    }

    public class Lookup
    {
        public LookupIdentity Identity { get; set; } = new LookupIdentity();
        public string DefaultValue { get; set; }
    }
}

namespace Agility.Sdk.Model.Variables
{
    public class VariableSummary
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string Value { get; set; }
    }

    public class VariableSummaryCollection : List<VariableSummary> { }

    public class ServerVariablesFilter
    {
        public string Name { get; set; }
    }
}

namespace Agility.Sdk.Model.AIProxyServices
{
    public class AIProxyServiceInfo
    {
        public string APIKey { get; set; }
        public string TenantCode { get; set; }
        public long RemainingTokensForExtraction { get; set; }
    }
}

namespace Agility.Sdk.Model.License
{
    public class LicenseServerDetails
    {
        public long LicenseServerKey { get; set; }
    }

    public class SharedLicenseDetails
    {
        public long UnitsGranted { get; set; }
    }

    public class VolumeLicenseRolloverDetails
    {
        public long VolumeLicenseCount { get; set; }
        public long RolloverUnits { get; set; }
    }

    public class LicenseInformation
    {
        public int Id { get; set; }
        public long PeriodicVolumeTime { get; set; }
        public long PeriodicVolumeMax { get; set; }
    }

    public class LicenseServerInfo
    {
        public string DisplaySerialNumber { get; set; }
        public string ProductCode { get; set; }
        public string MachineId { get; set; }
        public bool IsEvaluationMode { get; set; }
        public string ActivationCodeVersion { get; set; }
        public List<LicenseInformation> LicensesInformation { get; set; } = new List<LicenseInformation>();
        public Dictionary<int, string> LicenseNames { get; set; } = new Dictionary<int, string>();
    }
}

namespace Agility.Sdk.Model.SourceControl
{
    public class SourceControlItemIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public double Version { get; set; }
    }

    public class SourceControlItem
    {
        public SourceControlItemIdentity Identity { get; set; }
        public short Type { get; set; }
        public string Comment { get; set; }
    }

    public class CheckinOptions
    {
        public bool CheckInAssociatedItems { get; set; }
    }
}

namespace Agility.Sdk.Model.Integration.OCR
{
    public class OCRProviderIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }

    public class OCRProviderSettings
    {
        public bool UseSystemVolume { get; set; }
        public string Endpoint { get; set; }
        public short AuthenticationType { get; set; }
        public string APIKey { get; set; }
        public int Model { get; set; }
    }

    public class OCRProvider
    {
        public OCRProviderIdentity Identity { get; set; } = new OCRProviderIdentity();
        public string DisplayName { get; set; }
        public short ProviderType { get; set; }
        public string AccessToken { get; set; }
        public OCRProviderSettings Settings { get; set; } = new OCRProviderSettings();
    }

    public class OCRProviderCollection : List<OCRProvider> { }
}

namespace Agility.Sdk.Model.Integration.GenerativeAI
{
    public class AIProviderIdentity
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }

    public class AIProviderSummary
    {
        public AIProviderIdentity Identity { get; set; } = new AIProviderIdentity();
        public string DisplayName { get; set; }
    }

    public class AITemperature
    {
        public double Temperature { get; set; }
    }

    public class AITemperatureCollection : List<AITemperature> { }

    public abstract class AIProviderSettings { }

    public class ChatGPTOpenAIProviderSettings : AIProviderSettings
    {
        public string ApiKey { get; set; }
        public string ApiUrl { get; set; }
        public string Model { get; set; }
        public AITemperatureCollection Temperatures { get; set; }
        public short AuthenticationType { get; set; }
    }

    public class AzureOpenAIProviderSettings : AIProviderSettings
    {
        public string ApiKey { get; set; }
        public string ApiUrl { get; set; }
        public string Model { get; set; }
        public AITemperatureCollection Temperatures { get; set; }
        public short AuthenticationType { get; set; }
    }

    public class TungstenAIProviderSettings : AIProviderSettings
    {
        public string Url { get; set; }
        public AITemperatureCollection Temperatures { get; set; }
    }

    public class AIProvider
    {
        public AIProviderSummary Summary { get; set; } = new AIProviderSummary();
        public AIProviderSettings Settings { get; set; }
        public string StandardModelAccessToken { get; set; }
        public bool AIProxyServiceUseAsyncCalls { get; set; }
    }
}

namespace Agility.Sdk.Model.Capture.Validation
{
    public class ValidationExecutionContext
    {
        public string SessionId { get; set; }
        public short Component { get; set; }
    }

    public class TableCellValidationResult
    {
        public int Row { get; set; }
        public string ColumnId { get; set; }
        public string ColumnName { get; set; }
        public bool IsValid { get; set; }
        public string ErrorMessage { get; set; }
        public string FormattedValue { get; set; }
    }

    public class TableCellValidationResultCollection : List<TableCellValidationResult> { }

    public class FieldValidationResult2
    {
        public string FieldId { get; set; }
        public string FieldName { get; set; }
        public bool IsValid { get; set; }
        public string ErrorMessage { get; set; }
        public string FormattedValue { get; set; }
        public TableCellValidationResultCollection TableCellValidationResults { get; set; }
    }
}

namespace Agility.Sdk.Model.Capture
{
    public class FieldSystemProperties
    {
        public bool ExtractionConfident { get; set; }
        public double Confidence { get; set; }
    }

    public class RuntimeTableCell2
    {
        public string ColumnId { get; set; }
        public string ColumnName { get; set; }
        public int Row { get; set; }
        public string Value { get; set; }
    }

    public class RuntimeTableCell2Collection : List<RuntimeTableCell2> { }

    public class RuntimeField2
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string Value { get; set; }
        public RuntimeTableCell2Collection TableCells { get; set; }
        public FieldSystemProperties SystemProperties { get; set; }
    }

    public class DocumentSystemProperties
    {
        public bool Valid { get; set; }
        public bool ClassificationConfident { get; set; }
        public int NoOfPages { get; set; }
    }
}
