// Wrapper types of this type library that callers or the library's own files use and that no file of the first
// commit holds, written from the files beside them: coclass interfaces (the Guid and interfaces of their ...Class),
// I... interfaces (the members of the ...Class that implements them), ..._Event interfaces and delegates (from the
// ..._Events source interfaces or sink helpers); where neither exists, the interface and coclass that callers name,
// with the members that callers use. Guids that no file gives are derived from the type's name.
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("C8E9DFAE-D7C9-3825-895A-8B78D5B47F06"), CoClass(typeof(CscAmountFormatterClass))]
    public partial interface CscAmountFormatter : ICscAmountFormatter
    {
    }

    [ComImport, Guid("A84B9B88-45B5-3028-858C-12E59DAD087A"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscAmountFormatter
    {
    }

    [ComImport, Guid("1CD8738F-2F1C-3579-89D2-5C7A2E9A417B"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscAmountFormatterClass : ICscAmountFormatter, CscAmountFormatter
    {
    }

    [ComImport, Guid("E577A141-A6A0-30AD-94C2-0B743D29A2BC"), CoClass(typeof(CscAssociativeSearchDatabaseClass))]
    public partial interface CscAssociativeSearchDatabase : ICscAssociativeSearchDatabase
    {
    }

    [ComImport, Guid("33A91399-F8BB-381A-A2CD-E80D4B37FDD8"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscAssociativeSearchDatabase
    {
    }

    [ComImport, Guid("A553D43C-53FB-3BEC-ACC3-F0602A5207F9"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscAssociativeSearchDatabaseClass : ICscAssociativeSearchDatabase, CscAssociativeSearchDatabase
    {
    }

    [ComImport, Guid("E8FBEA7C-A426-423B-817B-3E2A9B01C931"), CoClass(typeof(CscClassClass))]
    public partial interface CscClass : ICscClass
    {
    }

    [ComImport, Guid("3AB35852-F278-3999-8B13-FAA40DF8C660"), CoClass(typeof(CscClassFolderRuleClass))]
    public partial interface CscClassFolderRule : ICscClassFolderRule
    {
    }

    [ComImport, Guid("08C98222-11E0-3F07-AA26-CDAE4D7EEF82"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscClassFolderRule
    {
    }

    [ComImport, Guid("12EF5739-E258-39AB-AB29-8167E072F302"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscClassFolderRuleClass : ICscClassFolderRule, CscClassFolderRule
    {
    }

    [ComImport, Guid("2AD918B5-CF80-46B8-B009-C94F07FE7D76"), CoClass(typeof(CscClassesClass))]
    public partial interface CscClasses : ICscClasses
    {
    }

    [ComImport, Guid("4AC74720-73A2-4D5A-BA92-A5EE6500E850"), CoClass(typeof(CscClassificationOnlineLearningClass))]
    public partial interface CscClassificationOnlineLearning : ICscClassificationOnlineLearning
    {
    }

    [ComImport, Guid("5C0DCACB-8B4A-3CE3-B944-D455BEEF29AD"), CoClass(typeof(CscCollectionClass))]
    public partial interface CscCollection : ICscCollection
    {
    }

    [ComImport, Guid("83E6DEB4-18E0-345F-BA8D-379BF5E04FC6"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCollection
    {
    }

    [ComImport, Guid("2B6D2D9D-EC97-3107-812B-6A07A41568ED"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscCollectionClass : ICscCollection, CscCollection
    {
    }

    [ComImport, Guid("6CF3213A-0E35-4584-98D0-8C6699B71D89"), CoClass(typeof(CscConnectionClass))]
    public partial interface CscConnection : ICscConnection
    {
    }

    [ComImport, Guid("80B7C6CC-4619-38FB-A905-13CE7DA445E1"), CoClass(typeof(CscConnectionsClass))]
    public partial interface CscConnections : ICscConnections
    {
    }

    [ComImport, Guid("0F4AB44A-B28F-31BD-8B59-ADC61CFCFBFB"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscConnections
    {
    }

    [ComImport, Guid("54E31635-8040-3FE0-B4B1-A68656609976"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscConnectionsClass : ICscConnections, CscConnections
    {
    }

    [ComImport, Guid("0ADA6A32-9D71-4E04-8B59-4C284A6B193D"), CoClass(typeof(CscCountrySettingClass))]
    public partial interface CscCountrySetting : ICscCountrySetting
    {
    }

    [ComImport, Guid("0C80148D-8730-3B0D-AC26-C6068FCA189E"), CoClass(typeof(CscCorrectionSettingsClass))]
    public partial interface CscCorrectionSettings : ICscCorrectionSettings
    {
    }

    /// <summary>The project's correction settings (the loader reads the order in which fields are loaded).</summary>
    [ComImport, Guid("A9988C39-7377-3F81-A80B-F19183896EB9"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCorrectionSettings
    {
        /// <summary>
        /// DispId 1 is the dispatch ID a late-bound caller reaches this property through;
        /// CscCorrectionSettingsClass declares the same DispId, so the two declarations must agree.
        /// [param: In] on the setter marks the value as passed only from caller to object, so
        /// nothing the object does to it travels back.
        /// </summary>
        [DispId(1)]
        CscCorrectionLoadOrder LoadingOrder { get; [param: In] set; }
    }

    [ComImport, Guid("20A509DA-06D7-3EED-8C6D-D3DADC47CB7D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscCorrectionSettingsClass : ICscCorrectionSettings, CscCorrectionSettings
    {
        /// <summary>
        /// The getter and setter are extern with InternalCall and MethodCodeType.Runtime, so the
        /// interop runtime supplies their bodies and forwards each call to the underlying COM
        /// object. Because CscCorrectionSettings inherits ICscCorrectionSettings, this single
        /// public virtual property satisfies LoadingOrder for both interfaces the class lists.
        /// </summary>
        [DispId(1)]
        public virtual extern CscCorrectionLoadOrder LoadingOrder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    [ComImport, Guid("9266875A-2E72-48F7-97E6-A7A59A045C46"), CoClass(typeof(CscCountrySettingsClass))]
    public partial interface CscCountrySettings : ICscCountrySettings
    {
    }

    [ComImport, Guid("4A8914B5-F505-41D2-B9CE-12CAD4755E21"), CoClass(typeof(CscDatabaseClass))]
    public partial interface CscDatabase : ICscDatabase, _ICscDatabaseEvents_Event
    {
    }

    [ComImport, Guid("DC00DDAB-D8DB-3E2C-BFD1-72263AE67064"), CoClass(typeof(CscDatabaseResItemClass))]
    public partial interface CscDatabaseResItem : ICscDatabaseResItem
    {
    }

    [ComImport, Guid("7D7EE3FE-45F6-31A3-AD36-372863F8A298"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscDatabaseResItem
    {
    }

    [ComImport, Guid("7C0A30EA-BB86-3BAA-9F53-171766DEE846"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscDatabaseResItemClass : ICscDatabaseResItem, CscDatabaseResItem
    {
    }

    [ComImport, Guid("2EBAB895-1ED8-4B71-86B7-1066195DE131"), CoClass(typeof(CscDatabaseResItemsClass))]
    public partial interface CscDatabaseResItems : ICscDatabaseResItems
    {
    }

    [ComImport, Guid("73C43954-DCDB-41C6-A7E5-297C451A198C"), CoClass(typeof(CscDatabasesClass))]
    public partial interface CscDatabases : ICscDatabases
    {
    }

    [ComImport, Guid("4D278CE3-5ADC-3282-890B-5CCF49F8E078"), CoClass(typeof(CscDictionaryResItemClass))]
    public partial interface CscDictionaryResItem : ICscDictionaryResItem
    {
    }

    [ComImport, Guid("D6044C59-E84F-3F48-A42F-B97E06C8A481"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscDictionaryResItem
    {
    }

    [ComImport, Guid("51CF2B34-67DC-3F23-8052-15353E9F6865"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscDictionaryResItemClass : ICscDictionaryResItem, CscDictionaryResItem
    {
    }

    [ComImport, Guid("F6AF9E87-3FC9-30FA-92BE-5E62DAB48614"), CoClass(typeof(CscDisambiguationFieldClass))]
    public partial interface CscDisambiguationField : ICscDisambiguationField
    {
    }

    [ComImport, Guid("32123C20-D09A-38A1-9DF9-AC20B42E43E4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscDisambiguationField
    {
    }

    [ComImport, Guid("FAF70CAA-61AF-30BF-9F92-00A09C40079A"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscDisambiguationFieldClass : ICscDisambiguationField, CscDisambiguationField
    {
    }

    [ComImport, Guid("EF74724F-ED6A-4DD2-AE9D-7DE1ED276257"), CoClass(typeof(CscDocNodesClass))]
    public partial interface CscDocNodes : ICscDocNodes
    {
    }

    [ComImport, Guid("E44542D5-C925-4F0D-B68D-4025352911C6"), CoClass(typeof(CscDocStructureRulesClass))]
    public partial interface CscDocStructureRules : ICscDocStructureRules
    {
    }

    [ComImport, Guid("7A8A88D8-7C64-48D1-AA72-F1D4186CC014"), CoClass(typeof(CscErrorMatrixRepClass))]
    public partial interface CscErrorMatrixRep : ICscErrorMatrixRep
    {
    }

    [ComImport, Guid("B8FFC4F2-8ABF-37A5-987F-9AF483352DB7"), CoClass(typeof(CscExtractionMethodClass))]
    public partial interface CscExtractionMethod : ICscExtractionMethod
    {
    }

    [ComImport, Guid("514E6498-A234-371D-89E5-D3E5970809A5"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscExtractionMethodClass : ICscExtractionMethod, CscExtractionMethod
    {
    }

    [ComImport, Guid("CFF9CD07-92EC-430E-AC3D-DF6F97CFE915"), CoClass(typeof(CscExtractionMethodRegistryClass))]
    public partial interface CscExtractionMethodRegistry : ICscExtractionMethodRegistry
    {
    }

    [ComImport, Guid("4011AC1C-5076-46AC-A22C-C5622D052C6B"), CoClass(typeof(CscFieldDefClass))]
    public partial interface CscFieldDef : ICscFieldDef, _ICscFieldEvents_Event
    {
    }

    [ComImport, Guid("703F2264-56DA-4B64-854D-42A6BE901A2B"), CoClass(typeof(CscFieldDefsClass))]
    public partial interface CscFieldDefs : ICscFieldDefs
    {
    }

    [ComImport, Guid("314B576E-C6F0-3FB7-9D45-D406DFD94593"), CoClass(typeof(CscFieldFormatterClass))]
    public partial interface CscFieldFormatter : ICscFieldFormatter
    {
    }

    [ComImport, Guid("BDDD6F1A-3FDA-3EBE-9262-B4044D506A68"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFieldFormatterClass : ICscFieldFormatter, CscFieldFormatter
    {
    }

    [ComImport, Guid("0A78EA5D-3A85-4DF4-9920-1EF1066686A8"), CoClass(typeof(CscFieldFormattersClass))]
    public partial interface CscFieldFormatters : ICscFieldFormatters
    {
    }

    [ComImport, Guid("CD1976AC-26BB-3ADD-98A0-5DAE17B8954C"), CoClass(typeof(CscFileDocSetClass))]
    public partial interface CscFileDocSet : ICscFileDocSet
    {
    }

    [ComImport, Guid("FA3C6CE3-6A25-3574-A959-076DECE691B7"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFileDocSetClass : ICscFileDocSet, CscFileDocSet
    {
    }

    [ComImport, Guid("EA3E1780-47CA-3ECE-87CC-BFDA5189126F"), CoClass(typeof(CscFolderDefClass))]
    public partial interface CscFolderDef : ICscFolderDef
    {
    }

    [ComImport, Guid("FAC86923-3CCE-3B2A-8AF6-33C8D81C43C8"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFolderDefClass : ICscFolderDef, CscFolderDef
    {
    }

    [ComImport, Guid("9B249C57-DA05-384C-9197-85A20D5130CA"), CoClass(typeof(CscFolderFieldDefClass))]
    public partial interface CscFolderFieldDef : ICscFolderFieldDef
    {
    }

    [ComImport, Guid("84C7D9BD-784A-365B-8682-FBD3B58C9F49"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscFolderFieldDef
    {
    }

    [ComImport, Guid("FC33ABB5-4F7C-3A75-A483-ED8A0779C317"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFolderFieldDefClass : ICscFolderFieldDef, CscFolderFieldDef
    {
    }

    [ComImport, Guid("96A0C4D0-3D6D-3AED-9284-873F3B84F46A"), CoClass(typeof(CscFolderFieldDefsClass))]
    public partial interface CscFolderFieldDefs : ICscFolderFieldDefs
    {
    }

    [ComImport, Guid("8F153599-DA89-3B01-A0DF-FF20FBAA6E24"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFolderFieldDefsClass : ICscFolderFieldDefs, CscFolderFieldDefs
    {
    }

    [ComImport, Guid("DD5B32EA-0ABA-3AD7-B2A8-BEA2834A0FBB"), CoClass(typeof(CscFolderValidationPanelClass))]
    public partial interface CscFolderValidationPanel : ICscFolderValidationPanel
    {
    }

    [ComImport, Guid("5F3520A4-8D78-3B0B-BFA7-232CF6C343A8"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscFolderValidationPanel
    {
    }

    [ComImport, Guid("8432209E-22DA-330B-9523-06DF53F1050A"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFolderValidationPanelClass : ICscFolderValidationPanel, CscFolderValidationPanel
    {
    }

    [ComImport, Guid("7AC99C5F-0B25-3C93-9386-B7030408E1A4"), CoClass(typeof(CscFolderVerificationPanelClass))]
    public partial interface CscFolderVerificationPanel : ICscFolderVerificationPanel
    {
    }

    [ComImport, Guid("439EACDC-81AE-348F-A1AD-A57C7B7FBEE3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscFolderVerificationPanel
    {
    }

    [ComImport, Guid("B843D85C-8704-3E4A-AA93-6E58C5C3D33F"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFolderVerificationPanelClass : ICscFolderVerificationPanel, CscFolderVerificationPanel
    {
    }

    [ComImport, Guid("02C012B3-75A6-3B4B-B928-FAC546AF9CE2"), CoClass(typeof(CscGlobalColumnClass))]
    public partial interface CscGlobalColumn : ICscGlobalColumn
    {
    }

    [ComImport, Guid("2A5A48A1-6171-32FF-B633-67450EBB1F7B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscGlobalColumn
    {
    }

    [ComImport, Guid("1BA63E56-FE9F-3DDE-A034-F841CCBCAC3A"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscGlobalColumnClass : ICscGlobalColumn, CscGlobalColumn
    {
    }

    [ComImport, Guid("B6AE7B07-0105-4F0E-8A4B-EAF550CB05DB"), CoClass(typeof(CscGlobalColumnsClass))]
    public partial interface CscGlobalColumns : ICscGlobalColumns
    {
    }

    [ComImport, Guid("3B359195-9F1E-410C-80FB-56C1F5CFCD2E"), CoClass(typeof(CscHeaderWordsClass))]
    public partial interface CscHeaderWords : ICscHeaderWords
    {
    }

    [ComImport, Guid("FCE039A6-1686-31DE-9F4F-CEF37559D5DB"), CoClass(typeof(CscHighAvailabilityClass))]
    public partial interface CscHighAvailability : ICscHighAvailability
    {
    }

    [ComImport, Guid("5A9F1C54-6218-346E-B92B-35343BAA1E6E"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscHighAvailability
    {
    }

    [ComImport, Guid("695EDEB7-7823-30FD-98FB-59389E1C1855"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscHighAvailabilityClass : ICscHighAvailability, CscHighAvailability
    {
    }

    [ComImport, Guid("643CB1F5-5289-4DC1-BF56-A7F2F23F093F"), CoClass(typeof(CscInvoiceValidationClass))]
    public partial interface CscInvoiceValidation : ICscInvoiceValidation
    {
    }

    [ComImport, Guid("13780F2A-A5FB-474F-8B2D-BA563DE66556"), CoClass(typeof(CscKnowledgeBaseInfoClass))]
    public partial interface CscKnowledgeBaseInfo : ICscKnowledgeBaseInfo
    {
    }

    [ComImport, Guid("5DAE800D-0663-4BD1-96C6-34DC38FE4C1E"), CoClass(typeof(CscLanguagePackageClass))]
    public partial interface CscLanguagePackage : ICscLanguagePackage
    {
    }

    [ComImport, Guid("EA316B73-85F9-4F79-AD77-8B16ED63FB62"), CoClass(typeof(CscLanguagePackagesClass))]
    public partial interface CscLanguagePackages : ICscLanguagePackages
    {
    }

    [ComImport, Guid("559C55DB-A871-3318-8ED4-D41B10DD0E47"), CoClass(typeof(CscLocalizableNameClass))]
    public partial interface CscLocalizableName : ICscLocalizableName
    {
    }

    [ComImport, Guid("84811675-823F-3AFD-B609-5A438B2BF8A6"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLocalizableName
    {
    }

    [ComImport, Guid("5BA9AB9A-7A13-3962-84AA-D2CF3329DE4D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscLocalizableNameClass : ICscLocalizableName, CscLocalizableName
    {
    }

    [ComImport, Guid("4E03434D-D01B-427C-9A5B-9FEB8E5E28FF"), CoClass(typeof(CscLocalizableNamesClass))]
    public partial interface CscLocalizableNames : ICscLocalizableNames
    {
    }

    [ComImport, Guid("F6497582-D446-47B1-81B7-07297A82484F"), CoClass(typeof(CscLocalizationsClass))]
    public partial interface CscLocalizations : ICscLocalizations
    {
    }

    [ComImport, Guid("96A74AAF-95BA-4DD2-A543-409C16569073"), CoClass(typeof(CscLocatorDefClass))]
    public partial interface CscLocatorDef : ICscLocatorDef, _ICscLocatorDefEvents_Event
    {
    }

    [ComImport, Guid("E59DFD34-0808-47CC-9D59-2799D2FED0F9"), CoClass(typeof(CscLocatorDefsClass))]
    public partial interface CscLocatorDefs : ICscLocatorDefs
    {
    }

    [ComImport, Guid("589624BC-1EC9-3EBB-8106-D5E67FE98354"), CoClass(typeof(CscLocatorFieldInfoClass))]
    public partial interface CscLocatorFieldInfo : ICscLocatorFieldInfo
    {
    }

    [ComImport, Guid("8E7CD573-7311-3B3C-AD94-18D85573EC3D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLocatorFieldInfo
    {
    }

    [ComImport, Guid("67FADD5B-D17A-34DE-AAEF-7988A6E69053"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscLocatorFieldInfoClass : ICscLocatorFieldInfo, CscLocatorFieldInfo
    {
    }

    [ComImport, Guid("C0F71AB3-3F15-4B17-AD48-6024A2E9941A"), CoClass(typeof(CscLocatorFieldInfosClass))]
    public partial interface CscLocatorFieldInfos : ICscLocatorFieldInfos
    {
    }

    [ComImport, Guid("09FE3032-2782-3EAC-A953-D17E597BE5A1"), CoClass(typeof(CscLocatorRegionClass))]
    public partial interface CscLocatorRegion : ICscLocatorRegion
    {
    }

    [ComImport, Guid("BDA6B0AA-CD64-3AC3-A823-D46F9EE24A98"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLocatorRegion
    {
    }

    [ComImport, Guid("AB2BB8CA-469E-3FCA-BBE3-C20B82B776F7"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscLocatorRegionClass : ICscLocatorRegion, CscLocatorRegion
    {
    }

    [ComImport, Guid("1FC2C7BA-AF99-44EE-9BE0-0A164308B02C"), CoClass(typeof(CscLocatorRegionsClass))]
    public partial interface CscLocatorRegions : ICscLocatorRegions
    {
    }

    [ComImport, Guid("7C8A3F1E-23FA-48BF-8538-330A4BCC4206"), CoClass(typeof(CscLocatorTrainingInfoClass))]
    public partial interface CscLocatorTrainingInfo : ICscLocatorTrainingInfo
    {
    }

    [ComImport, Guid("4E9E9E04-9884-44F8-ACF9-2B1D40891333"), CoClass(typeof(CscMainMenuClass))]
    public partial interface CscMainMenu : ICscMainMenu
    {
    }

    [ComImport, Guid("5F4B58B1-7CB9-4D37-BE44-024D78B2AE29"), CoClass(typeof(CscMainMenusClass))]
    public partial interface CscMainMenus : ICscMainMenus
    {
    }

    [ComImport, Guid("F4F34278-01FF-3EF2-A510-2C9BC40D9C8A"), CoClass(typeof(CscMaskedAreaClass))]
    public partial interface CscMaskedArea : ICscMaskedArea
    {
    }

    [ComImport, Guid("BFA78957-896D-3103-9D23-B1FC778B2E29"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscMaskedArea
    {
    }

    [ComImport, Guid("3D4F99DD-A725-39A5-BA10-616E25A65B4D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscMaskedAreaClass : ICscMaskedArea, CscMaskedArea
    {
    }

    [ComImport, Guid("91EF6B21-48B3-4700-97FA-2842D141F2E2"), CoClass(typeof(CscMaskedAreasClass))]
    public partial interface CscMaskedAreas : ICscMaskedAreas
    {
    }

    [ComImport, Guid("E640E541-C94E-3BD1-B153-085BB0BF13F8"), CoClass(typeof(CscMaskingSettingsClass))]
    public partial interface CscMaskingSettings : ICscMaskingSettings
    {
    }

    [ComImport, Guid("8C5A3751-CC51-3F76-94CF-D1B562B3447C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscMaskingSettings
    {
    }

    [ComImport, Guid("E1601E40-4F9C-3B90-AE1A-07DF62719DAA"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscMaskingSettingsClass : ICscMaskingSettings, CscMaskingSettings
    {
    }

    [ComImport, Guid("8F388C5A-3A20-3414-AC0B-CA34E706FC39"), CoClass(typeof(CscModelColumnClass))]
    public partial interface CscModelColumn : ICscModelColumn
    {
    }

    [ComImport, Guid("93701939-5695-3610-89DE-1C8665D764F5"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscModelColumn
    {
    }

    [ComImport, Guid("DCDA9779-AB7D-34F6-B510-A0A0139F15AD"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscModelColumnClass : ICscModelColumn, CscModelColumn
    {
    }

    [ComImport, Guid("AC03294D-3F22-451B-9B6A-8247C67C0132"), CoClass(typeof(CscModelColumnsClass))]
    public partial interface CscModelColumns : ICscModelColumns
    {
    }

    [ComImport, Guid("4F8EC09E-2979-4318-ACF8-4207003C9A94"), CoClass(typeof(CscMultiFieldScriptValidationClass))]
    public partial interface CscMultiFieldScriptValidation : ICscMultiFieldScriptValidation, _ICscMultiFieldScriptValidationEvents_Event
    {
    }

    [ComImport, Guid("365F2128-BE9B-320C-A6E7-27DEE67FD2A2"), CoClass(typeof(CscNetworkCredentialClass))]
    public partial interface CscNetworkCredential : ICscNetworkCredential
    {
    }

    [ComImport, Guid("3B996829-92AF-3253-B533-8F9656D622E0"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscNetworkCredential
    {
    }

    [ComImport, Guid("B0A4A017-779D-3715-92E8-AF8CAE8542E2"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscNetworkCredentialClass : ICscNetworkCredential, CscNetworkCredential
    {
    }

    [ComImport, Guid("40A4ECA3-6176-411E-80C3-A0F9FA28DB68"), CoClass(typeof(CscNumberFormatterClass))]
    public partial interface CscNumberFormatter : ICscNumberFormatter
    {
    }

    [ComImport, Guid("C7506E40-D301-11E0-9572-0800200C9A66"), CoClass(typeof(CscOLProblemCommentClass))]
    public partial interface CscOLProblemComment : ICscOLProblemComment
    {
    }

    [ComImport, Guid("339D8EAC-D34D-11E0-B521-89104924019B"), CoClass(typeof(CscOLProblemCommentsClass))]
    public partial interface CscOLProblemComments : ICscOLProblemComments
    {
    }

    [ComImport, Guid("12E9039A-7798-4117-AE71-09B3BC5AED0C"), CoClass(typeof(CscPPGContainerClass))]
    public partial interface CscPPGContainer : ICscPPGContainer, _ICscPPGContainerEvents_Event
    {
    }

    [ComImport, Guid("E6A7CD34-5995-42AD-8AA1-83DA0DAF9479"), CoClass(typeof(CscPercentageFormatterClass))]
    public partial interface CscPercentageFormatter : ICscPercentageFormatter
    {
    }

    [ComImport, Guid("1050A40F-98D2-41D3-9AA3-4FD598D460FA"), CoClass(typeof(CscProjectClass))]
    public partial interface CscProject : ICscProject, _ICscProjectEvents_Event
    {
    }

    [ComImport, Guid("54EC96B2-0B68-492C-8B7B-40CE46F68EA8"), CoClass(typeof(CscProjectLicensingClass))]
    public partial interface CscProjectLicensing : ICscProjectLicensing, _ICscProjectLicensingEvents_Event
    {
    }

    [ComImport, Guid("25DC7DE6-9ABF-3BA3-85FD-A44E17B37A90"), CoClass(typeof(CscProjectWarningClass))]
    public partial interface CscProjectWarning : ICscProjectWarning
    {
    }

    [ComImport, Guid("34320EBB-BD77-3F7A-9BB2-C02A43EC6EF2"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscProjectWarning
    {
    }

    [ComImport, Guid("57F834AD-2E38-3C73-8D8B-A392E2EA4C42"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscProjectWarningClass : ICscProjectWarning, CscProjectWarning
    {
    }

    [ComImport, Guid("265078B8-9DDE-4DD9-86BE-F61A72586F47"), CoClass(typeof(CscPropertyBagClass))]
    public partial interface CscPropertyBag : ICscPropertyBag, _ICscPropertyBagEvents_Event
    {
    }

    [ComImport, Guid("36660A05-0108-3344-88D9-A4874BB1A458"), CoClass(typeof(CscRecordFilterClass))]
    public partial interface CscRecordFilter : ICscRecordFilter
    {
    }

    [ComImport, Guid("88F47E7D-6C17-3F3F-B212-A406699A3677"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscRecordFilter
    {
    }

    [ComImport, Guid("342EA43D-5CB6-32C5-900F-ECA45EB52362"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscRecordFilterClass : ICscRecordFilter, CscRecordFilter
    {
    }

    [ComImport, Guid("1C4B501D-46BD-43B2-AE49-4798140BDDAF"), CoClass(typeof(CscRegExpValidationClass))]
    public partial interface CscRegExpValidation : ICscRegExpValidation
    {
    }

    [ComImport, Guid("2126DF9E-C546-49E8-9F5B-4F44B05BF204"), CoClass(typeof(CscRegExpsClass))]
    public partial interface CscRegExps : ICscRegExps
    {
    }

    [ComImport, Guid("3FB87945-CEA6-3645-B47A-D7F7DF75588B"), CoClass(typeof(CscRepresentationClass))]
    public partial interface CscRepresentation : ICscRepresentation
    {
    }

    [ComImport, Guid("118E2E82-C120-35C6-8892-47B93A042159"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscRepresentation
    {
    }

    [ComImport, Guid("967114BE-844C-3CC6-995D-D17E897D5416"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscRepresentationClass : ICscRepresentation, CscRepresentation
    {
    }

    [ComImport, Guid("91A6C2D3-0ADA-44D7-A647-884E115865D5"), CoClass(typeof(CscRepresentationsClass))]
    public partial interface CscRepresentations : ICscRepresentations
    {
    }

    [ComImport, Guid("55F4EC30-0AFC-4C30-B3AB-00B1E67662CD"), CoClass(typeof(CscResourcesClass))]
    public partial interface CscResources : ICscResources
    {
    }

    [ComImport, Guid("138C0611-9D0C-440E-BC48-6C09EF389ED8"), CoClass(typeof(CscResultClass))]
    public partial interface CscResult : ICscResult
    {
    }

    [ComImport, Guid("A26755F3-0142-38EF-89E3-9B3CDDABE98A"), CoClass(typeof(CscResultMatrixExceptionClass))]
    public partial interface CscResultMatrixException : ICscResultMatrixException
    {
    }

    [ComImport, Guid("8F9237AA-4E81-3F10-96A5-B8430502EDD9"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscResultMatrixException
    {
    }

    [ComImport, Guid("1A91A6F5-C5D9-3647-8768-32F7F49B3DBD"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscResultMatrixExceptionClass : ICscResultMatrixException, CscResultMatrixException
    {
    }

    [ComImport, Guid("D8F15F3C-9C68-4E14-90EB-834AB6CF50D3"), CoClass(typeof(CscResultMatrixExceptionsClass))]
    public partial interface CscResultMatrixExceptions : ICscResultMatrixExceptions
    {
    }

    [ComImport, Guid("B9B62C80-B04C-3FF7-AF99-532CB91C8A21"), CoClass(typeof(CscSQLCellClass))]
    public partial interface CscSQLCell : ICscSQLCell
    {
    }

    [ComImport, Guid("659601AD-227E-33EC-8774-7A2D29524C4D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscSQLCell
    {
    }

    [ComImport, Guid("BF58B850-C4C2-3DF9-9E92-4C3E276A4244"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSQLCellClass : ICscSQLCell, CscSQLCell
    {
    }

    [ComImport, Guid("49df7a80-21c9-4dd4-87ae-610ec31a63ca"), CoClass(typeof(CscSQLCellsClass))]
    public partial interface CscSQLCells : ICscSQLCells
    {
    }

    [ComImport, Guid("6d390d1e-022f-41e5-be9e-5a2f7f0820e3"), CoClass(typeof(CscSQLDataTableClass))]
    public partial interface CscSQLDataTable : ICscSQLDataTable
    {
    }

    [ComImport, Guid("ca14fe9a-ec40-472d-96b9-43c57d7b2ec8"), CoClass(typeof(CscSQLQueryClass))]
    public partial interface CscSQLQuery : ICscSQLQuery
    {
    }

    [ComImport, Guid("efa99ebe-8e38-40f6-b62c-0346c60d651e"), CoClass(typeof(CscSQLRecordsetClass))]
    public partial interface CscSQLRecordset : ICscSQLRecordset
    {
    }

    [ComImport, Guid("8a3b1ca3-a43a-43b6-bdf8-676df5de4a42"), CoClass(typeof(CscSQLRowClass))]
    public partial interface CscSQLRow : ICscSQLRow
    {
    }

    [ComImport, Guid("c9dd276a-85c0-41f5-b683-8c09115941aa"), CoClass(typeof(CscSQLRowsClass))]
    public partial interface CscSQLRows : ICscSQLRows
    {
    }

    [ComImport, Guid("FF6B490F-C9DC-3E26-BCD7-8FD2B21195E6"), CoClass(typeof(CscSQLTableFieldClass))]
    public partial interface CscSQLTableField : ICscSQLTableField
    {
    }

    [ComImport, Guid("4D651918-392E-3603-89F3-3175DBBFC93D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscSQLTableField
    {
    }

    [ComImport, Guid("5906F495-534B-30AD-A9C1-39C7F904D67F"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSQLTableFieldClass : ICscSQLTableField, CscSQLTableField
    {
    }

    [ComImport, Guid("272874AA-B611-3782-80F8-5295481CF81D"), CoClass(typeof(CscSampleSetClass))]
    public partial interface CscSampleSet : ICscSampleSet
    {
    }

    [ComImport, Guid("F0BDA106-D173-3FBC-A97B-A681234D7D16"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscSampleSet
    {
    }

    [ComImport, Guid("3D3BC6AB-4220-3E15-9232-BC4411D0F8FB"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSampleSetClass : ICscSampleSet, CscSampleSet
    {
    }

    [ComImport, Guid("460ED07B-96AC-445D-8C2F-6DFBD1C2F895"), CoClass(typeof(CscScriptBatchClass))]
    public partial interface CscScriptBatch : ICscScriptBatch, _ICscScriptBatchEvents_Event
    {
    }

    [ComImport, Guid("F5094239-B71A-30C5-BC40-816F4605864D"), CoClass(typeof(CscScriptDocRuleClass))]
    public partial interface CscScriptDocRule : ICscScriptDocRule
    {
    }

    [ComImport, Guid("2498AD05-13E9-3958-B984-0A976452C5ED"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptDocRule
    {
    }

    [ComImport, Guid("3DDC4EBD-6A52-3C5B-859A-4BD810ECA727"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscScriptDocRuleClass : ICscScriptDocRule, CscScriptDocRule
    {
    }

    [ComImport, Guid("72D700C7-BD08-39F5-90C6-7C96AA55438E"), CoClass(typeof(CscScriptFolderRuleClass))]
    public partial interface CscScriptFolderRule : ICscScriptFolderRule
    {
    }

    [ComImport, Guid("32163967-8BF0-30FA-B673-38C477A75330"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptFolderRule
    {
    }

    [ComImport, Guid("DB57F418-5134-3A44-A56D-2565D793ADD5"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscScriptFolderRuleClass : ICscScriptFolderRule, CscScriptFolderRule
    {
    }

    [ComImport, Guid("09EFAFA2-A3DA-4999-BFD1-A939007B6DCD"), CoClass(typeof(CscScriptFormatterClass))]
    public partial interface CscScriptFormatter : ICscScriptFormatter, _ICscScriptFormatterEvents_Event
    {
    }

    [ComImport, Guid("9C304F25-8D75-36F5-AB96-5377276AE841"), CoClass(typeof(CscScriptMaskedAreaClass))]
    public partial interface CscScriptMaskedArea : ICscScriptMaskedArea
    {
    }

    [ComImport, Guid("5A4146C8-48F0-3587-AFD0-313EFFA431F4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptMaskedArea
    {
    }

    [ComImport, Guid("6E5C9D13-7B1F-3383-B7BC-F992B2044272"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscScriptMaskedAreaClass : ICscScriptMaskedArea, CscScriptMaskedArea
    {
    }

    [ComImport, Guid("4A65B539-51A1-438D-B4A9-410ED8C269AE"), CoClass(typeof(CscScriptMaskedAreasClass))]
    public partial interface CscScriptMaskedAreas : ICscScriptMaskedAreas
    {
    }

    [ComImport, Guid("197A775D-A5B1-379C-B9DF-9AD23290904E"), CoClass(typeof(CscScriptValidationButtonClass))]
    public partial interface CscScriptValidationButton : ICscScriptValidationButton
    {
    }

    [ComImport, Guid("9A8FC1A9-13B1-3DDE-B085-9576D7729668"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptValidationButton
    {
    }

    [ComImport, Guid("FB4399E8-0CA9-3DAB-A905-EB2723C64C1E"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscScriptValidationButtonClass : ICscScriptValidationButton, CscScriptValidationButton
    {
    }

    [ComImport, Guid("97FDB0E9-7A0D-4401-9187-6E24641776C7"), CoClass(typeof(CscScriptValidationButtonsClass))]
    public partial interface CscScriptValidationButtons : ICscScriptValidationButtons
    {
    }

    [ComImport, Guid("E4B7084E-A210-4C91-AC31-E5D0E82C3A77"), CoClass(typeof(CscScriptValidationCellClass))]
    public partial interface CscScriptValidationCell : ICscScriptValidationCell
    {
    }

    [ComImport, Guid("09DCC310-8CEC-4F65-95EC-1BABAD94250B"), CoClass(typeof(CscScriptValidationDocViewerClass))]
    public partial interface CscScriptValidationDocViewer : ICscScriptValidationDocViewer
    {
    }

    [ComImport, Guid("931128A1-35C3-3E53-B046-E1CB5E6BDBE4"), CoClass(typeof(CscScriptValidationFieldClass))]
    public partial interface CscScriptValidationField : ICscScriptValidationField
    {
    }

    [ComImport, Guid("BC8F30F9-C748-3832-B9FC-C706D693DDAF"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptValidationField
    {
    }

    [ComImport, Guid("3547828F-C9CA-3E3D-97C9-C51E57D59A12"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscScriptValidationFieldClass : ICscScriptValidationField, CscScriptValidationField
    {
    }

    [ComImport, Guid("3E3F7221-5E4E-423B-B4FD-47261392648D"), CoClass(typeof(CscScriptValidationFieldLabelClass))]
    public partial interface CscScriptValidationFieldLabel : ICscScriptValidationFieldLabel
    {
    }

    [ComImport, Guid("858BF708-1111-452D-8901-DCC38A51D87C"), CoClass(typeof(CscScriptValidationFieldLabelsClass))]
    public partial interface CscScriptValidationFieldLabels : ICscScriptValidationFieldLabels
    {
    }

    [ComImport, Guid("2114A8C3-CE46-4AE1-A4B3-44E297786795"), CoClass(typeof(CscScriptValidationFieldsClass))]
    public partial interface CscScriptValidationFields : ICscScriptValidationFields
    {
    }

    [ComImport, Guid("4D03B4DF-FCC8-4CFA-B488-64104BA8DC82"), CoClass(typeof(CscScriptValidationGroupClass))]
    public partial interface CscScriptValidationGroup : ICscScriptValidationGroup
    {
    }

    [ComImport, Guid("528CCF4F-4A7F-47C8-9459-29AC56AF5E5B"), CoClass(typeof(CscScriptValidationGroupsClass))]
    public partial interface CscScriptValidationGroups : ICscScriptValidationGroups
    {
    }

    [ComImport, Guid("7372E341-D51B-495F-BEE8-C9A14A23F8FB"), CoClass(typeof(CscScriptValidationLabelClass))]
    public partial interface CscScriptValidationLabel : ICscScriptValidationLabel
    {
    }

    [ComImport, Guid("877DA57D-724D-48C8-9979-2047C854856C"), CoClass(typeof(CscScriptValidationLabelsClass))]
    public partial interface CscScriptValidationLabels : ICscScriptValidationLabels
    {
    }

    [ComImport, Guid("D2C99C41-E03F-436B-81FB-DA7936FE24B6"), CoClass(typeof(CscScriptValidationMiniViewerClass))]
    public partial interface CscScriptValidationMiniViewer : ICscScriptValidationMiniViewer
    {
    }

    [ComImport, Guid("D92E200F-1F88-4F15-930B-9D1A80828FD0"), CoClass(typeof(CscScriptValidationMiniViewersClass))]
    public partial interface CscScriptValidationMiniViewers : ICscScriptValidationMiniViewers
    {
    }

    [ComImport, Guid("93831DD8-AFDE-469B-9668-274DABD39C31"), CoClass(typeof(CscScriptValidationTabClass))]
    public partial interface CscScriptValidationTab : ICscScriptValidationTab
    {
    }

    [ComImport, Guid("36B62BE2-E396-3D9D-835C-0E86F588EB91"), CoClass(typeof(CscScriptValidationTableClass))]
    public partial interface CscScriptValidationTable : ICscScriptValidationTable
    {
    }

    [ComImport, Guid("DFCAD70F-25BB-3F85-A9B2-A5FC916F9F24"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptValidationTable
    {
    }

    [ComImport, Guid("58FCF63A-57E5-345F-A58F-CF21C296D9A6"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscScriptValidationTableClass : ICscScriptValidationTable, CscScriptValidationTable
    {
    }

    [ComImport, Guid("C02A4AA2-E730-4A26-83B1-31362AACA55A"), CoClass(typeof(CscScriptValidationTablesClass))]
    public partial interface CscScriptValidationTables : ICscScriptValidationTables
    {
    }

    [ComImport, Guid("53DD8D1F-DEC8-310C-B0B2-CB1734594276"), CoClass(typeof(CscScriptVariableClass))]
    public partial interface CscScriptVariable : ICscScriptVariable
    {
    }

    [ComImport, Guid("18776779-E690-3957-8ACE-CCEB182EA333"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptVariable
    {
    }

    [ComImport, Guid("86EB543C-D48B-3C10-8E00-2A71E0283C08"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscScriptVariableClass : ICscScriptVariable, CscScriptVariable
    {
    }

    [ComImport, Guid("54C68D66-83FF-43D2-AAC3-62441B75A191"), CoClass(typeof(CscScriptVariablesClass))]
    public partial interface CscScriptVariables : ICscScriptVariables
    {
    }

    [ComImport, Guid("C98FAD30-06C3-11DF-8A39-0800200C9A66"), CoClass(typeof(CscScriptVerificationDocViewerClass))]
    public partial interface CscScriptVerificationDocViewer : ICscScriptVerificationDocViewer
    {
    }

    [ComImport, Guid("2C627564-39DC-3BD3-882E-C62F66791619"), CoClass(typeof(CscScriptVerificationLabelClass))]
    public partial interface CscScriptVerificationLabel : ICscScriptVerificationLabel
    {
    }

    [ComImport, Guid("74C88837-0004-3F58-AD4A-0A14AB731CB5"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptVerificationLabel
    {
    }

    [ComImport, Guid("54FDD50F-8ADB-3044-B25C-C492E04C8800"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscScriptVerificationLabelClass : ICscScriptVerificationLabel, CscScriptVerificationLabel
    {
    }

    [ComImport, Guid("94B488F0-0246-11DF-8A39-0800200C9A66"), CoClass(typeof(CscScriptVerificationLabelsClass))]
    public partial interface CscScriptVerificationLabels : ICscScriptVerificationLabels
    {
    }

    [ComImport, Guid("10365A8B-81C5-4BFF-AE92-07853AA3042D"), CoClass(typeof(CscSingleFieldScriptValidationClass))]
    public partial interface CscSingleFieldScriptValidation : ICscSingleFieldScriptValidation, _ICscSingleFieldScriptValidationEvents_Event
    {
    }

    [ComImport, Guid("EE006055-B93F-3B30-B781-A44D9CF967F6"), CoClass(typeof(CscStandardDocRuleClass))]
    public partial interface CscStandardDocRule : ICscStandardDocRule
    {
    }

    [ComImport, Guid("A3F536A8-AD81-3345-983E-3E73B41B6C0A"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscStandardDocRule
    {
    }

    [ComImport, Guid("A5D80C10-BE46-3EA2-89CB-01975664F529"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscStandardDocRuleClass : ICscStandardDocRule, CscStandardDocRule
    {
    }

    [ComImport, Guid("E14528CE-3F02-33C7-93BC-D21888764E29"), CoClass(typeof(CscStandardFolderRuleClass))]
    public partial interface CscStandardFolderRule : ICscStandardFolderRule
    {
    }

    [ComImport, Guid("A512BE23-A655-3DE0-BE62-DCAB65F6331D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscStandardFolderRule
    {
    }

    [ComImport, Guid("04B4BDAA-A916-39A1-A55C-A901FE73E5D4"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscStandardFolderRuleClass : ICscStandardFolderRule, CscStandardFolderRule, ICscFolderStructureRule
    {
    }

    [ComImport, Guid("D5ED3A74-D7AE-41E9-8D02-B3FC61DD61FC"), CoClass(typeof(CscStandardValidationClass))]
    public partial interface CscStandardValidation : ICscStandardValidation
    {
    }

    [ComImport, Guid("EF0CE2B9-C692-3B5E-A00F-FF2390142904"), CoClass(typeof(CscStructureMethodClass))]
    public partial interface CscStructureMethod : ICscStructureMethod
    {
    }

    [ComImport, Guid("5DA861BD-B3E2-3A62-8031-F86B9B528875"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscStructureMethod
    {
    }

    [ComImport, Guid("2E21E190-662D-3346-8BAC-21A3A8B48A2B"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscStructureMethodClass : ICscStructureMethod, CscStructureMethod
    {
    }

    [ComImport, Guid("648C94B3-B7CA-4B15-824F-A3C2342C3722"), CoClass(typeof(CscStructureMethodsClass))]
    public partial interface CscStructureMethods : ICscStructureMethods
    {
    }

    [ComImport, Guid("14D48008-8E69-33A6-93DA-2A25BEE1D780"), CoClass(typeof(CscSubFieldDefClass))]
    public partial interface CscSubFieldDef : ICscSubFieldDef
    {
    }

    [ComImport, Guid("D7DD7D06-D599-3CAD-BF71-DB16CD0A1DF3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscSubFieldDef
    {
    }

    [ComImport, Guid("DCBA53F0-6038-30DA-BCBD-2EA98015D25D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSubFieldDefClass : ICscSubFieldDef, CscSubFieldDef
    {
    }

    [ComImport, Guid("0C4119A1-DF2D-45C7-9E57-8C6A533B953E"), CoClass(typeof(CscSubFieldDefsClass))]
    public partial interface CscSubFieldDefs : ICscSubFieldDefs
    {
    }

    [ComImport, Guid("43636390-D72C-4A0F-80F7-9E7C24D1B1A9"), CoClass(typeof(CscSubMenuClass))]
    public partial interface CscSubMenu : ICscSubMenu
    {
    }

    [ComImport, Guid("B1B59513-AB2D-410C-98A7-6BDD7D0EFCDF"), CoClass(typeof(CscSubMenusClass))]
    public partial interface CscSubMenus : ICscSubMenus
    {
    }

    [ComImport, Guid("0DBDF2FA-EC17-4968-B448-EF1E3FC45246"), CoClass(typeof(CscSubTreeClassifiersClass))]
    public partial interface CscSubTreeClassifiers : ICscSubTreeClassifiers
    {
    }

    [ComImport, Guid("8FF59766-49C7-4476-87AB-998A5E3AE2F8"), CoClass(typeof(CscTableModelClass))]
    public partial interface CscTableModel : ICscTableModel
    {
    }

    [ComImport, Guid("35A9EE20-6C7F-47F1-807F-2599ACC426F1"), CoClass(typeof(CscTableModelsClass))]
    public partial interface CscTableModels : ICscTableModels
    {
    }

    [ComImport, Guid("630F6C89-E18D-4272-BA87-40D566709895"), CoClass(typeof(CscTextHighlightingClass))]
    public partial interface CscTextHighlighting : ICscTextHighlighting
    {
    }

    [ComImport, Guid("745B04A3-D962-337F-B25D-6DFBCDEF6DBF"), CoClass(typeof(CscTextReaderClass))]
    public partial interface CscTextReader : ICscTextReader
    {
    }

    [ComImport, Guid("EF1E3AAA-1658-3528-91D8-AF54301857C3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscTextReader
    {
    }

    [ComImport, Guid("334E0E0E-21DA-3029-A59F-E12111F15D1D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscTextReaderClass : ICscTextReader, CscTextReader
    {
    }

    [ComImport, Guid("5E668AD0-EC6A-345D-890B-C1ED096C7B5B"), CoClass(typeof(CscTextRepresentationClass))]
    public partial interface CscTextRepresentation : ICscTextRepresentation
    {
    }

    [ComImport, Guid("71193F91-328A-38F7-844C-7D1C7B365518"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscTextRepresentation
    {
    }

    [ComImport, Guid("52F9AA99-4094-3B03-B030-E29598B7250C"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscTextRepresentationClass : ICscTextRepresentation, CscTextRepresentation
    {
    }

    [ComImport, Guid("BBF0A7C7-191F-3999-BB15-C4C4FD15BC00"), CoClass(typeof(CscTrainableExtractionMethodClass))]
    public partial interface CscTrainableExtractionMethod : ICscTrainableExtractionMethod
    {
    }

    [ComImport, Guid("2FCD0589-1750-33AD-A3D4-935A9AB7FFC8"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscTrainableExtractionMethodClass : ICscTrainableExtractionMethod, CscTrainableExtractionMethod
    {
    }

    [ComImport, Guid("08D67B6B-2CF5-4E8A-9BBE-19BC98776228"), CoClass(typeof(CscTrainingDocumentClass))]
    public partial interface CscTrainingDocument : ICscTrainingDocument
    {
    }

    [ComImport, Guid("7853E3B4-3000-44BE-B327-478E6EB95569"), CoClass(typeof(CscTrainingSetClass))]
    public partial interface CscTrainingSet : ICscTrainingSet
    {
    }

    [ComImport, Guid("27F7D44E-857C-39F3-B405-BE1531B12101"), CoClass(typeof(CscTrainsetClass))]
    public partial interface CscTrainset : ICscTrainset
    {
    }

    [ComImport, Guid("D34E562A-9858-3A69-8BFF-5574DA825C37"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscTrainset
    {
    }

    [ComImport, Guid("39C46C5F-A007-31F0-A74E-6F97C193C2B4"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscTrainsetClass : ICscTrainset, CscTrainset
    {
    }

    [ComImport, Guid("0B472F61-84F7-4B70-B969-5946D04EF415"), CoClass(typeof(CscValidationButtonClass))]
    public partial interface CscValidationButton : ICscValidationButton
    {
    }

    [ComImport, Guid("AFDE20A2-C5DF-4EC1-B215-479B446D330F"), CoClass(typeof(CscValidationButtonsClass))]
    public partial interface CscValidationButtons : ICscValidationButtons
    {
    }

    [ComImport, Guid("A91DD34A-2438-4BE8-8F70-6A1CFBBA4464"), CoClass(typeof(CscValidationComboSettingsClass))]
    public partial interface CscValidationComboSettings : ICscValidationComboSettings
    {
    }

    [ComImport, Guid("3769AC41-9940-49FC-9C3C-7D99AA001D1B"), CoClass(typeof(CscValidationFieldClass))]
    public partial interface CscValidationField : ICscValidationField
    {
    }

    [ComImport, Guid("B5DFE43D-3B35-32CC-9CD0-A6CCBC665097"), CoClass(typeof(CscValidationFieldLabelClass))]
    public partial interface CscValidationFieldLabel : ICscValidationFieldLabel
    {
    }

    [ComImport, Guid("09CE67A8-DDDA-3BB5-9567-F07657122A43"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationFieldLabel
    {
    }

    [ComImport, Guid("8B8489DD-2FB0-3690-9F93-63AE14FDCE5D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscValidationFieldLabelClass : ICscValidationFieldLabel, CscValidationFieldLabel
    {
    }

    [ComImport, Guid("4C2133AB-1158-4086-8101-89C6A8936C41"), CoClass(typeof(CscValidationFieldLabelsClass))]
    public partial interface CscValidationFieldLabels : ICscValidationFieldLabels
    {
    }

    [ComImport, Guid("6B7CA471-6D79-4C60-83DC-699D696F7EFD"), CoClass(typeof(CscValidationFieldsClass))]
    public partial interface CscValidationFields : ICscValidationFields
    {
    }

    [ComImport, Guid("4B21DD77-69D4-3D2E-BCE5-B609A6A006C5"), CoClass(typeof(CscValidationFormClass))]
    public partial interface CscValidationForm : ICscValidationForm
    {
    }

    [ComImport, Guid("1414339D-D6F6-3164-92D4-CBCC51A4E323"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationForm
    {
    }

    [ComImport, Guid("2B15603B-BFE1-3CFE-8B9C-289BA43BB580"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscValidationFormClass : ICscValidationForm, CscValidationForm
    {
    }

    [ComImport, Guid("1F6D6C00-5201-38AD-B5C0-8470D4EF3932"), CoClass(typeof(CscValidationGroupClass))]
    public partial interface CscValidationGroup : ICscValidationGroup
    {
    }

    [ComImport, Guid("AEEB6D22-E772-3B48-A27E-A683853025B2"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationGroup
    {
    }

    [ComImport, Guid("27C54D51-8128-3471-88A3-477A245C1498"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscValidationGroupClass : ICscValidationGroup, CscValidationGroup
    {
    }

    [ComImport, Guid("DE7C84D1-C29C-3745-B33C-B1F3DCFF0139"), CoClass(typeof(CscValidationGroupsClass))]
    public partial interface CscValidationGroups : ICscValidationGroups
    {
    }

    [ComImport, Guid("AFA2CA40-51F2-3495-9EE4-17477093A1C1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationGroups
    {
    }

    [ComImport, Guid("847EA1C7-17F5-353A-A7ED-565236585D8C"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscValidationGroupsClass : ICscValidationGroups, CscValidationGroups
    {
    }

    [ComImport, Guid("68B7D958-D617-3432-A143-01327331D4A5"), CoClass(typeof(CscValidationLabelClass))]
    public partial interface CscValidationLabel : ICscValidationLabel
    {
    }

    [ComImport, Guid("2E42BDEF-32CE-334E-BC8B-56391DE314D6"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationLabel
    {
    }

    [ComImport, Guid("9ABA1521-6FA9-3EFF-AEC0-989C10F7E138"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscValidationLabelClass : ICscValidationLabel, CscValidationLabel
    {
    }

    [ComImport, Guid("E948D507-36A2-4335-957B-5BCC77BCCF9D"), CoClass(typeof(CscValidationLabelsClass))]
    public partial interface CscValidationLabels : ICscValidationLabels
    {
    }

    [ComImport, Guid("E9130E4A-7196-3950-B073-7840D38162B0"), CoClass(typeof(CscValidationMethodClass))]
    public partial interface CscValidationMethod : ICscValidationMethod
    {
    }

    [ComImport, Guid("7E22C65E-4FDE-3A87-A892-5C2D8B9F3F76"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationMethod
    {
    }

    [ComImport, Guid("4E9C261A-827A-3033-B901-63CAC3331EC9"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscValidationMethodClass : ICscValidationMethod, CscValidationMethod
    {
    }

    [ComImport, Guid("B252DB29-10B4-4488-B169-519578CB4382"), CoClass(typeof(CscValidationMethodsClass))]
    public partial interface CscValidationMethods : ICscValidationMethods
    {
    }

    [ComImport, Guid("C17DFD35-D805-44D2-A5DB-322194D63691"), CoClass(typeof(CscValidationRuleClass))]
    public partial interface CscValidationRule : ICscValidationRule, _ICscValidationRuleEvents_Event
    {
    }

    [ComImport, Guid("A4C629A0-E3CA-4CD5-BC74-B4DFC7E33B8B"), CoClass(typeof(CscValidationRulesClass))]
    public partial interface CscValidationRules : ICscValidationRules
    {
    }

    [ComImport, Guid("0765C1C3-4BE7-44F3-A8DF-E3D71D721541"), CoClass(typeof(CscValidationTabClass))]
    public partial interface CscValidationTab : ICscValidationTab
    {
    }

    [ComImport, Guid("1C67907E-B513-32AD-A229-E0DAAC0E5E3A"), CoClass(typeof(CscValidationTableClass))]
    public partial interface CscValidationTable : ICscValidationTable
    {
    }

    [ComImport, Guid("272178FB-1B6D-31C1-A8C2-05B452A5EFFF"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationTable
    {
    }

    [ComImport, Guid("0ECD8602-175E-33EA-8514-EA362A7BDF67"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscValidationTableClass : ICscValidationTable, CscValidationTable
    {
    }

    [ComImport, Guid("47292DF0-4855-3194-8B53-CDBE3DB1A9AD"), CoClass(typeof(CscValidationTableColumnClass))]
    public partial interface CscValidationTableColumn : ICscValidationTableColumn
    {
    }

    [ComImport, Guid("256B0259-4B03-3CB5-8900-D6E34CE1055E"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationTableColumn
    {
    }

    [ComImport, Guid("EB6280A9-4735-38B2-9903-5CDC536AA991"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscValidationTableColumnClass : ICscValidationTableColumn, CscValidationTableColumn
    {
    }

    [ComImport, Guid("6252B270-CC7B-4EB7-A06A-05B647248B87"), CoClass(typeof(CscValidationTableColumnsClass))]
    public partial interface CscValidationTableColumns : ICscValidationTableColumns
    {
    }

    [ComImport, Guid("F2C2BEE3-ABAF-4268-8FB8-1105C656C552"), CoClass(typeof(CscValidationTablesClass))]
    public partial interface CscValidationTables : ICscValidationTables
    {
    }

    [ComImport, Guid("70E06107-5A42-4E02-9493-FD68BF4A89B1"), CoClass(typeof(CscValidationTabsClass))]
    public partial interface CscValidationTabs : ICscValidationTabs
    {
    }

    [ComImport, Guid("982DBD31-4C0B-3D20-9C04-CF8DF597BBCC"), CoClass(typeof(CscValidationViewerClass))]
    public partial interface CscValidationViewer : ICscValidationViewer
    {
    }

    [ComImport, Guid("98EE1469-2E60-3698-A65B-E4AF0E40D55A"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationViewer
    {
    }

    [ComImport, Guid("A9C2F63A-A343-3C86-98AB-8F69279B0384"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscValidationViewerClass : ICscValidationViewer, CscValidationViewer
    {
    }

    [ComImport, Guid("EBE9E9E3-35C1-46F9-8A56-5AA31D05DEB4"), CoClass(typeof(CscValidationViewersClass))]
    public partial interface CscValidationViewers : ICscValidationViewers
    {
    }

    [ComImport, Guid("355FB8F7-A11F-41AE-889F-6F30ABE7DC2E"), CoClass(typeof(CscVatIDFormatterClass))]
    public partial interface CscVatIDFormatter : ICscVatIDFormatter
    {
    }

    [ComImport, Guid("E569A525-BF26-3A4B-B109-47E8702B6362"), CoClass(typeof(CscVerificationFieldClass))]
    public partial interface CscVerificationField : ICscVerificationField
    {
    }

    [ComImport, Guid("D4267863-BB13-3CD5-A265-46272197DD48"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscVerificationField
    {
    }

    [ComImport, Guid("1BB63520-6D35-33C8-844E-F5DE7D6A8F59"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscVerificationFieldClass : ICscVerificationField, CscVerificationField
    {
    }

    [ComImport, Guid("D786C603-15B3-4621-A783-4E8A09512FFB"), CoClass(typeof(CscVerificationFieldsClass))]
    public partial interface CscVerificationFields : ICscVerificationFields
    {
    }

    [ComImport, Guid("9FC4F525-948A-3EC7-B03C-B8276314A572"), CoClass(typeof(CscVerificationFormClass))]
    public partial interface CscVerificationForm : ICscVerificationForm
    {
    }

    [ComImport, Guid("BCCDBF2E-005E-3B27-B9E0-C889D222B2B2"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscVerificationForm
    {
    }

    [ComImport, Guid("6ED0B1F0-E124-352A-8BC4-DBF9058DF968"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscVerificationFormClass : ICscVerificationForm, CscVerificationForm
    {
    }

    [ComImport, Guid("D74445FF-36F2-3AF0-8985-9B86BEC627D0"), CoClass(typeof(CscVerificationLabelClass))]
    public partial interface CscVerificationLabel : ICscVerificationLabel
    {
    }

    [ComImport, Guid("A711889B-092D-3D21-8B8F-57DA04F2B3FF"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscVerificationLabel
    {
    }

    [ComImport, Guid("02FF1401-74D4-3ACC-955E-6449A56C4256"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscVerificationLabelClass : ICscVerificationLabel, CscVerificationLabel
    {
    }

    [ComImport, Guid("5C0E2A61-8F3B-4D57-9A1E-2B7C64D0E913"), CoClass(typeof(CscVerificationLabelsClass))]
    public partial interface CscVerificationLabels : ICscVerificationLabels
    {
    }

    [ComImport, Guid("8A41D6F2-3C95-4E0B-B7D8-61F29E0C4A75"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscVerificationLabels
    {
    }

    [ComImport, Guid("E2B7935C-06D4-4F81-A3C6-9D5E18B27F40"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscVerificationLabelsClass : ICscVerificationLabels, CscVerificationLabels
    {
    }

    [ComImport, Guid("F3DDE693-72B3-35A7-BF67-59F2642BBC97"), CoClass(typeof(CscXDocNodeClass))]
    public partial interface CscXDocNode : ICscXDocNode
    {
    }

    [ComImport, Guid("AFB0B49B-A923-331F-9888-30F80DDE0576"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocNode
    {
    }

    [ComImport, Guid("2CCE46A8-D9DF-3FBF-8D31-E52EABB9B1A6"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocNodeClass : ICscXDocNode, CscXDocNode
    {
    }

    [ComImport, Guid("4ACAEBE1-ECDE-3001-8676-5A837806E7C7"), CoClass(typeof(CscXmlNodeClass))]
    public partial interface CscXmlNode : ICscXmlNode
    {
    }

    [ComImport, Guid("837C5B10-9DE5-3EA3-B4F6-54BE1EE45DF8"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXmlNode
    {
    }

    [ComImport, Guid("8D07F164-EFEB-30C2-95FB-E197D562A08D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXmlNodeClass : ICscXmlNode, CscXmlNode
    {
    }

    [ComImport, Guid("5B61FDFC-F84F-36E7-9A69-59D4AC1707B9"), CoClass(typeof(CscXmlNodesClass))]
    public partial interface CscXmlNodes : ICscXmlNodes
    {
    }

    [ComImport, Guid("48F8CC33-2940-3895-B2C5-3E5718CFAC45"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXmlNodes
    {
    }

    [ComImport, Guid("9E3366D9-4729-3AFC-8F71-0212A048B75B"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXmlNodesClass : ICscXmlNodes, CscXmlNodes
    {
    }

    [ComImport, Guid("5AA51088-A6B9-3791-B9C2-966AAD85967F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCache
    {
    }

    [ComImport, Guid("07F90EB1-CD77-335E-94CE-7BD7CD6D69A5"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscClass
    {
        /// <summary>
        /// Takes the document and returns nothing, so any result of the extraction can only be seen
        /// on pXDoc or the class object afterwards. A failure HRESULT from the COM side reaches the
        /// caller as an exception, so there is no status value to check.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] 
        void Extract([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// Same document parameter as Extract plus an int FieldIndex. Without [In] attributes the
        /// marshaler uses its default direction for each parameter. DispId 7 follows Extract's 6,
        /// and callers that bind late depend on these numbers staying as they are.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] 
        void ExtractField([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int FieldIndex);

        /// <summary>
        /// InitializeXDocFields and InitializeXDocFieldsPreserve (DispId 37) share this exact
        /// signature; they are separate COM members with different dispatch IDs, so picking one
        /// does not route to the other.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] 
        void InitializeXDocFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// LocatorIndex is a plain int, so a caller working from a locator name has to turn it into
        /// an index first; nothing in this interface does that for it.
        /// </summary>
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall)] 
        void Locate([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int LocatorIndex);

        /// <summary>
        /// Takes only the document and returns void; whatever it records is held on pXDoc, the only
        /// object passed in.
        /// </summary>
        [DispId(21), MethodImpl(MethodImplOptions.InternalCall)] 
        void MarkPagesForOCR([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// InstanceID is an [Optional] VARIANT (UnmanagedType.Struct), so a C# caller may leave it
        /// out and the runtime then passes a missing-argument marker instead of a value. The same
        /// optional VARIANT InstanceID appears on get_LocalValidationForm, DeleteValidationForm and
        /// InitScriptValidationObjects.
        /// </summary>
        [DispId(26), MethodImpl(MethodImplOptions.InternalCall)] 
        void CreateValidationForm([In, Optional, MarshalAs(UnmanagedType.Struct)] object InstanceID);

        /// <summary>
        /// Returns a bool, which COM interop marshals as a VARIANT_BOOL for interface methods.
        /// ValidateAll (DispId 28) and Validate (DispId 29) are distinct members with the same
        /// parameter type; the only visible declaration difference is that this one marks pXDoc as
        /// [In].
        /// </summary>
        [DispId(28), MethodImpl(MethodImplOptions.InternalCall)] 
        bool ValidateAll([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// The bool result is the COM method's return value; if the COM call itself fails, an
        /// exception is raised instead and no bool is produced.
        /// </summary>
        [DispId(29), MethodImpl(MethodImplOptions.InternalCall)] 
        bool Validate([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// CurrentFieldIndex is an int position, not a name. ForceFieldToBeValidWithDescription
        /// (DispId 44) takes the same two arguments plus a description string and is a separate
        /// dispatch entry.
        /// </summary>
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall)] 
        void ForceFieldToBeValid([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int CurrentFieldIndex);

        /// <summary>
        /// Table cells are addressed by three ints: TableFieldIndex picks the table field, then Row
        /// and Column pick the cell. For example, (pXDoc, 2, 0, 1) names field index 2, row 0,
        /// column 1; whether counting starts at 0 or 1 is up to the COM object.
        /// </summary>
        [DispId(31), MethodImpl(MethodImplOptions.InternalCall)] 
        void ForceTableCellToBeValid([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int TableFieldIndex, [In] int Row, [In] int Column);

        /// <summary>
        /// Shares its shape with FieldVerified (DispId 54), which takes the same document and field
        /// index, but the two are separate members with separate dispatch IDs.
        /// </summary>
        [DispId(32), MethodImpl(MethodImplOptions.InternalCall)] 
        void FieldConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int CurrentFieldIndex);

        /// <summary>
        /// Mirrors ForceTableCellToBeValid's cell addressing (TableFieldIndex, Row, Column) under
        /// DispId 33.
        /// </summary>
        [DispId(33), MethodImpl(MethodImplOptions.InternalCall)] 
        void TableCellConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int TableFieldIndex, [In] int Row, [In] int Column);

        /// <summary>
        /// A parameterized getter declared as a method, so C# calls it as
        /// get_LocalValidationForm(...) rather than with property syntax. The returned interface
        /// pointer comes back as a CscValidationForm wrapper; leaving out the optional InstanceID
        /// sends a missing-argument marker.
        /// </summary>
        [DispId(34), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscValidationForm get_LocalValidationForm([In, Optional, MarshalAs(UnmanagedType.Struct)] object InstanceID);

        /// <summary>
        /// Initialized is required and comes first because an optional parameter must be the last
        /// one; InstanceID can still be left out by the caller.
        /// </summary>
        [DispId(35), MethodImpl(MethodImplOptions.InternalCall)] 
        void DeleteValidationForm([In] bool Initialized, [In, Optional, MarshalAs(UnmanagedType.Struct)] object InstanceID);

        /// <summary>
        /// Same signature as InitializeXDocFields (DispId 8) under its own DispId 37; the dispatch
        /// ID, not the parameter list, decides which COM member runs.
        /// </summary>
        [DispId(37), MethodImpl(MethodImplOptions.InternalCall)] 
        void InitializeXDocFieldsPreserve([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// Takes only the optional InstanceID VARIANT and returns nothing, so its effect stays on
        /// the class object.
        /// </summary>
        [DispId(41), MethodImpl(MethodImplOptions.InternalCall)] 
        void InitScriptValidationObjects([In, Optional, MarshalAs(UnmanagedType.Struct)] object InstanceID);

        /// <summary>
        /// C# named arguments must use the parameter name ForceValidDescription exactly as written
        /// here; the table-cell variant below spells its name ForcedValidDescription. The string
        /// travels as a BSTR.
        /// </summary>
        [DispId(44), MethodImpl(MethodImplOptions.InternalCall)] 
        void ForceFieldToBeValidWithDescription([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int CurrentFieldIndex, [In, MarshalAs(UnmanagedType.BStr)] string ForceValidDescription);

        /// <summary>
        /// Combines the three-int cell address with a BSTR description; with named arguments,
        /// callers must use ForcedValidDescription, which differs from the field variant's
        /// parameter name.
        /// </summary>
        [DispId(45), MethodImpl(MethodImplOptions.InternalCall)] 
        void ForceTableCellToBeValidWithDescription([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int TableFieldIndex, [In] int Row, [In] int Column, [In, MarshalAs(UnmanagedType.BStr)] string ForcedValidDescription);

        /// <summary>
        /// The only ICscClass member that takes a CscXDocInfo rather than a CscXDocument, so a
        /// caller holding only a document has a different type than this method accepts.
        /// </summary>
        [DispId(47), MethodImpl(MethodImplOptions.InternalCall)] 
        void ValidateStructure([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);

        /// <summary>
        /// Validates one field by position and returns the result as a VARIANT_BOOL-marshaled bool.
        /// ValidateAll and Validate take no index.
        /// </summary>
        [DispId(48), MethodImpl(MethodImplOptions.InternalCall)] 
        bool ValidateField([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex);

        /// <summary>
        /// Here InstanceID is a plain int, not the optional VARIANT used by CreateValidationForm
        /// and related methods, so a caller cannot leave it out.
        /// </summary>
        [DispId(49), MethodImpl(MethodImplOptions.InternalCall)] 
        int GetInvisibleFieldCount([In] int InstanceID);

        /// <summary>
        /// Same int InstanceID shape as GetInvisibleFieldCount under DispId 50; the two counts come
        /// from separate COM members.
        /// </summary>
        [DispId(50), MethodImpl(MethodImplOptions.InternalCall)] 
        int GetReadonlyFieldCount([In] int InstanceID);

        /// <summary>
        /// Takes only the document; Locate (DispId 17) is the member that takes a LocatorIndex.
        /// </summary>
        [DispId(53), MethodImpl(MethodImplOptions.InternalCall)] 
        void InitializeXDocLocators([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

        /// <summary>
        /// Shares its parameter list with FieldConfirmed but is dispatched through DispId 54.
        /// </summary>
        [DispId(54), MethodImpl(MethodImplOptions.InternalCall)] 
        void FieldVerified([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex);

        /// <summary>
        /// ActivateVerificationForm and CreateVerificationForm take no arguments, unlike the
        /// validation-form members, which are keyed by InstanceID.
        /// </summary>
        [DispId(59), MethodImpl(MethodImplOptions.InternalCall)] 
        void ActivateVerificationForm();

        /// <summary>
        /// Takes no arguments and returns void, so the form it acts on is held by the class object.
        /// </summary>
        [DispId(60), MethodImpl(MethodImplOptions.InternalCall)] 
        void CreateVerificationForm();

        /// <summary>
        /// Returns a BSTR keyed by an int InstanceID. ImportValidationForm accepts a string of the
        /// same type for the same kind of key, so a value from this method can be handed to it.
        /// </summary>
        [DispId(61), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] 
        string ExportValidationForm([In] int InstanceID);

        /// <summary>
        /// newVal crosses as an [In] BSTR, so changes the COM object makes to it never reach the
        /// caller's string.
        /// </summary>
        [DispId(62), MethodImpl(MethodImplOptions.InternalCall)] 
        void ImportValidationForm([In] int InstanceID, [In, MarshalAs(UnmanagedType.BStr)] string newVal);
    }

    [ComImport, Guid("79DF64F8-8C5C-3586-968D-EFFC0944C623"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscClasses
    {
        /// <summary>
        /// Lookups by index, by name and by ID return the same CscClass wrapper type. Each is a
        /// method call named get_..., not an indexer.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscClass get_ItemByIndex(int Index);

        /// <summary>
        /// ClassName is marshaled as a BSTR. ItemNameExists (DispId 8) lets a caller test a name
        /// before it calls this lookup.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscClass get_ItemByName([MarshalAs(UnmanagedType.BStr)] string ClassName);

        /// <summary>
        /// Looks a class up by ID; ItemIDExists (DispId 9) answers the same question as a bool for
        /// a given ID.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscClass get_ItemByID(int ID);

        /// <summary>
        /// Index-to-name mapping; get_ItemIndex (DispId 6) goes the other way, from a name to an
        /// index.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] 
        string get_ItemName(int Index);

        /// <summary>
        /// Name-to-index mapping whose result can feed get_ItemByIndex or get_ItemID. For example,
        /// get_ItemID(get_ItemIndex(name)) turns a class name into its ID in two calls.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)] 
        int get_ItemIndex([MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Index-to-ID mapping, the step between an index loop and the ID-keyed members such as
        /// get_ItemByID.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] 
        int get_ItemID(int Index);

        /// <summary>
        /// Returns a bool marshaled as a VARIANT_BOOL.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)] 
        bool ItemNameExists([MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// ID-keyed counterpart of ItemNameExists, with the same bool marshaling.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)] 
        bool ItemIDExists(int ID);
    }

    [ComImport, Guid("9769DA86-D4F7-361E-8333-89C8C5A35C05"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscClassificationOnlineLearning
    {
        /// <summary>
        /// pTrainset is an [In] interface pointer, so the method receives the caller's training set
        /// object; no replacement object comes back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] 
        void IncrementalTrainTopLevelLayoutClassifier([In] [MarshalAs(UnmanagedType.Interface)] CscTrainingSet pTrainset);

        /// <summary>
        /// IsActive and IsUseDynamicClassifiersInServerActive both take no arguments and return
        /// bools from separate dispatch IDs (7 and 8).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)] 
        bool IsActive();

        /// <summary>
        /// A distinct flag from IsActive; each call goes to the COM object afresh.
        /// </summary>
        [DispId(8)] [MethodImpl(MethodImplOptions.InternalCall)] 
        bool IsUseDynamicClassifiersInServerActive();

        /// <summary>
        /// Returns an int computed by the COM object and takes no input.
        /// </summary>
        [DispId(9)] [MethodImpl(MethodImplOptions.InternalCall)] 
        int GetHighestGenerationFromOLPath();
    }

    [ComImport, Guid("C762250B-FB44-3AE1-8DF7-FFCB7E8AAF51"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscConnection
    {
        /// <summary>
        /// CloseConnection, CheckConnection and GetLastError take no arguments, so each works on
        /// state held by this connection object.
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void CloseConnection();

        /// <summary>
        /// FHidden keeps this member out of object browsers and script editors, but it can still be
        /// called from C#. The bool result is marshaled as a VARIANT_BOOL.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(6)] [MethodImpl(MethodImplOptions.InternalCall)] 
        bool CheckConnection();

        /// <summary>
        /// Hidden like CheckConnection; returns a BSTR and takes no input.
        /// </summary>
        [DispId(7)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall)] 
        string GetLastError();

        /// <summary>
        /// pConnectionString is [In, Out] by ref, so the caller's string is sent as a BSTR and
        /// replaced by whatever string the object hands back; the caller must pass an initialized
        /// variable. EncryptedPassword goes in only, and the separate string return value is
        /// distinct from the updated ref argument.
        /// </summary>
        [DispId(8)] [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall)] 
        string MaskConnectionString([In] [MarshalAs(UnmanagedType.BStr)] string EncryptedPassword, [In] [Out] [MarshalAs(UnmanagedType.BStr)] ref string pConnectionString);

        /// <summary>
        /// Clone, Copy and Equals sit at DispIds 997, 998 and 999; ICscTableModel uses the same
        /// three numbers for its own Clone, Copy and Equals. Clone returns a new CscConnection
        /// wrapper rather than the receiver.
        /// </summary>
        [DispId(997)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall)] 
        CscConnection Clone();

        /// <summary>
        /// Copy returns void and takes the source as [In], so the receiver is the object that
        /// changes, not pOther.
        /// </summary>
        [DispId(998)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Copy([In] [MarshalAs(UnmanagedType.Interface)] CscConnection pOther);

        /// <summary>
        /// Through a reference typed ICscConnection or CscConnection, a call with a CscConnection
        /// argument binds to this COM member instead of object.Equals, because the parameter type
        /// is more specific. It is hidden from browsers but callable.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(999)] [MethodImpl(MethodImplOptions.InternalCall)] 
        bool Equals([In] [MarshalAs(UnmanagedType.Interface)] CscConnection pOther);
    }

    [ComImport, Guid("0547912D-BDE6-3B92-9725-DC646DF03CF3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCountrySetting
    {
        /// <summary>
        /// TaxRate is a double passed by value; DeleteTax removes by int Index, not by rate.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] 
        void AddTax([In] double TaxRate);

        /// <summary>
        /// Removes by position; AddTax takes a rate, so a caller has to track where an added rate
        /// ended up in order to remove it.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] 
        void DeleteTax([In] int Index);
    }

    [ComImport, Guid("A1B22407-866F-393D-8CD2-BEA5C70253BE"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCountrySettings
    {
        /// <summary>
        /// Removes by position, while ItemExists and get_ItemByGeoID are keyed by GeoID, so index
        /// and GeoID are different keys on this collection.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] 
        void RemoveByIndex([In] int Index);

        /// <summary>
        /// Checks existence by GeoID and returns a VARIANT_BOOL-marshaled bool.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] 
        bool ItemExists([In] int GeoID);

        /// <summary>
        /// Create takes no arguments and returns a CscCountrySetting; nothing in its signature
        /// places it into the collection.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscCountrySetting Create();

        /// <summary>
        /// A parameterized getter called as a method; pairing it with ItemExists on the same GeoID
        /// lets a caller check before it fetches.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscCountrySetting get_ItemByGeoID([In] int GeoID);
    }

    [ComImport, Guid("534AAE11-79B3-3FEF-B007-8C4D6BAC2C99"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscDocStructureRule
    {
    }

    [ComImport, Guid("B655A0CC-A024-3121-893B-04D33E94FC1B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscExtractionMethodRegistry
    {
        /// <summary>
        /// SpecialName together with the get_ prefix marks this as the getter of an indexed
        /// property; C# still calls it as a method with an int Index.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [return: MarshalAs(UnmanagedType.BStr)] 
        string get_DisplayName([In()] int Index);

        /// <summary>
        /// Indexed getter with the same int Index as get_DisplayName; the two return separate
        /// strings from DispIds 3 and 4.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [return: MarshalAs(UnmanagedType.BStr)] 
        string get_Description([In()] int Index);

        /// <summary>
        /// Returns ICscExtractionMethod, not the coclass interface CscExtractionMethod, so callers
        /// get the plain interface. Name crosses as an [In] BSTR.
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscExtractionMethod CreateExtractionMethod([In(), MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Name-based existence check; get_ItemIndex (DispId 7) turns the same name into the int
        /// the index-keyed getters take.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)] 
        bool ItemExists([In(), MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Bridges name-keyed and index-keyed access. For example,
        /// get_CanExtract(get_ItemIndex(name)) asks about a method known only by name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [DispId(7)] 
        int get_ItemIndex([In(), MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Refresh takes nothing and returns nothing, so any change it makes is visible only
        /// through later calls on this registry.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(8)] 
        void Refresh();

        /// <summary>
        /// get_CanLocate and get_CanExtract are separate indexed bool getters keyed by the same int
        /// Index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [DispId(9)] 
        bool get_CanLocate([In()] int Index);

        /// <summary>
        /// Declared with the same shape as get_CanLocate but under DispId 10.
        /// </summary>
        [DispId(10)] [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] 
        bool get_CanExtract([In()] int Index);
    }

    [ComImport, Guid("28805449-91B6-37DB-863D-15AC9F78AE19"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscFieldDefs
    {
        /// <summary>
        /// Indexed getters by position and by name both return CscFieldDef; get_ItemName and
        /// get_ItemIndex convert between the two keys.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [DispId(2)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscFieldDef get_ItemByIndex([In()] int Index);

        /// <summary>
        /// Name is an [In] BSTR; ItemExists (DispId 9) answers the same question as a bool before a
        /// lookup.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [DispId(3)] 
        CscFieldDef get_ItemByName([In(), MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Index-to-name conversion under DispId 10; it is declared after the DispId 3 lookup, so
        /// declaration order does not follow DispId order in this interface.
        /// </summary>
        [DispId(10)] [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] 
        string get_ItemName([In()] int Index);

        /// <summary>
        /// Name-to-index conversion whose result can feed get_ItemByIndex or RemoveByIndex.
        /// </summary>
        [DispId(11)] [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] 
        int get_ItemIndex([In(), MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Index is a VARIANT (UnmanagedType.Struct), so any boxed value crosses and the COM object
        /// decides which kinds it accepts. RemoveByIndex and RemoveByName fix the key type at
        /// compile time instead.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] 
        void Remove([MarshalAs(UnmanagedType.Struct), In()] object Index);

        /// <summary>
        /// Int-keyed removal under its own DispId 5.
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void RemoveByIndex([In()] int Index);

        /// <summary>
        /// String-keyed removal, sent as a BSTR.
        /// </summary>
        [DispId(6)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void RemoveByName([In(), MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Renames by the old name; both strings are [In] BSTRs, so nothing returns through them.
        /// </summary>
        [DispId(7)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Rename([In(), MarshalAs(UnmanagedType.BStr)] string OldName, [In(), MarshalAs(UnmanagedType.BStr)] string NewName);

        /// <summary>
        /// ItemExists and ItemExistsRec (DispId 13) have identical signatures but are separate COM
        /// members with separate dispatch IDs.
        /// </summary>
        [DispId(9)] [MethodImpl(MethodImplOptions.InternalCall)] 
        bool ItemExists([In(), MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Add takes an already built CscFieldDef and returns nothing, while AddByName builds the
        /// definition from a name and type and returns it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(12)] 
        void Add([MarshalAs(UnmanagedType.Interface), In()] CscFieldDef pNewField);

        /// <summary>
        /// Same parameter list as ItemExists under DispId 13.
        /// </summary>
        [DispId(13)] [MethodImpl(MethodImplOptions.InternalCall)] 
        bool ItemExistsRec([In(), MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Returns the CscFieldDef it adds. GroupName is an optional VARIANT, so a C# caller may
        /// leave it out and the runtime passes a missing-argument marker.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall)] [DispId(14)] 
        CscFieldDef AddByName([In(), MarshalAs(UnmanagedType.BStr)] string Name, [In()] CscExtractionFieldType FieldType, [MarshalAs(UnmanagedType.Struct), Optional(), In()] object GroupName);

        /// <summary>
        /// FHidden keeps Insert out of browsers, though it stays callable. Unlike Add, it takes an
        /// explicit int position and a CscExtractionFieldType alongside the field object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(15)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        void Insert([In()] int Index, [MarshalAs(UnmanagedType.Interface), In()] CscFieldDef pNewField, [In()] CscExtractionFieldType FieldType);
    }

    [ComImport, Guid("FC8278B0-891A-3F68-8FF7-C3BAAF602D3F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscFolderStructureRule
    {
    }

    [ComImport, Guid("BC1CFF48-12BD-3EF7-9D6E-40A10F19C23B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscGlobalColumns
    {
        /// <summary>
        /// Every member here carries MethodCodeType.Runtime with InternalCall, so the runtime
        /// supplies the dispatch stubs. Items are fetched by ID here, not by index.
        /// </summary>
        [DispId(2)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscGlobalColumn get_ItemByID([In] int ID);

        /// <summary>
        /// Removal by position; RemoveByID (DispId 4) removes by ID.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void RemoveByIndex([In] int Index);

        /// <summary>
        /// ID-keyed removal; get_ItemID maps a position to the ID this method takes.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void RemoveByID([In] int ID);

        /// <summary>
        /// Despite its name matching other collections' ItemExists, this one takes an int ID, not a
        /// string.
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        bool ItemExists([In] int ID);

        /// <summary>
        /// Position-to-ID mapping. For example, looping Index over the collection and calling
        /// get_ItemByID(get_ItemID(Index)) visits each column.
        /// </summary>
        [DispId(6)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        int get_ItemID([In] int Index);

        /// <summary>
        /// Create takes no arguments and returns a new CscGlobalColumn wrapper.
        /// </summary>
        [DispId(7)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscGlobalColumn Create();

        /// <summary>
        /// Hidden from browsers but callable; takes a whole CscProject as [In], so the source
        /// project is read and this collection is the one that changes.
        /// </summary>
        [DispId(8)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        void CopyFrom([In] [MarshalAs(UnmanagedType.Interface)] CscProject pProject);
    }

    [ComImport, Guid("23B2CEF0-2707-3D6D-B129-C9AFC080933D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscHeaderWords
    {
        /// <summary>
        /// HeaderWord crosses as an [In] BSTR; Remove takes an int position, not the word itself.
        /// </summary>
        [DispId(1)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void Add([In] [MarshalAs(UnmanagedType.BStr)] string HeaderWord);

        /// <summary>
        /// Clear takes no arguments and returns void.
        /// </summary>
        [DispId(2)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void Clear();

        /// <summary>
        /// Removes by position only; removing a word by its text would need its index first, which
        /// this interface does not look up.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void Remove([In] int Index);
    }

    [ComImport, Guid("3F594E19-7277-38FB-AC2E-1EBFF71304EF"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLocatorFieldInfos
    {
        /// <summary>
        /// A single indexed getter keyed by a BSTR locator field name, declared with fully
        /// qualified attribute names that mean the same as the short forms used elsewhere.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.CompilerServices.SpecialNameAttribute()] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        CscLocatorFieldInfo get_ItemByLocatorFieldName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LocatorFieldName);
    }

    [ComImport, Guid("629E6913-27D6-3E08-A959-7606BA921751"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLocatorTrainingInfo
    {
        /// <summary>
        /// SaveToString returns a BSTR; LoadFromString accepts a BSTR, so the output of one has the
        /// type the other takes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        string SaveToString();

        /// <summary>
        /// The string is [In], so the caller's string is read and left unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void LoadFromString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string xml);

        /// <summary>
        /// Clear takes no arguments; its DispId 11 does not follow on from 8.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void Clear();
    }

    [ComImport, Guid("7F75C157-3CA1-3DD0-96EC-5464479DAE80"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscOLProblemComment
    {
        /// <summary>
        /// Unlike most members in this file, this one carries no MethodImpl attribute; it takes a
        /// CscLocalizations interface pointer as [In].
        /// </summary>
        [DispId(3)] 
        void SetLocalizations([MarshalAs(UnmanagedType.Interface), In] CscLocalizations pVal);
    }

    [ComImport, Guid("F927E0BC-FED8-35FF-9F3B-AE4A477B3487"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscOLProblemComments
    {
        /// <summary>
        /// Add, RemoveByIndex and SwapByIndex have no MethodImpl attribute; DispIds 1 to 3 identify
        /// them.
        /// </summary>
        [DispId(1)] 
        void Add([MarshalAs(UnmanagedType.Interface), In] CscOLProblemComment pNewProblemComment);

        /// <summary>
        /// Removal by position.
        /// </summary>
        [DispId(2)] 
        void RemoveByIndex([In] int Index);

        /// <summary>
        /// Takes two positions; the COM object exchanges the entries they name. For example,
        /// SwapByIndex(0, 1) exchanges the first two entries if indexing starts at 0.
        /// </summary>
        [DispId(3)] 
        void SwapByIndex([In] int index1, [In] int index2);
    }

    [ComImport, Guid("8B0E1E43-BC91-3FC4-BB77-B368D57BA66A"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscPropertyBag
    {
        /// <summary>
        /// Every member of this interface is FHidden, so browsers hide it while C# can still call
        /// it. Key and Value cross as BSTRs.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void Add([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Value);

        /// <summary>
        /// Returns the value for Key as a BSTR; Add and AddFunc both store under a string key.
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
        string GetValue([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key);

        /// <summary>
        /// Func is a plain int passed by value alongside the BSTR key.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void AddFunc([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key, int Func);
    }

    [ComImport, Guid("B7FE8C71-F7B7-386B-B9D1-5FFA8DC014CD"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptVariables
    {
        /// <summary>
        /// Add (DispId 1) and Set (DispId 8) both take a key and a value as [In] BSTRs but are
        /// separate members with separate dispatch IDs.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] 
        void Add([In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string Value);

        /// <summary>
        /// Indexed bool getter keyed by string, called as a method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)] 
        bool get_ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Key);

        /// <summary>
        /// Key-based removal; a key not present is handled by the COM object, whose failure would
        /// surface as an exception.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] 
        void Delete([In, MarshalAs(UnmanagedType.BStr)] string Key);

        /// <summary>
        /// Returns a CscScriptVariable wrapper for the key; get_ItemExists lets a caller check
        /// first.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)] [DispId(5), MethodImpl(MethodImplOptions.InternalCall), SpecialName] 
        CscScriptVariable get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Key);

        /// <summary>
        /// Position-based access, the counterpart of get_ItemByName.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(6)] 
        CscScriptVariable get_ItemByIndex([In] int Index);

        /// <summary>
        /// Clear and Reload both take no arguments; they are separate members at DispIds 7 and 10.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)] 
        void Clear();

        /// <summary>
        /// Same key/value BSTR signature as Add under DispId 8.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)] 
        void Set([In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string Value);

        /// <summary>
        /// Rename is keyed by int Index, while Delete and get_ItemByName are keyed by string, so
        /// renaming a known name needs its position first.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)] 
        void Rename([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string NewName);

        /// <summary>
        /// No arguments and no result; the variables it touches are those held by this collection.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] 
        void Reload();
    }

    [ComImport, Guid("592BFAAA-F8CA-3D8E-8557-FA3A430C8761"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptVerificationDocViewer
    {
        /// <summary>
        /// All four members take and return plain values; the rectangle is four ints in x, y,
        /// Width, Height order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] 
        void ZoomToRectangle(int x, int y, int Width, int Height);

        /// <summary>
        /// ZoomIn and ZoomOut take no arguments, so each call steps from the viewer's current
        /// state.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] 
        void ZoomIn();

        /// <summary>
        /// Counterpart of ZoomIn at DispId 3.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] 
        void ZoomOut();

        /// <summary>
        /// PageIndex is an int passed by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] 
        void DisplayPage(int PageIndex);
    }

    [ComImport, Guid("C09174AD-979B-373B-B8A5-0EF338F7FEE7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptVerificationLabels
    {
        /// <summary>
        /// Indexed bool getter; Name has no [In] attribute, which matches the default direction for
        /// a by-value string.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName] 
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Name lookup returning a CscScriptVerificationLabel wrapper.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)] [DispId(3), MethodImpl(MethodImplOptions.InternalCall), SpecialName] 
        CscScriptVerificationLabel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Position lookup returning the same wrapper type as get_ItemByName.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall), SpecialName] [return: MarshalAs(UnmanagedType.Interface)] 
        CscScriptVerificationLabel get_ItemByIndex([In] int Index);
    }

    [ComImport, Guid("3EAA83FE-46D9-3D85-95AD-1BE606F067C4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscSingleFieldScriptValidation
    {
        /// <summary>
        /// ErrDescription is an out BSTR, so the caller need not initialize it and receives
        /// whatever string the object writes; the bool is the return value. ICscStandardValidation
        /// declares the same three validate members with the same DispIds 4, 5 and 9.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] 
        bool ValidateSingleField([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// Validates a set of items against a document; ErrDescription is out as in
        /// ValidateSingleField.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] 
        bool ValidateMultipleFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// Folder counterpart of ValidateMultipleFields: it takes a CscXFolder instead of a
        /// CscXDocument, under DispId 9.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)] 
        bool ValidateMultipleFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// dummy10 to dummy20 are FRestricted, which hides them from scripting and macro callers.
        /// They fill DispIds 10 to 20; the hex values 0x10 to 0x13 are 16 to 19, so the run is
        /// continuous.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy10();

        /// <summary>
        /// Restricted like dummy10, at DispId 11.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy11();

        /// <summary>
        /// Restricted, DispId 12.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy12();

        /// <summary>
        /// Restricted, DispId 13.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy13();

        /// <summary>
        /// Restricted, DispId 14.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy14();

        /// <summary>
        /// Restricted, DispId 15; the next member switches to hex notation.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy15();

        /// <summary>
        /// DispId 0x10 is 16 in decimal, continuing straight on from dummy15.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy16();

        /// <summary>
        /// 0x11 is 17.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy17();

        /// <summary>
        /// 0x12 is 18.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x12), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy18();

        /// <summary>
        /// 0x13 is 19; dummy20 goes back to decimal 20.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x13), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy19();

        /// <summary>
        /// Last of the restricted run at DispId 20.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy20();
    }

    [ComImport, Guid("D9172860-69EA-31CA-95B2-3ACBAFA40B43"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscStandardValidation
    {
        /// <summary>
        /// Same signature and DispId 4 as ICscSingleFieldScriptValidation.ValidateSingleField; the
        /// two interfaces are separate types, so a reference of one cannot be cast to the other
        /// unless the COM object supports both.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] 
        bool ValidateSingleField([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// Mirrors ValidateMultipleFields on ICscSingleFieldScriptValidation, including the out
        /// ErrDescription.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] 
        bool ValidateMultipleFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// Mirrors the folder validation member at DispId 9.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)] 
        bool ValidateMultipleFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// Starts the same restricted dummy10 to dummy20 run, DispIds 10 to 20, as the script
        /// validation interface; the attribute order differs but the meaning does not.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy10();

        /// <summary>
        /// Restricted, DispId 11.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(11)] 
        void dummy11();

        /// <summary>
        /// Restricted, DispId 12.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(12)] 
        void dummy12();

        /// <summary>
        /// Restricted, DispId 13.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(13)] 
        void dummy13();

        /// <summary>
        /// Restricted, DispId 14.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(14)] 
        void dummy14();

        /// <summary>
        /// Restricted, DispId 15.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(15)] 
        void dummy15();

        /// <summary>
        /// 0x10 is 16.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(0x10)] 
        void dummy16();

        /// <summary>
        /// 0x11 is 17.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(0x11)] 
        void dummy17();

        /// <summary>
        /// 0x12 is 18.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(0x12)] 
        void dummy18();

        /// <summary>
        /// 0x13 is 19.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x13), TypeLibFunc(TypeLibFuncFlags.FRestricted)] 
        void dummy19();

        /// <summary>
        /// Restricted, DispId 20, closing the run.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(20)] 
        void dummy20();
    }

    [ComImport, Guid("1F1C4B2E-71F2-36C2-A30A-592F2570033D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscStructureMethods
    {
        /// <summary>
        /// Index and name getters both return CscStructureMethod; get_ItemName (DispId 10) converts
        /// an index to a name, but this interface has no name-to-index getter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscStructureMethod get_ItemByIndex([In] int Index);

        /// <summary>
        /// Name lookup as an [In] BSTR; ItemExists checks the same name as a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscStructureMethod get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Takes a VARIANT, so any boxed value crosses; RemoveByIndex and RemoveByName fix the key
        /// type in C#.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] 
        void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);

        /// <summary>
        /// Int-keyed removal.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] 
        void RemoveByIndex([In] int Index);

        /// <summary>
        /// String-keyed removal.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)] 
        void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Both names are [In] BSTRs; the attribute order on NewName differs from OldName with no
        /// change in meaning.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)] 
        void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [MarshalAs(UnmanagedType.BStr), In] string NewName);

        /// <summary>
        /// Name-based existence check returning a VARIANT_BOOL-marshaled bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)] 
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Index-to-name conversion, the only bridge between the two key types here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(10)] [return: MarshalAs(UnmanagedType.BStr)] 
        string get_ItemName([In] int Index);

        /// <summary>
        /// Adds a caller-built CscStructureMethod and returns nothing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)] 
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscStructureMethod pNewStructureMethod);
    }

    [ComImport, Guid("8A07A544-6304-3D66-AB17-DD1ACEE28125"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscSubTreeClassifiers
    {
        /// <summary>
        /// Returns ICscView, not a coclass interface. The parameter is named ID here but ClassID in
        /// the create and delete members, and all of them take the same int.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscView get_ItemByClassId([In] int ID);

        /// <summary>
        /// Class-keyed removal; DeleteSubtreeClassifierByIndex removes by position instead.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void DeleteSubtreeClassifierByClassId([In] int ClassID);

        /// <summary>
        /// Create is keyed by ClassID and returns nothing, so the created classifier is reached
        /// afterwards through get_ItemByClassId.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void CreateSubtreeClassifier([In] int ClassID);

        /// <summary>
        /// Position-keyed removal, the counterpart of DeleteSubtreeClassifierByClassId.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void DeleteSubtreeClassifierByIndex([In] int Index);
    }

    [ComImport, Guid("E5482DE0-F195-3326-BA78-10B20A564A55"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscTableModel
    {
        /// <summary>
        /// Uses the same hidden DispIds 997, 998 and 999 for Clone, Copy and Equals as
        /// ICscConnection. Clone returns a separate CscTableModel wrapper.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(997), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscTableModel Clone();

        /// <summary>
        /// The receiver changes; pOther is [In] and only read.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(998), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void Copy([In, MarshalAs(UnmanagedType.Interface)] CscTableModel pOther);

        /// <summary>
        /// A call through an ICscTableModel-typed reference with a CscTableModel argument binds
        /// here rather than to object.Equals.
        /// </summary>
        [DispId(999), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        bool Equals([In, MarshalAs(UnmanagedType.Interface)] CscTableModel pOther);
    }

    [ComImport, Guid("7C68C2D6-68C9-3755-8C16-0C745085DBDD"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscTrainingDocument
    {
        /// <summary>
        /// Both paths are [In] BSTRs and PageIndex is an int; the same PageIndex is the key for
        /// GetPage, GetPageText and SetPageText.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void AddPage([In, MarshalAs(UnmanagedType.BStr)] string tifRelativePath, [In, MarshalAs(UnmanagedType.BStr)] string textRelativePath, [In] int PageIndex);

        /// <summary>
        /// The two path parameters are by ref, so the caller must pass initialized string
        /// variables; their values go in as BSTRs and are replaced by what the object writes back.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void GetPage([In] int PageIndex, [MarshalAs(UnmanagedType.BStr)] ref string pTifRelativePath, [MarshalAs(UnmanagedType.BStr)] ref string pTextRelativePath);

        /// <summary>
        /// Takes a base directory string and returns a BSTR; no path is stored on the caller's
        /// side.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] 
        string GetXDocFullPath([In, MarshalAs(UnmanagedType.BStr)] string docSetBaseDir);

        /// <summary>
        /// NewVal is an [In] BSTR, so the caller's string is not changed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)] 
        void SetXDocRelativePath([In, MarshalAs(UnmanagedType.BStr)] string NewVal);

        /// <summary>
        /// GetPageText and SetPageText take the same int PageIndex.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)] [return: MarshalAs(UnmanagedType.BStr)] 
        string GetPageText([In] int PageIndex);

        /// <summary>
        /// The text crosses as an [In] BSTR paired with PageIndex.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)] 
        void SetPageText([In] int PageIndex, [In, MarshalAs(UnmanagedType.BStr)] string pageText);
    }

    [ComImport, Guid("450460BC-FFA0-3205-AB19-12465C86DCD7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscTrainingSet
    {
        /// <summary>
        /// pDocument has no [In] attribute, which is the default direction for an interface pointer
        /// anyway.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void AddDocument([MarshalAs(UnmanagedType.Interface)] CscTrainingDocument pDocument);

        /// <summary>
        /// Clear takes no arguments.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void Clear();

        /// <summary>
        /// mergeTrainingSet is [In]; the receiver is the set that gets merged into.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)] 
        void Merge([In, MarshalAs(UnmanagedType.Interface)] CscTrainingSet mergeTrainingSet);

        /// <summary>
        /// The count is per ClassID, so it bounds DocumentIndex in GetDocument for the same
        /// ClassID. For example, with a count of 3, DocumentIndex ranges over three positions, 0 to
        /// 2 if indexing starts at 0.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        int GetDocumentCount([In] int ClassID);

        /// <summary>
        /// Keyed by both ClassID and DocumentIndex; GetDocumentCount gives the range for the index.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscTrainingDocument GetDocument([In] int ClassID, [In] int DocumentIndex);
    }

    [ComImport, Guid("52AFE772-A14B-3429-BE4B-949CEA55BCE8"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscValidationLabels
    {
        /// <summary>
        /// Adds a caller-built CscValidationLabel; Remove takes an int position, not the label.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] 
        void Add([MarshalAs(UnmanagedType.Interface), In] CscValidationLabel pNewLabel);

        /// <summary>
        /// Position-based removal at DispId 3.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)] 
        void Remove([In] int Index);

        /// <summary>
        /// Name lookup returning the label wrapper; called as a method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscValidationLabel get_ItemByName([MarshalAs(UnmanagedType.BStr), In] string Name);
    }

    [ComImport, Guid("4E7F6DED-92C8-391A-BF8D-CABE975C3E75"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscView
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("ABE606EA-DD3B-38C9-91C6-C0EFBAFB842C")]
    public partial interface _ICscDatabaseEvents_Event
    {
        /// <summary>
        /// The CscDatabase coclass interface inherits this event interface, so C# code can
        /// subscribe with += on a CscDatabase reference. The handler receives a single string.
        /// </summary>
        event _ICscDatabaseEvents_OnCopyImportFileEventHandler OnCopyImportFile;
        /// <summary>
        /// Its delegate takes int LineIndex and ref bool Cancel, so a handler that assigns Cancel
        /// sends that value back to the event source.
        /// </summary>
        event _ICscDatabaseEvents_OnImportDatabaseEventHandler OnImportDatabase;
    }

    /// <summary>
    /// ComVisible(false) keeps the delegate out of COM; it exists only to shape the .NET event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscDatabaseEvents_OnCopyImportFileEventHandler(string strFullPath);

    /// <summary>
    /// Cancel is by ref, so the value a handler writes is the one the raising side sees once the
    /// handler returns.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscDatabaseEvents_OnImportDatabaseEventHandler(int LineIndex, ref bool Cancel);

    [ComImport, Guid("52C640C4-53D8-3235-9B1F-CF0FCCAB2E51"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public partial interface _ICscDictionaryEvents
    {
        /// <summary>
        /// _ICscDictionaryEvents is dispatch-only (InterfaceIsIDispatch), so the source calls these
        /// members through IDispatch. Their parameter lists match the two delegates declared after
        /// _ICscDictionaryEvents_Event.
        /// </summary>
        void OnCopyImportFile(string strFullPath);
        /// <summary>
        /// The ref bool lets the sink return a Cancel value to the caller.
        /// </summary>
        void OnImportDictionary(int state, ref bool Cancel);
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("3049A669-4509-3779-B163-3047D1559550")]
    public partial interface _ICscDictionaryEvents_Event
    {
        /// <summary>
        /// Exposes OnCopyImportFile from the dispatch interface above as a .NET event with a single
        /// string argument.
        /// </summary>
        event _ICscDictionaryEvents_OnCopyImportFileEventHandler OnCopyImportFile;
        /// <summary>
        /// Same ref bool Cancel handoff as the database import event, with an int state argument
        /// instead of LineIndex.
        /// </summary>
        event _ICscDictionaryEvents_OnImportDictionaryEventHandler OnImportDictionary;
    }

    /// <summary>
    /// Signature matches _ICscDictionaryEvents.OnCopyImportFile.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscDictionaryEvents_OnCopyImportFileEventHandler(string strFullPath);

    /// <summary>
    /// Signature matches _ICscDictionaryEvents.OnImportDictionary, including ref bool Cancel.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscDictionaryEvents_OnImportDictionaryEventHandler(int state, ref bool Cancel);

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("474FD25C-BE5F-3134-899A-61319D1E042F")]
    public partial interface _ICscFieldEvents_Event
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("A30E8637-3414-3D96-B8F8-D9FC17FC8DC5")]
    public partial interface _ICscLocatorDefEvents_Event
    {
        /// <summary>
        /// The only event on this interface; CscLocatorDef inherits it, so subscribers attach
        /// through a CscLocatorDef reference.
        /// </summary>
        event _ICscLocatorDefEvents_OnPropertyChangedEventHandler OnPropertyChanged;
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("8BA85068-4202-3F52-B846-5BF58BA301F6")]
    public partial interface _ICscMultiFieldScriptValidationEvents_Event
    {
        /// <summary>
        /// CscMultiFieldScriptValidation inherits this interface; Validate and ValidateFolderFields
        /// are separate events, so a handler on one does not receive the other.
        /// </summary>
        event _ICscMultiFieldScriptValidationEvents_ValidateEventHandler Validate;
        /// <summary>
        /// Separate event from Validate; subscribe to both to see both kinds of calls.
        /// </summary>
        event _ICscMultiFieldScriptValidationEvents_ValidateFolderFieldsEventHandler ValidateFolderFields;
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("791C7495-1EBE-3B59-9B26-C0FCFDE2957B")]
    public partial interface _ICscPPGContainerEvents_Event
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("C90C7248-ACC2-3601-8E18-C04E3C5A19E5")]
    public partial interface _ICscProjectEvents_Event
    {
        /// <summary>
        /// CscProject inherits this interface, so each of these events is reached with += on a
        /// CscProject reference; each name is its own event with its own delegate type.
        /// </summary>
        event _ICscProjectEvents_OnSaveEventHandler OnSave;
        /// <summary>
        /// Separate event from OnSave; subscribing to one does not subscribe to the other.
        /// </summary>
        event _ICscProjectEvents_OnLoadEventHandler OnLoad;
        /// <summary>
        /// TrainingDocument, TrainingStarted and TrainingDone are three independent events.
        /// </summary>
        event _ICscProjectEvents_TrainingDocumentEventHandler TrainingDocument;
        /// <summary>
        /// Independent of TrainingDocument and TrainingDone.
        /// </summary>
        event _ICscProjectEvents_TrainingStartedEventHandler TrainingStarted;
        /// <summary>
        /// Independent of the other two training events.
        /// </summary>
        event _ICscProjectEvents_TrainingDoneEventHandler TrainingDone;
        /// <summary>
        /// ClassifyingDocument, ClassifyingStarted and ClassifyingDone are three independent
        /// events.
        /// </summary>
        event _ICscProjectEvents_ClassifyingDocumentEventHandler ClassifyingDocument;
        /// <summary>
        /// Independent of the other classifying events.
        /// </summary>
        event _ICscProjectEvents_ClassifyingStartedEventHandler ClassifyingStarted;
        /// <summary>
        /// Independent of the other classifying events.
        /// </summary>
        event _ICscProjectEvents_ClassifyingDoneEventHandler ClassifyingDone;
        /// <summary>
        /// An event named DoEvents; this is a member of the project event interface, not a
        /// framework call.
        /// </summary>
        event _ICscProjectEvents_DoEventsEventHandler DoEvents;
        /// <summary>
        /// Its own event with its own delegate type.
        /// </summary>
        event _ICscProjectEvents_ScriptWindowClosedEventHandler ScriptWindowClosed;
        /// <summary>
        /// Its own event with its own delegate type.
        /// </summary>
        event _ICscProjectEvents_PerformOCROnDemandEventHandler PerformOCROnDemand;
        /// <summary>
        /// Its own event with its own delegate type.
        /// </summary>
        event _ICscProjectEvents_XDocPageRotatedEventHandler XDocPageRotated;
        /// <summary>
        /// AskForWritePassword and AskForReadPassword are separate events; a handler attached to
        /// one is not called for the other.
        /// </summary>
        event _ICscProjectEvents_AskForWritePasswordEventHandler AskForWritePassword;
        /// <summary>
        /// Separate from AskForWritePassword.
        /// </summary>
        event _ICscProjectEvents_AskForReadPasswordEventHandler AskForReadPassword;
        /// <summary>
        /// The project's property-change event; _ICscLocatorDefEvents_Event declares an event with
        /// the same name but a different delegate type.
        /// </summary>
        event _ICscProjectEvents_OnPropertyChangedEventHandler OnPropertyChanged;
        /// <summary>
        /// Separate from OnPropertyChanged.
        /// </summary>
        event _ICscProjectEvents_OnCollectionChangedEventHandler OnCollectionChanged;
        /// <summary>
        /// DictionaryAutoUpdated and DatabaseAutoUpdated are separate events.
        /// </summary>
        event _ICscProjectEvents_DictionaryAutoUpdatedEventHandler DictionaryAutoUpdated;
        /// <summary>
        /// Separate from DictionaryAutoUpdated.
        /// </summary>
        event _ICscProjectEvents_DatabaseAutoUpdatedEventHandler DatabaseAutoUpdated;
        /// <summary>
        /// Last event of the project interface, with its own delegate type.
        /// </summary>
        event _ICscProjectEvents_ShowInKeyingModulesChangedEventHandler ShowInKeyingModulesChanged;
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("2FCA0C30-0E68-35B5-A21D-6281777B489D")]
    public partial interface _ICscProjectLicensingEvents_Event
    {
        /// <summary>
        /// CscProjectLicensing inherits this interface; each of its events has its own delegate
        /// type.
        /// </summary>
        event _ICscProjectLicensingEvents_OCRLicenseVolumeWarningEventHandler OCRLicenseVolumeWarning;
        /// <summary>
        /// Separate from the OCR and extraction warnings.
        /// </summary>
        event _ICscProjectLicensingEvents_ClassificationLicenseVolumeWarningEventHandler ClassificationLicenseVolumeWarning;
        /// <summary>
        /// Separate from the other volume warnings.
        /// </summary>
        event _ICscProjectLicensingEvents_ExtractionLicenseVolumeWarningEventHandler ExtractionLicenseVolumeWarning;
        /// <summary>
        /// A further event, separate from the three specific volume warnings above it.
        /// </summary>
        event _ICscProjectLicensingEvents_LicenseVolumeWarningEventHandler LicenseVolumeWarning;
        /// <summary>
        /// FallbackToBackupServer and BackToPrimaryServer are separate events.
        /// </summary>
        event _ICscProjectLicensingEvents_FallbackToBackupServerEventHandler FallbackToBackupServer;
        /// <summary>
        /// Separate from FallbackToBackupServer.
        /// </summary>
        event _ICscProjectLicensingEvents_BackToPrimaryServerEventHandler BackToPrimaryServer;
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("E15B25C6-BD8F-3E85-8323-3E394DF2BC58")]
    public partial interface _ICscPropertyBagEvents_Event
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("E6482F15-34C5-3B4F-84C6-923A010A76F0")]
    public partial interface _ICscScriptBatchEvents_Event
    {
        /// <summary>
        /// CscScriptBatch inherits this interface, so each event below is attached with += on a
        /// CscScriptBatch reference. Before and After events are separate members; a handler on
        /// BeforeSplitDocument is not called for AfterSplitDocument.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeSplitDocumentEventHandler BeforeSplitDocument;
        /// <summary>
        /// After counterpart of BeforeSplitDocument, with its own delegate type.
        /// </summary>
        event _ICscScriptBatchEvents_AfterSplitDocumentEventHandler AfterSplitDocument;
        /// <summary>
        /// Folder counterpart of BeforeSplitDocument.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeSplitFolderEventHandler BeforeSplitFolder;
        /// <summary>
        /// After counterpart of BeforeSplitFolder.
        /// </summary>
        event _ICscScriptBatchEvents_AfterSplitFolderEventHandler AfterSplitFolder;
        /// <summary>
        /// Before and After merge events exist for documents and for folders, four events in all.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeMergeDocumentEventHandler BeforeMergeDocument;
        /// <summary>
        /// After counterpart of BeforeMergeDocument.
        /// </summary>
        event _ICscScriptBatchEvents_AfterMergeDocumentEventHandler AfterMergeDocument;
        /// <summary>
        /// Folder-level merge event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeMergeFolderEventHandler BeforeMergeFolder;
        /// <summary>
        /// After counterpart of BeforeMergeFolder.
        /// </summary>
        event _ICscScriptBatchEvents_AfterMergeFolderEventHandler AfterMergeFolder;
        /// <summary>
        /// Delete events come in Before and After pairs for pages, documents and folders.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeDeletePageEventHandler BeforeDeletePage;
        /// <summary>
        /// After counterpart of BeforeDeletePage.
        /// </summary>
        event _ICscScriptBatchEvents_AfterDeletePageEventHandler AfterDeletePage;
        /// <summary>
        /// Document-level delete event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeDeleteDocumentEventHandler BeforeDeleteDocument;
        /// <summary>
        /// After counterpart of BeforeDeleteDocument.
        /// </summary>
        event _ICscScriptBatchEvents_AfterDeleteDocumentEventHandler AfterDeleteDocument;
        /// <summary>
        /// Folder-level delete event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeDeleteFolderEventHandler BeforeDeleteFolder;
        /// <summary>
        /// After counterpart of BeforeDeleteFolder.
        /// </summary>
        event _ICscScriptBatchEvents_AfterDeleteFolderEventHandler AfterDeleteFolder;
        /// <summary>
        /// Move events come in Before and After pairs for folders, documents and pages.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeMoveFolderEventHandler BeforeMoveFolder;
        /// <summary>
        /// After counterpart of BeforeMoveFolder.
        /// </summary>
        event _ICscScriptBatchEvents_AfterMoveFolderEventHandler AfterMoveFolder;
        /// <summary>
        /// Document-level move event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeMoveDocumentEventHandler BeforeMoveDocument;
        /// <summary>
        /// After counterpart of BeforeMoveDocument.
        /// </summary>
        event _ICscScriptBatchEvents_AfterMoveDocumentEventHandler AfterMoveDocument;
        /// <summary>
        /// Page-level move event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeMovePageEventHandler BeforeMovePage;
        /// <summary>
        /// After counterpart of BeforeMovePage.
        /// </summary>
        event _ICscScriptBatchEvents_AfterMovePageEventHandler AfterMovePage;
        /// <summary>
        /// Create events are paired for documents and folders; the MovingPage and MovingDocument
        /// variants below are separate events.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeCreateDocumentEventHandler BeforeCreateDocument;
        /// <summary>
        /// After counterpart of BeforeCreateDocument.
        /// </summary>
        event _ICscScriptBatchEvents_AfterCreateDocumentEventHandler AfterCreateDocument;
        /// <summary>
        /// Folder-level create event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeCreateFolderEventHandler BeforeCreateFolder;
        /// <summary>
        /// After counterpart of BeforeCreateFolder.
        /// </summary>
        event _ICscScriptBatchEvents_AfterCreateFolderEventHandler AfterCreateFolder;
        /// <summary>
        /// Add events are paired for pages and documents.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeAddPageEventHandler BeforeAddPage;
        /// <summary>
        /// After counterpart of BeforeAddPage.
        /// </summary>
        event _ICscScriptBatchEvents_AfterAddPageEventHandler AfterAddPage;
        /// <summary>
        /// Document-level add event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeAddDocumentEventHandler BeforeAddDocument;
        /// <summary>
        /// After counterpart of BeforeAddDocument.
        /// </summary>
        event _ICscScriptBatchEvents_AfterAddDocumentEventHandler AfterAddDocument;
        /// <summary>
        /// Copy-document pair; page copy and copy-to-new-document have their own events further
        /// down.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeCopyDocumentEventHandler BeforeCopyDocument;
        /// <summary>
        /// After counterpart of BeforeCopyDocument.
        /// </summary>
        event _ICscScriptBatchEvents_AfterCopyDocumentEventHandler AfterCopyDocument;
        /// <summary>
        /// A separate event from BeforeCreateDocument, with its own delegate type; a handler on one
        /// does not see the other.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeCreateDocumentMovingPageEventHandler BeforeCreateDocumentMovingPage;
        /// <summary>
        /// Separate from BeforeCreateFolder, with its own delegate type.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeCreateFolderMovingDocumentEventHandler BeforeCreateFolderMovingDocument;
        /// <summary>
        /// Open and Close are single events with no Before/After pairing.
        /// </summary>
        event _ICscScriptBatchEvents_OpenEventHandler Open;
        /// <summary>
        /// Counterpart of Open.
        /// </summary>
        event _ICscScriptBatchEvents_CloseEventHandler Close;
        /// <summary>
        /// Class change and class confirmation each have a Before and After event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeChangeClassEventHandler BeforeChangeClass;
        /// <summary>
        /// After counterpart of BeforeChangeClass.
        /// </summary>
        event _ICscScriptBatchEvents_AfterChangeClassEventHandler AfterChangeClass;
        /// <summary>
        /// Confirmation pair, separate from the change-class pair.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeConfirmClassEventHandler BeforeConfirmClass;
        /// <summary>
        /// After counterpart of BeforeConfirmClass.
        /// </summary>
        event _ICscScriptBatchEvents_AfterConfirmClassEventHandler AfterConfirmClass;
        /// <summary>
        /// Override and restore of problems have only Before events, for documents and for folders.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeOverrideDocumentProblemEventHandler BeforeOverrideDocumentProblem;
        /// <summary>
        /// Restore counterpart of BeforeOverrideDocumentProblem.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeRestoreDocumentProblemEventHandler BeforeRestoreDocumentProblem;
        /// <summary>
        /// Folder-level override event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeOverrideFolderProblemEventHandler BeforeOverrideFolderProblem;
        /// <summary>
        /// Folder-level restore event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeRestoreFolderProblemEventHandler BeforeRestoreFolderProblem;
        /// <summary>
        /// Rotate-page pair; OnRotatePage below is a third, separate event.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeRotatePageEventHandler BeforeRotatePage;
        /// <summary>
        /// After counterpart of BeforeRotatePage.
        /// </summary>
        event _ICscScriptBatchEvents_AfterRotatePageEventHandler AfterRotatePage;
        /// <summary>
        /// Copy-page pair, separate from OnCopyPage and the copy-to-new-document events.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeCopyPageEventHandler BeforeCopyPage;
        /// <summary>
        /// After counterpart of BeforeCopyPage.
        /// </summary>
        event _ICscScriptBatchEvents_AfterCopyPageEventHandler AfterCopyPage;
        /// <summary>
        /// The On... events from here on are members separate from the Before/After events of the
        /// same action, so each has to be subscribed on its own.
        /// </summary>
        event _ICscScriptBatchEvents_OnAddDocumentEventHandler OnAddDocument;
        /// <summary>
        /// Separate from BeforeAddPage and AfterAddPage.
        /// </summary>
        event _ICscScriptBatchEvents_OnAddPageEventHandler OnAddPage;
        /// <summary>
        /// Separate from the copy-page pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnCopyPageEventHandler OnCopyPage;
        /// <summary>
        /// Separate from the copy-document pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnCopyDocumentEventHandler OnCopyDocument;
        /// <summary>
        /// Separate from the split-document pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnSplitDocumentEventHandler OnSplitDocument;
        /// <summary>
        /// Separate from the move-page pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnMovePageEventHandler OnMovePage;
        /// <summary>
        /// Separate from the move-document pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnMoveDocumentEventHandler OnMoveDocument;
        /// <summary>
        /// Separate from the delete-page pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnDeletePageEventHandler OnDeletePage;
        /// <summary>
        /// Separate from the delete-document pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnDeleteDocumentEventHandler OnDeleteDocument;
        /// <summary>
        /// Separate from the merge-document pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnMergeDocumentEventHandler OnMergeDocument;
        /// <summary>
        /// Separate from the rotate-page pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnRotatePageEventHandler OnRotatePage;
        /// <summary>
        /// OnAcceptSuggestedClass, OnChangeConfidentClass, OnChangeSuggestedClass and
        /// OnClassChanged are four separate events, independent of the Before/After change-class
        /// pair.
        /// </summary>
        event _ICscScriptBatchEvents_OnAcceptSuggestedClassEventHandler OnAcceptSuggestedClass;
        /// <summary>
        /// One of the four separate class events.
        /// </summary>
        event _ICscScriptBatchEvents_OnChangeConfidentClassEventHandler OnChangeConfidentClass;
        /// <summary>
        /// One of the four separate class events.
        /// </summary>
        event _ICscScriptBatchEvents_OnChangeSuggestedClassEventHandler OnChangeSuggestedClass;
        /// <summary>
        /// One of the four separate class events, also separate from AfterChangeClass.
        /// </summary>
        event _ICscScriptBatchEvents_OnClassChangedEventHandler OnClassChanged;
        /// <summary>
        /// Its own event, separate from Close.
        /// </summary>
        event _ICscScriptBatchEvents_InteractiveClosingEventHandler InteractiveClosing;
        /// <summary>
        /// A Before event with no After partner on this interface.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeSortDocumentsEventHandler BeforeSortDocuments;
        /// <summary>
        /// Copy-to-new-document has its own Before, After and On events, separate from the plain
        /// copy-page events.
        /// </summary>
        event _ICscScriptBatchEvents_BeforeCopyPageToNewDocumentEventHandler BeforeCopyPageToNewDocument;
        /// <summary>
        /// After counterpart of BeforeCopyPageToNewDocument.
        /// </summary>
        event _ICscScriptBatchEvents_AfterCopyPageToNewDocumentEventHandler AfterCopyPageToNewDocument;
        /// <summary>
        /// Last event of the batch interface, separate from the Before and After events for the
        /// same action.
        /// </summary>
        event _ICscScriptBatchEvents_OnCopyPageToNewDocumentEventHandler OnCopyPageToNewDocument;
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("8B49D82D-882B-3D0C-A581-858686C0C64A")]
    public partial interface _ICscScriptFormatterEvents_Event
    {
        /// <summary>
        /// CscScriptFormatter inherits this interface; FormatDoubleField and FormatDateField are
        /// separate events with their own delegate types.
        /// </summary>
        event _ICscScriptFormatterEvents_FormatDoubleFieldEventHandler FormatDoubleField;
        /// <summary>
        /// Separate from FormatDoubleField, so a handler on one is not called for the other.
        /// </summary>
        event _ICscScriptFormatterEvents_FormatDateFieldEventHandler FormatDateField;
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("C1627AB9-D16F-3F20-A7DB-266193872704")]
    public partial interface _ICscSingleFieldScriptValidationEvents_Event
    {
        /// <summary>
        /// The single event of the single-field script validation; CscSingleFieldScriptValidation
        /// inherits it, so handlers attach through that type.
        /// </summary>
        event _ICscSingleFieldScriptValidationEvents_ValidateEventHandler Validate;
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("C3D0259E-BDA8-3AE2-B34F-BA86BC6AEF0D")]
    public partial interface _ICscValidationRuleEvents_Event
    {
    }

    // The recognition profile collections as the project type library declares them (callers name
    // Galtarix.Cascade.Project.IMpsRecogProfile(s) and IMpsImageCleanupProfiles); their members are the ones callers use.
    [ComImport, Guid("762C50A0-99BA-3F25-968A-4B12A6C6C047"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsRecogProfile
    {
    }

    [ComImport, Guid("F258EF91-11D6-385D-9295-093A2F1476D9"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsRecogProfiles
    {
    }

    [ComImport, Guid("FE303C13-7205-347A-AF76-9F015D265B21"), CoClass(typeof(MpsRecogProfilesClass))]
    public partial interface MpsRecogProfiles : IMpsRecogProfiles
    {
    }

    [ComImport, Guid("C213179C-CD51-390D-B0F4-758195247BE8"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class MpsRecogProfilesClass : IMpsRecogProfiles, MpsRecogProfiles
    {
    }

    [ComImport, Guid("AE5C2402-84B0-3EE2-A14B-0F6C5C4AE9DD"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsImageCleanupProfiles
    {
    }

    [ComImport, Guid("B6A0AF30-980F-3660-A6D9-83C8EB0C89AE"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsImageCleanupProfile
    {
    }

    // The field groups of a class (ICscClass.FieldGroups), which 117's MergeableItem compares; their members are the
    // ones callers use.
    [ComImport, Guid("5099EEFA-45BB-37B0-9674-533375713BCC"), CoClass(typeof(CscFieldGroupClass))]
    public partial interface CscFieldGroup : ICscFieldGroup
    {
    }

    [ComImport, Guid("BECC4B57-04C8-39AF-9C62-02F9712A0920"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscFieldGroup
    {
    }

    [ComImport, Guid("25FDC597-74D4-395A-853A-2C60FA5A9E94"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFieldGroupClass : ICscFieldGroup, CscFieldGroup
    {
    }

    [ComImport, Guid("C34B0A6C-B153-3546-B049-829F3CF2128B"), CoClass(typeof(CscFieldGroupsClass))]
    public partial interface CscFieldGroups : ICscFieldGroups
    {
    }

    [ComImport, Guid("2D9C29AC-852B-3FAE-8FE0-CDD02F0862D4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscFieldGroups
    {
    }

    [ComImport, Guid("AE1EBC4B-B0C4-3204-8139-C081EE01D43D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFieldGroupsClass : ICscFieldGroups, CscFieldGroups
    {
    }

    // The project's PDF helper and the PDF document it makes of a document (callers: the extraction server's PDF
    // generation).
    [ComImport, Guid("999C7908-C951-CBB0-DFDC-B7A7F17DC486"), CoClass(typeof(CscXDocRadanHelperClass))]
    public partial interface CscXDocRadanHelper : ICscXDocRadanHelper
    {
    }

    [ComImport, Guid("66F9F495-589B-C2B8-4DCB-5FC90BC37D86"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocRadanHelper
    {
        /// <summary>
        /// Returns the COM object's CscPdfXDoc as an interface wrapper, built from the [In]
        /// document pointer. The method name is spelled as declared, and any caller or late-bound
        /// lookup has to use that exact spelling.
        /// </summary>
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscPdfXDoc CreatePdfXDocForDemostration([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
    }

    [ComImport, Guid("B0B816F6-05BF-F1BD-BE42-A0C1F898FEF9"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocRadanHelperClass : ICscXDocRadanHelper, CscXDocRadanHelper
    {
        /// <summary>
        /// extern with InternalCall and MethodCodeType.Runtime: the interop runtime supplies the
        /// body and forwards it to the COM object. Because CscXDocRadanHelper inherits
        /// ICscXDocRadanHelper, this single public method satisfies both interfaces the class
        /// lists, and its DispId 1 has to match the interface's.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscPdfXDoc CreatePdfXDocForDemostration([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
    }

    [ComImport, Guid("25FDE9AF-33D6-0E32-350F-6B07C470E74A"), CoClass(typeof(CscPdfXDocClass))]
    public partial interface CscPdfXDoc : ICscPdfXDoc
    {
    }

    [ComImport, Guid("9BA4F89C-FB65-BB5C-4708-434C77FDF465"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscPdfXDoc
    {
        /// <summary>
        /// FileName is an [In] BSTR and the method returns nothing; the file, if any, is written by
        /// the COM object.
        /// </summary>
        [DispId(1)]
        void SaveDebugStreamToFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
    }

    [ComImport, Guid("094C52D0-D84F-0ABC-00D7-919DECDB4530"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscPdfXDocClass : ICscPdfXDoc, CscPdfXDoc
    {
        /// <summary>
        /// Runtime-supplied body like CreatePdfXDocForDemostration; it implements
        /// SaveDebugStreamToFile for both ICscPdfXDoc and CscPdfXDoc through one public virtual
        /// method with the same DispId 1.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SaveDebugStreamToFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
    }
}
