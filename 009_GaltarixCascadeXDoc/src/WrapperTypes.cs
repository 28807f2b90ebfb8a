// Wrapper types of this type library that callers or the library's own files use and that no file of the first
// commit holds, written from the files beside them: coclass interfaces (the Guid and interfaces of their ...Class),
// I... interfaces (the members of the ...Class that implements them), ..._Event interfaces and delegates (from the
// ..._Events source interfaces or sink helpers); where neither exists, the interface and coclass that callers name,
// with the members that callers use. A type of the XDoc library that callers reach through another namespace is
// declared there again, deriving from it. Guids that no file gives are derived from the type's name.
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("B84BAFA9-73E6-47D8-BFA5-BADC8F520243"), CoClass(typeof(CscCDocPageClass))]
    public partial interface CscCDocPage : ICscCDocPage
    {
    }

    [ComImport, Guid("0994730B-1143-4C59-82D0-E5065A880247"), CoClass(typeof(CscCDocPagesClass))]
    public partial interface CscCDocPages : ICscCDocPages
    {
    }

    [ComImport, Guid("3CF94E43-3767-4205-A478-311ACB0AF2B2"), CoClass(typeof(CscCDocSourceFileClass))]
    public partial interface CscCDocSourceFile : ICscCDocSourceFile
    {
    }

    [ComImport, Guid("76B07E64-2A9F-456A-AA4B-E6720B72E14D"), CoClass(typeof(CscCDocSourceFilesClass))]
    public partial interface CscCDocSourceFiles : ICscCDocSourceFiles
    {
    }

    [ComImport, Guid("2DD7A622-4395-46AD-B4A9-53EA07801BB8"), CoClass(typeof(CscCDocumentClass))]
    public partial interface CscCDocument : ICscCDocument
    {
    }

    [ComImport, Guid("2E516B1E-21E0-4399-8B5B-A0BCACDABC7B"), CoClass(typeof(CscDecryptionTokenClass))]
    public partial interface CscDecryptionToken : ICscDecryptionToken
    {
    }

    [ComImport, Guid("B58F57F9-4AE9-45D4-B23D-93C03D00FD1B"), CoClass(typeof(CscDocumentReviewClass))]
    public partial interface CscDocumentReview : ICscDocumentReview
    {
    }

    [ComImport, Guid("4CF5A181-58E0-47EB-8878-384D14EC6B2A"), CoClass(typeof(CscDocumentReviewRuleFailuresClass))]
    public partial interface CscDocumentReviewRuleFailures : ICscDocumentReviewRuleFailures
    {
    }

    [ComImport, Guid("CEBD527B-10F4-3B1C-96C4-BA319D70D047"), CoClass(typeof(CscFieldStatisticClass))]
    public partial interface CscFieldStatistic : ICscFieldStatistic
    {
    }

    [ComImport, Guid("E408103D-0FE9-30DB-A6D6-64679144A452"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscFieldStatistic
    {
    }

    [ComImport, Guid("19E4C977-C203-3A3D-85DE-BCCE8BE13085"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscFieldStatisticClass : ICscFieldStatistic, CscFieldStatistic
    {
    }

    [ComImport, Guid("95876105-F811-4CA5-803C-995E872AD21C"), CoClass(typeof(CscFieldStatisticsClass))]
    public partial interface CscFieldStatistics : ICscFieldStatistics
    {
    }

    [ComImport, Guid("9307C0D6-443E-3BF7-92BF-F560DCEBB964"), CoClass(typeof(CscLocatorAlternativeClass))]
    public partial interface CscLocatorAlternative : ICscLocatorAlternative
    {
    }

    [ComImport, Guid("B7D6B2BF-832A-3161-BCA6-243457622A78"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLocatorAlternative
    {
    }

    [ComImport, Guid("EB52AD0C-94F2-32AF-B826-2706BCB04887"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscLocatorAlternativeClass : ICscLocatorAlternative, CscLocatorAlternative
    {
    }

    [ComImport, Guid("85B6EF23-7E39-4533-876E-F3F0D63098F2"), CoClass(typeof(CscLocatorAlternativesFinderClass))]
    public partial interface CscLocatorAlternativesFinder : ICscLocatorAlternativesFinder
    {
    }

    [ComImport, Guid("E6DF577A-7A79-3F0C-96FC-6CF8476DFA20"), CoClass(typeof(CscMasterCellClass))]
    public partial interface CscMasterCell : ICscMasterCell
    {
    }

    [ComImport, Guid("51EAC43D-378C-3E11-9175-CF8A76E0E7BA"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscMasterCell
    {
    }

    [ComImport, Guid("EC8AEABE-35E7-3D98-ADDF-AFBB16C85759"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscMasterCellClass : ICscMasterCell, CscMasterCell
    {
    }

    [ComImport, Guid("E76B3536-355E-3E23-A771-F756E20DF40F"), CoClass(typeof(CscParagraphDetectionParamsClass))]
    public partial interface CscParagraphDetectionParams : ICscParagraphDetectionParams
    {
    }

    [ComImport, Guid("2E46F7FE-E365-3227-9119-D2F2B5094379"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscParagraphDetectionParams
    {
    }

    [ComImport, Guid("85EE391C-A1CF-3546-A787-F5F087733539"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscParagraphDetectionParamsClass : ICscParagraphDetectionParams, CscParagraphDetectionParams
    {
    }

    [ComImport, Guid("81CAA875-CCA1-9011-AB06-551B2D7B878A"), CoClass(typeof(CscUsrStatisticClass))]
    public partial interface CscUsrStatistic : ICscUsrStatistic
    {
    }

    [ComImport, Guid("7F219314-8864-4EDB-A936-9F8DB5B4CC81"), CoClass(typeof(CscUsrStatisticsClass))]
    public partial interface CscUsrStatistics : ICscUsrStatistics
    {
    }

    [ComImport, Guid("44A663D2-E8D3-44FF-A7F3-430F0428A1C4"), CoClass(typeof(CscVerificationItemsClass))]
    public partial interface CscVerificationItems : ICscXDocVerificationItems
    {
    }

    [ComImport, Guid("C3CF68FD-FA08-31D3-9A2D-93C20618BE79"), CoClass(typeof(CscXDocAnchorZoneClass))]
    public partial interface CscXDocAnchorZone : ICscXDocAnchorZone
    {
    }

    [ComImport, Guid("F818FCD6-731E-3D19-AD50-36B3D47E8139"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocAnchorZone
    {
    }

    [ComImport, Guid("4336ADBE-466E-3370-B07E-D372B6DBA1E0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocAnchorZoneClass : ICscXDocAnchorZone, CscXDocAnchorZone
    {
    }

    [ComImport, Guid("B9FA3835-BC11-4EC8-864D-E42AA7EC024E"), CoClass(typeof(CscXDocAnchorZonesClass))]
    public partial interface CscXDocAnchorZones : ICscXDocAnchorZones
    {
    }

    [ComImport, Guid("D32377B1-D434-33D0-A85E-30FFD289529D"), CoClass(typeof(CscXDocAnnotationClass))]
    public partial interface CscXDocAnnotation : ICscXDocAnnotation
    {
    }

    [ComImport, Guid("EC347F78-3845-34EA-BD3D-F1C4AE1E72E7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocAnnotation
    {
    }

    [ComImport, Guid("9621FFEA-285C-3720-8EF1-8E9276BD503A"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocAnnotationClass : ICscXDocAnnotation, CscXDocAnnotation
    {
    }

    [ComImport, Guid("924DDCCC-DFED-4001-9DC1-C1D29234B013"), CoClass(typeof(CscXDocAnnotationsClass))]
    public partial interface CscXDocAnnotations : ICscXDocAnnotations
    {
    }

    [ComImport, Guid("C0B0C0BE-4D7D-3E07-AAA4-BB80CC2CCA2A"), CoClass(typeof(CscXDocBarcodeClass))]
    public partial interface CscXDocBarcode : ICscXDocBarcode
    {
    }

    [ComImport, Guid("1033C5C5-6677-3777-B5EC-FA4CD48ABF38"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocBarcode
    {
    }

    [ComImport, Guid("3A7D2BB0-08E6-36BD-A43E-9C02691A0A2A"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocBarcodeClass : ICscXDocBarcode, CscXDocBarcode
    {
    }

    [ComImport, Guid("D9D0D5EA-F7C8-4ADA-81EF-43D9D5707CB3"), CoClass(typeof(CscXDocBarcodesClass))]
    public partial interface CscXDocBarcodes : ICscXDocBarcodes
    {
    }

    [ComImport, Guid("8E70D6F1-7226-3FF0-8CA9-B9ECB0D49077"), CoClass(typeof(CscXDocBlockClass))]
    public partial interface CscXDocBlock : ICscXDocBlock
    {
    }

    [ComImport, Guid("A0999953-F243-3DAA-8486-7E96AB2CB5C9"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocBlock
    {
    }

    [ComImport, Guid("735B5B56-9FB5-3678-8B7A-D02BB97CAA0A"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocBlockClass : ICscXDocBlock, CscXDocBlock
    {
    }

    [ComImport, Guid("DE60388E-7A40-4B0D-87B5-3557CFD81D0D"), CoClass(typeof(CscXDocBlocksClass))]
    public partial interface CscXDocBlocks : ICscXDocBlocks
    {
    }

    [ComImport, Guid("7C7BA2FD-7308-31A6-8059-F6AA97854D78"), CoClass(typeof(CscXDocBoundingBoxClass))]
    public partial interface CscXDocBoundingBox : ICscXDocBoundingBox
    {
    }

    [ComImport, Guid("7EC76CE5-EC9D-3A44-9171-64925CCC375E"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocBoundingBox
    {
    }

    [ComImport, Guid("3474BC53-8890-36CA-8B50-060DD8DF7331"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocBoundingBoxClass : ICscXDocBoundingBox, CscXDocBoundingBox
    {
    }

    [ComImport, Guid("026F17BD-F3A5-4E52-9C88-41A1B85075BB"), CoClass(typeof(CscXDocBoundingBoxesClass))]
    public partial interface CscXDocBoundingBoxes : ICscXDocBoundingBoxes
    {
    }

    [ComImport, Guid("94103730-A089-3315-A82B-23311394F84B"), CoClass(typeof(CscXDocBoxClass))]
    public partial interface CscXDocBox : ICscXDocBox
    {
    }

    [ComImport, Guid("FDE72286-CA96-3642-8FC6-00253DD8D0B7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocBox
    {
    }

    [ComImport, Guid("805EEA68-5CE4-34D9-BC21-6721886B77D1"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocBoxClass : ICscXDocBox, CscXDocBox
    {
    }

    [ComImport, Guid("9CA45A99-6CA8-4F1F-BBDB-D96A720537DA"), CoClass(typeof(CscXDocBoxesClass))]
    public partial interface CscXDocBoxes : ICscXDocBoxes
    {
    }

    [ComImport, Guid("4083B5B2-B627-428B-B456-4A63AF44E3D8"), CoClass(typeof(CscXDocCharClass))]
    public partial interface CscXDocChar : ICscXDocChar
    {
    }

    [ComImport, Guid("FC3F85F3-B3CB-48D2-9979-6382C21FD93A"), CoClass(typeof(CscXDocCharsClass))]
    public partial interface CscXDocChars : ICscXDocChars
    {
    }

    [ComImport, Guid("E739A32C-35E6-3977-A2F7-69F166720873"), CoClass(typeof(CscXDocFieldAlternativeClass))]
    public partial interface CscXDocFieldAlternative : ICscXDocFieldAlternative
    {
    }

    [ComImport, Guid("61CAE260-88C0-3AD2-B9FF-4CA305EDD08C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocFieldAlternative
    {
    }

    [ComImport, Guid("35942A96-212D-3C04-9AD6-D22BB6F5AF6F"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocFieldAlternativeClass : ICscXDocFieldAlternative, CscXDocFieldAlternative
    {
    }

    [ComImport, Guid("2276FEB8-CD3C-43A5-A643-75E179EB465E"), CoClass(typeof(CscXDocFieldAlternativesClass))]
    public partial interface CscXDocFieldAlternatives : ICscXDocFieldAlternatives
    {
    }

    [ComImport, Guid("91B6F2F8-EBE9-42B3-AE32-568634AB4DE4"), CoClass(typeof(CscXDocFieldChangeTrackerClass))]
    public partial interface CscXDocFieldChangeTracker : ICscXDocFieldChangeTracker
    {
    }

    [ComImport, Guid("62EE466E-60C9-3532-B62C-27EF6F0C1EA9"), CoClass(typeof(CscXDocFieldStateLogClass))]
    public partial interface CscXDocFieldStateLog : ICscXDocFieldStateLog
    {
    }

    [ComImport, Guid("1E614984-3A33-351C-8390-0A4A81E47319"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocFieldStateLog
    {
    }

    [ComImport, Guid("BFACBACE-DB46-3EA1-B003-3DA79C34D53A"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocFieldStateLogClass : ICscXDocFieldStateLog, CscXDocFieldStateLog
    {
    }

    [ComImport, Guid("6C9C1972-1C5C-3A3D-AAAF-BD34DF10A95B"), CoClass(typeof(CscXDocFieldTrackedPropertiesClass))]
    public partial interface CscXDocFieldTrackedProperties : ICscXDocFieldTrackedProperties
    {
    }

    [ComImport, Guid("F98E3E46-56CC-3726-B594-16FC9E19CF0A"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocFieldTrackedProperties
    {
    }

    [ComImport, Guid("08E9B5EC-EEFE-39DC-9F5D-B93C4DD59B47"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocFieldTrackedPropertiesClass : ICscXDocFieldTrackedProperties, CscXDocFieldTrackedProperties
    {
    }

    [ComImport, Guid("B5CB7014-B09F-332D-9F21-C766050FC113"), CoClass(typeof(CscXDocFieldTrackingSettingsClass))]
    public partial interface CscXDocFieldTrackingSettings : ICscXDocFieldTrackingSettings
    {
    }

    [ComImport, Guid("656821D9-CC35-31A0-924A-3C0996DB0C99"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocFieldTrackingSettings
    {
    }

    [ComImport, Guid("F398369D-DAE5-31E8-9BCF-C31D3625C700"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocFieldTrackingSettingsClass : ICscXDocFieldTrackingSettings, CscXDocFieldTrackingSettings
    {
    }

    [ComImport, Guid("A3D05370-E1F4-40E3-B08E-66C545520C40"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocImageClass : CscXDocImage
    {
    }

    [ComImport, Guid("E46F948F-F320-3A4C-9741-C78C38088051"), CoClass(typeof(CscXDocKeyValuePredictionClass))]
    public partial interface CscXDocKeyValuePrediction : ICscXDocKeyValuePrediction
    {
    }

    [ComImport, Guid("6A9FCC91-E528-3DD6-BDAC-D0F87D6961E3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocKeyValuePrediction
    {
    }

    [ComImport, Guid("B5C72E1E-D842-346C-9979-3CB26AC8BABF"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocKeyValuePredictionClass : ICscXDocKeyValuePrediction, CscXDocKeyValuePrediction
    {
    }

    [ComImport, Guid("A522D9BE-15CE-3CF7-97F4-6F28B3AA2A22"), CoClass(typeof(CscXDocKeywordClass))]
    public partial interface CscXDocKeyword : ICscXDocKeyword
    {
    }

    [ComImport, Guid("D2D0BC24-759E-35BA-83F4-A75CBA5D0509"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocKeyword
    {
    }

    [ComImport, Guid("22F2D47E-80D3-3862-8AB0-5AA07A8407CB"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocKeywordClass : ICscXDocKeyword, CscXDocKeyword
    {
    }

    [ComImport, Guid("C70B9A23-EBA9-49BD-BCEA-3BF6F877A618"), CoClass(typeof(CscXDocLicensingClass))]
    public partial interface CscXDocLicensing : ICscXDocLicensing
    {
    }

    [ComImport, Guid("E5B87FD6-CB24-3438-A043-D5C8B82F57CA"), CoClass(typeof(CscXDocLineClass))]
    public partial interface CscXDocLine : ICscXDocLine
    {
    }

    [ComImport, Guid("A5C4B08C-DEAE-39D8-A609-431B00122011"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocLine
    {
    }

    [ComImport, Guid("F9CEAD68-47F0-3B75-867E-8930394A23EA"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocLineClass : ICscXDocLine, CscXDocLine
    {
    }

    [ComImport, Guid("66CBA82A-352F-49E1-8EAC-062E75238A3F"), CoClass(typeof(CscXDocLinesClass))]
    public partial interface CscXDocLines : ICscXDocLines
    {
    }

    [ComImport, Guid("8EF3389D-EF5C-3314-A9AF-2AE6C66FF586"), CoClass(typeof(CscXDocMentionClass))]
    public partial interface CscXDocMention : ICscXDocMention
    {
    }

    [ComImport, Guid("E49A68CD-1BD6-3328-9739-579955AFAE50"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocMention
    {
    }

    [ComImport, Guid("33947E4D-1F7E-3EF5-876B-9B19B05675C1"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocMentionClass : ICscXDocMention, CscXDocMention
    {
    }

    [ComImport, Guid("97DEF1DA-C737-4ACD-A316-98DC1C8FB877"), CoClass(typeof(CscXDocMentionsClass))]
    public partial interface CscXDocMentions : ICscXDocMentions
    {
    }

    [ComImport, Guid("57E2441A-B577-4445-A296-C0FAE01E4587"), CoClass(typeof(CscXDocNamedEntitiesClass))]
    public partial interface CscXDocNamedEntities : ICscXDocNamedEntities
    {
    }

    [ComImport, Guid("9C8B19DD-7B07-4964-8660-450723DE3BB3"), CoClass(typeof(CscXDocNlpClass))]
    public partial interface CscXDocNlp : ICscXDocNlp
    {
    }

    [ComImport, Guid("C52D8E7F-CEFE-421E-934F-5E60886B6BDA"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocNlp
    {
    }

    [ComImport, Guid("971765BC-F748-4087-8D36-34DA89EC23DC"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocNlpClass : ICscXDocNlp, CscXDocNlp
    {
    }

    [ComImport, Guid("5C92EB30-00F4-3739-946F-48650CBFA6BE"), CoClass(typeof(CscXDocNamedEntityClass))]
    public partial interface CscXDocNamedEntity : ICscXDocNamedEntity
    {
    }

    [ComImport, Guid("35AFED6B-AF80-3A86-902C-05C6B12EFA56"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocNamedEntity
    {
    }

    [ComImport, Guid("C8A26E6D-FEEA-3FAE-8626-501A861840AA"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocNamedEntityClass : ICscXDocNamedEntity, CscXDocNamedEntity
    {
    }

    [ComImport, Guid("65A5D2F8-5FBF-4259-9B26-C86162161245"), CoClass(typeof(CscXDocPageClass))]
    public partial interface CscXDocPage : ICscXDocPage
    {
    }

    [ComImport, Guid("8FF8CF83-FDA8-3D8C-8220-256951AA2654"), CoClass(typeof(CscXDocPageSequenceClass))]
    public partial interface CscXDocPageSequence : ICscXDocPageSequence
    {
    }

    [ComImport, Guid("AB563976-68FC-3BA3-991B-B8535B24D1CB"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocPageSequence
    {
    }

    [ComImport, Guid("F577E1BF-A14F-36DE-B803-60AF21F1BD22"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocPageSequenceClass : ICscXDocPageSequence, CscXDocPageSequence
    {
    }

    [ComImport, Guid("D51BDE62-8D27-493C-9534-68FBC7DB4209"), CoClass(typeof(CscXDocPagesClass))]
    public partial interface CscXDocPages : ICscXDocPages
    {
    }

    [ComImport, Guid("59C2F679-C61C-3CA0-BB3E-86118E5BE529"), CoClass(typeof(CscXDocParagraphClass))]
    public partial interface CscXDocParagraph : ICscXDocParagraph
    {
    }

    [ComImport, Guid("5B007C5B-8960-3658-B77B-A3C66C9C7A13"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocParagraph
    {
    }

    [ComImport, Guid("96E173BB-1C51-3BE9-9928-56A0E0E19E6D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocParagraphClass : ICscXDocParagraph, CscXDocParagraph
    {
    }

    [ComImport, Guid("268C904A-3D83-4FCC-92CC-073A416BEDFC"), CoClass(typeof(CscXDocParagraphsClass))]
    public partial interface CscXDocParagraphs : ICscXDocParagraphs
    {
    }

    [ComImport, Guid("4349D057-76DD-3763-9104-63F672F9FC39"), CoClass(typeof(CscXDocPhraseClass))]
    public partial interface CscXDocPhrase : ICscXDocPhrase
    {
    }

    [ComImport, Guid("67B097FF-3A2A-394C-BFE9-482F0BF0DF39"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocPhrase
    {
    }

    [ComImport, Guid("76AB471F-0D89-31CD-990F-BB6165C76B74"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocPhraseClass : ICscXDocPhrase, CscXDocPhrase
    {
    }

    [ComImport, Guid("2683B6C3-CEB3-4735-AC5A-7C95B5B30144"), CoClass(typeof(CscXDocPhrasesClass))]
    public partial interface CscXDocPhrases : ICscXDocPhrases
    {
    }

    [ComImport, Guid("E45928EA-7DAD-32A3-B57F-28CA97F62134"), CoClass(typeof(CscXDocPropertyChangeClass))]
    public partial interface CscXDocPropertyChange : ICscXDocPropertyChange
    {
    }

    [ComImport, Guid("020A6F6B-D7E1-352A-81E5-CB21CF9197C0"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocPropertyChange
    {
    }

    [ComImport, Guid("CFAB12E3-9336-3E47-B791-5CAFE1AB1054"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocPropertyChangeClass : ICscXDocPropertyChange, CscXDocPropertyChange
    {
    }

    [ComImport, Guid("7AE376B8-B4DF-366C-92C5-E5308CC9E65C"), CoClass(typeof(CscXDocPropertyChangesClass))]
    public partial interface CscXDocPropertyChanges : ICscXDocPropertyChanges
    {
    }

    [ComImport, Guid("0E580313-7945-314E-BBDD-5178F7C5DE86"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocPropertyChanges
    {
    }

    [ComImport, Guid("5FFB6A06-676C-379E-9D95-64CB5DC356FF"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocPropertyChangesClass : ICscXDocPropertyChanges, CscXDocPropertyChanges
    {
    }

    [ComImport, Guid("46A05631-65DD-3EDA-A4AB-491187DBDD5D"), CoClass(typeof(CscXDocReadOnlyWordsClass))]
    public partial interface CscXDocReadOnlyWords : ICscXDocReadOnlyWords
    {
    }

    [ComImport, Guid("3BF10C33-1F4F-3198-9275-F145CB23C7B3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocReadOnlyWords
    {
    }

    [ComImport, Guid("43673B42-737A-30B7-B055-C49E90030CFD"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocReadOnlyWordsClass : ICscXDocReadOnlyWords, CscXDocReadOnlyWords
    {
    }

    [ComImport, Guid("97FBA294-16DB-43FE-90DC-C0A899BAEED8"), CoClass(typeof(CscXDocRepresentationClass))]
    public partial interface CscXDocRepresentation : ICscXDocRepresentation
    {
    }

    [ComImport, Guid("05998965-7BD9-41D6-BBCF-EB0516D2D2A5"), CoClass(typeof(CscXDocRepresentationsClass))]
    public partial interface CscXDocRepresentations : ICscXDocRepresentations
    {
    }

    [ComImport, Guid("B4DDEE2D-A364-3DF6-955C-278723442024"), CoClass(typeof(CscXDocSequenceClass))]
    public partial interface CscXDocSequence : ICscXDocSequence
    {
    }

    [ComImport, Guid("AB9ADF2C-029E-3DD6-8762-351C05455C74"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocSequence
    {
    }

    [ComImport, Guid("D49EF8CA-2251-34BD-A4F7-4429B80A53C0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocSequenceClass : ICscXDocSequence, CscXDocSequence
    {
    }

    [ComImport, Guid("44FCE187-6A87-3048-9115-24678F2C5C80"), CoClass(typeof(CscXDocSequenceDocRefClass))]
    public partial interface CscXDocSequenceDocRef : ICscXDocSequenceDocRef
    {
    }

    [ComImport, Guid("035BF502-C917-39CF-8EFE-F8E637B2EB7D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocSequenceDocRef
    {
    }

    [ComImport, Guid("D60177A4-6866-3A97-962C-6561F9B6D8AE"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocSequenceDocRefClass : ICscXDocSequenceDocRef, CscXDocSequenceDocRef
    {
    }

    [ComImport, Guid("44925F5D-8E43-3325-BC21-B44D43C3DC1E"), CoClass(typeof(CscXDocSequencesClass))]
    public partial interface CscXDocSequences : ICscXDocSequences
    {
    }

    [ComImport, Guid("CF484736-4214-3FA2-A63D-AEE88D7C876C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocSequences
    {
    }

    [ComImport, Guid("E778C24B-99E6-3518-8F7C-8B7855AEEBB7"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocSequencesClass : ICscXDocSequences, CscXDocSequences
    {
    }

    [ComImport, Guid("F80F1EC7-2479-44D9-A841-059167003AFC"), CoClass(typeof(CscXDocSubFieldClass))]
    public partial interface CscXDocSubField : ICscXDocSubField
    {
    }

    [ComImport, Guid("7D58C4FA-43B3-45E0-B441-8BE1EFC5E58B"), CoClass(typeof(CscXDocSubFieldsClass))]
    public partial interface CscXDocSubFields : ICscXDocSubFields
    {
    }

    [ComImport, Guid("A58859BA-164F-46E2-864E-03A28FD9A1F8"), CoClass(typeof(CscXDocTableClass))]
    public partial interface CscXDocTable : ICscXDocTable
    {
    }

    [ComImport, Guid("467B5EB6-F2D9-4980-BF34-B9941AD7D140"), CoClass(typeof(CscXDocTableCellClass))]
    public partial interface CscXDocTableCell : ICscXDocTableCell
    {
    }

    [ComImport, Guid("E0CFFB2E-1D8A-4D79-BA8B-84D83F09CBD3"), CoClass(typeof(CscXDocTableCellTemplateClass))]
    public partial interface CscXDocTableCellTemplate : ICscXDocTableCellTemplate
    {
    }

    [ComImport, Guid("F02D384D-64B7-475F-8339-69B56315EEF3"), CoClass(typeof(CscXDocTableCellTemplatesClass))]
    public partial interface CscXDocTableCellTemplates : ICscXDocTableCellTemplates
    {
    }

    [ComImport, Guid("3CD645F4-73EC-45FF-9098-26AB5AC3F47B"), CoClass(typeof(CscXDocTableCellsClass))]
    public partial interface CscXDocTableCells : ICscXDocTableCells
    {
    }

    [ComImport, Guid("1BCDBBB3-6BEC-49C1-BCD8-97D0CABA026D"), CoClass(typeof(CscXDocTableColumnClass))]
    public partial interface CscXDocTableColumn : ICscXDocTableColumn
    {
    }

    [ComImport, Guid("6F902FEB-BA79-425F-B310-E0C92B932554"), CoClass(typeof(CscXDocTableColumnsClass))]
    public partial interface CscXDocTableColumns : ICscXDocTableColumns
    {
    }

    [ComImport, Guid("0E6768E6-CBC6-4088-AB79-27ECAE7E9F9D"), CoClass(typeof(CscXDocTableHeaderCellClass))]
    public partial interface CscXDocTableHeaderCell : ICscXDocTableHeaderCell
    {
    }

    [ComImport, Guid("E41A6508-A843-4635-A985-BC91D02454FE"), CoClass(typeof(CscXDocTableLineItemTemplateClass))]
    public partial interface CscXDocTableLineItemTemplate : ICscXDocTableLineItemTemplate
    {
    }

    [ComImport, Guid("86AD37BF-A5B2-4F13-A5FA-02E779FDF3F5"), CoClass(typeof(CscXDocTableRowClass))]
    public partial interface CscXDocTableRow : ICscXDocTableRow
    {
    }

    [ComImport, Guid("5745EF1F-4356-460E-BCF7-14C1C81B7F47"), CoClass(typeof(CscXDocTableRowsClass))]
    public partial interface CscXDocTableRows : ICscXDocTableRows
    {
    }

    [ComImport, Guid("DCC95A6B-BBD0-4629-A054-964FF5B96775"), CoClass(typeof(CscXDocTablesClass))]
    public partial interface CscXDocTables : ICscXDocTables
    {
    }

    [ComImport, Guid("8167BEE9-8B53-334E-A23A-CA58C1C1AC02"), CoClass(typeof(CscXDocTextLineClass))]
    public partial interface CscXDocTextLine : ICscXDocTextLine
    {
    }

    [ComImport, Guid("2D3F1ED1-A7CB-30CF-BC36-24C7CF9B8D95"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocTextLine
    {
    }

    [ComImport, Guid("B3A830D8-2CCE-382E-8A46-073F078B5848"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocTextLineClass : ICscXDocTextLine, CscXDocTextLine
    {
    }

    [ComImport, Guid("438BD48C-1820-43CE-9991-760839F6A6C7"), CoClass(typeof(CscXDocTextLinesClass))]
    public partial interface CscXDocTextLines : ICscXDocTextLines
    {
    }

    [ComImport, Guid("134A46E8-3059-3B33-A30E-B78A6DBA6529"), CoClass(typeof(CscXDocThemeClass))]
    public partial interface CscXDocTheme : ICscXDocTheme
    {
    }

    [ComImport, Guid("C472E88C-0F55-303F-BEBE-0DF7A77396D9"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocTheme
    {
    }

    [ComImport, Guid("3A6C90FF-9547-399B-83EC-8E6B190E051A"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocThemeClass : ICscXDocTheme, CscXDocTheme
    {
    }

    [ComImport, Guid("EAA45E1C-8E2B-4AEF-8C4B-67A9484D1D9B"), CoClass(typeof(CscXDocThemesClass))]
    public partial interface CscXDocThemes : ICscXDocThemes
    {
    }

    [ComImport, Guid("E931E879-EA0D-39AE-94DA-9568BB5B5CA6"), CoClass(typeof(CscXDocTrackedPropertyClass))]
    public partial interface CscXDocTrackedProperty : ICscXDocTrackedProperty
    {
    }

    [ComImport, Guid("D72BD113-6AE6-36A2-9428-37D3793BD483"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocTrackedProperty
    {
    }

    [ComImport, Guid("19AE3689-48DD-3657-875A-09FEA07C42DA"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocTrackedPropertyClass : ICscXDocTrackedProperty, CscXDocTrackedProperty
    {
    }

    [ComImport, Guid("C0A96995-2CFE-42FE-9AFA-3E2983BB6DCB"), CoClass(typeof(CscXDocValidationItemsClass))]
    public partial interface CscXDocValidationItems : ICscXDocValidationItems
    {
    }

    [ComImport, Guid("C2500E78-3E57-3F45-861A-4FDDC6064DE2"), CoClass(typeof(CscXDocWordClass))]
    public partial interface CscXDocWord : ICscXDocWord
    {
    }

    [ComImport, Guid("F7C6DF17-CD73-39A8-9057-B9AE388BEAD4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocWord
    {
    }

    [ComImport, Guid("9812D98E-E0EF-395F-A9BB-66AA1985B9DE"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocWordClass : ICscXDocWord, CscXDocWord
    {
    }

    [ComImport, Guid("98FF10DC-0284-46DD-9E8D-66647027F0AA"), CoClass(typeof(CscXDocWordsClass))]
    public partial interface CscXDocWords : ICscXDocWords
    {
    }

    [ComImport, Guid("9187986E-BE09-3E11-B117-9EE1E7D21572"), CoClass(typeof(CscXDocZoneClass))]
    public partial interface CscXDocZone : ICscXDocZone
    {
    }

    [ComImport, Guid("259AA3AC-3802-3B6A-9B85-6E4BC6F5E312"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocZone
    {
    }

    [ComImport, Guid("BD5B46DA-7860-39DD-BDBD-42D8CBA74966"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocZoneClass : ICscXDocZone, CscXDocZone
    {
    }

    [ComImport, Guid("840F0445-6E48-4A6F-BEB8-81F29A1FE724"), CoClass(typeof(CscXDocZonesClass))]
    public partial interface CscXDocZones : ICscXDocZones
    {
    }

    [ComImport, Guid("C78BA993-77C9-367E-B8FA-FF1F5F1FC6E3"), CoClass(typeof(CscXDocumentClass))]
    public partial interface CscXDocument : ICscXDocument
    {
    }

    [ComImport, Guid("8BB48FB5-8205-39A4-825E-675AA63AA1C6"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocument
    {
    }

    [ComImport, Guid("D4A343EE-53C0-3F9C-9370-95A8B39C11BB"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXDocumentClass : ICscXDocument, CscXDocument
    {
    }

    [ComImport, Guid("9FC41AF0-C700-310C-867C-029F4E13E6BD"), CoClass(typeof(CscXFolderClass))]
    public partial interface CscXFolder : ICscXFolder
    {
    }

    [ComImport, Guid("3F5D10B7-9E0A-3743-81C1-B886DDA2702D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXFolder
    {
    }

    [ComImport, Guid("AE3E0264-4EA8-3F54-8517-D92532FEAB7C"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXFolderClass : ICscXFolder, CscXFolder
    {
    }

    [ComImport, Guid("8FBDCF7F-B926-3DE2-A296-05E2ED5E5858"), CoClass(typeof(CscXFolderFieldClass))]
    public partial interface CscXFolderField : ICscXFolderField
    {
    }

    [ComImport, Guid("F3E67D22-EB7B-3333-BE71-958584008967"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXFolderField
    {
    }

    [ComImport, Guid("2E53C275-A693-392E-A870-ECF8400F7504"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXFolderFieldClass : ICscXFolderField, CscXFolderField
    {
    }

    [ComImport, Guid("C5088F5E-7115-36D6-92B3-5ECF1786F640"), CoClass(typeof(CscXValueClass))]
    public partial interface CscXValue : ICscXValue
    {
    }

    [ComImport, Guid("E511F90D-A781-3788-9FB0-18CF0A1023AB"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXValue
    {
    }

    [ComImport, Guid("875FE9DA-5800-3A09-954F-7F18F09FE630"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscXValueClass : ICscXValue, CscXValue
    {
    }

    [ComImport, Guid("4576748E-A653-34D2-9D01-D409942785EF"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCDocPage
    {
        /// <summary>
        /// The image crosses as an interface pointer that the runtime wraps as ICscImage.
        /// Late-bound callers reach it by dispatch id 8; early-bound calls use its vtable slot,
        /// which follows declaration order. Reordering members here therefore shifts every later
        /// slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(8)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscImage GetImage();

        /// <summary>
        /// Takes no arguments and returns nothing. A failing HRESULT from the page object comes
        /// back to the caller as an exception rather than a status value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(9)] 
        void UnloadImage();

        /// <summary>
        /// RType crosses as the enum's underlying integer. C# does not stop a cast integer that
        /// matches no CscXDocRotationTypeEnum member, so such a value still reaches the page.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(12)] 
        void Rotate([In] CscXDocRotationTypeEnum RType);

        /// <summary>
        /// pImage is passed as its interface pointer. Any object whose wrapper implements
        /// ICscImage, such as one returned by GetImage or GetDisplayImage, fits this parameter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(13)] 
        void SetImage([In, MarshalAs(UnmanagedType.Interface)] ICscImage pImage);

        /// <summary>
        /// FileName is marshaled as a BSTR and PageIndex as a 32-bit int, both in-only. Dispatch id
        /// 15 is written in decimal, while the next two use hex (0x10 is 16, 0x11 is 17).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(15)] 
        void SetDisplayImage([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In] int PageIndex);

        /// <summary>
        /// The result is a COM VARIANT_BOOL that the runtime turns into a managed bool: zero reads
        /// as false and any other value as true.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x10)] 
        bool HasDisplayImage();

        /// <summary>
        /// Dispatch id 0x11, that is 17. The result is wrapped as ICscImage like GetImage's, so
        /// callers handle both images through one interface type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x11)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscImage GetDisplayImage();

        /// <summary>
        /// The FHidden and FNonBrowsable flags keep it out of type library browsers, but C# can
        /// still call it. 0x1d is dispatch id 29, and VolumeID is passed by value as an int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FNonBrowsable)] [DispId(0x1d)] 
        bool IsLicensePayed([In] int VolumeID);

        /// <summary>
        /// Any CscColorConversion wrapper fits settings, because that coclass interface derives
        /// from ICscColorConversion. 0x1f is dispatch id 31.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x1f)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscImage GetBitonalImage([In, MarshalAs(UnmanagedType.Interface)] ICscColorConversion settings);

        /// <summary>
        /// Dispatch id 0x23, that is 35. Like UnloadImage it returns nothing, so its effect shows
        /// only through later calls on the page.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x23)] 
        void UnloadSourceImage();
    }

    [ComImport, Guid("69D876A0-67BE-37D6-B66B-39BDDEB9B110"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCDocPages
    {
        /// <summary>
        /// Hidden in the type library. It takes the coclass interface CscCDocPage, so a wrapper
        /// made with new CscCDocPage(), which C# creates through the CoClass attribute, can be
        /// passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(2)] 
        void Append([In, MarshalAs(UnmanagedType.Interface)] CscCDocPage pPage);

        /// <summary>
        /// Index is a plain 32-bit int. The declaration fixes no base or range; the page collection
        /// receives whatever value the caller passes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(3)] 
        void Remove([In] int Index);

        /// <summary>
        /// Takes the page first and the index second. ICscXDocChars.Insert and
        /// ICscXDocThemes.Insert take the index first, so argument order has to be checked per
        /// collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(4)] 
        void Insert([In, MarshalAs(UnmanagedType.Interface)] CscCDocPage pPage, [In] int Index);
    }

    [ComImport, Guid("05CC647E-B0B2-3305-BF40-760FAD4767E5"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCDocSourceFile
    {
        /// <summary>
        /// All three strings go as BSTRs. With no [In] attribute, a by-value string is still
        /// marshaled in one direction only, from caller to callee.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)] 
        void AddExternalFileReference([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string FileType, [MarshalAs(UnmanagedType.BStr)] string Description);

        /// <summary>
        /// Gives its three strings back through out parameters instead of a return value. The
        /// runtime converts each returned BSTR into a managed string and frees the native one, so
        /// callers need no cleanup.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(12)] 
        void GetExternalFileReferenceByIndex(int Index, [MarshalAs(UnmanagedType.BStr)] out string FileName, [MarshalAs(UnmanagedType.BStr)] out string FileType, [MarshalAs(UnmanagedType.BStr)] out string Description);

        /// <summary>
        /// Index, FileName and Description are ref, so each carries a value in and back out. C#
        /// needs them assigned before the call. The bool result arrives as a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(13)] 
        bool GetExternalFileReferenceByType([MarshalAs(UnmanagedType.BStr)] string FileType, ref int Index, [MarshalAs(UnmanagedType.BStr)] ref string FileName, [MarshalAs(UnmanagedType.BStr)] ref string Description);

        /// <summary>
        /// Takes the same kind of int Index as GetExternalFileReferenceByIndex, by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(14)] 
        void DeleteExternalFileReference(int Index);

        /// <summary>
        /// No arguments and no result, under dispatch id 15. Failure can only show as an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(15)] 
        void ClearExternalFileReferences();
    }

    [ComImport, Guid("EDF62464-F853-3B24-8EDA-1CDE9CCE9FD3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCDocSourceFiles
    {
        /// <summary>
        /// Unlike AppendText, this returns a 32-bit int. FileName and FileType are both passed as
        /// in-only BSTRs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] 
        int AppendFile([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string FileType);

        /// <summary>
        /// Text travels as a BSTR. A BSTR carries its own length, so embedded null characters in
        /// the managed string are passed along as well.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] 
        void AppendText([In, MarshalAs(UnmanagedType.BStr)] string Text);

        /// <summary>
        /// Hidden, and its name starts with an underscore. Apart from the missing int result, its
        /// parameters are AppendFile's with an Index added at the end.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        void _InsertFile([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string FileType, [In] int Index);

        /// <summary>
        /// Hidden like _InsertFile. It is AppendText's parameter list with an Index appended.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        void _InsertText([In, MarshalAs(UnmanagedType.BStr)] string Text, [In] int Index);

        /// <summary>
        /// Both positions are passed by value, so the caller's variables keep their values whatever
        /// the collection does.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] 
        void Move([In] int FromIndex, [In] int ToIndex);

        /// <summary>
        /// Removes by position only; this interface declares no removal by file name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)] 
        void Remove([In] int Index);

        /// <summary>
        /// Dispatch id 8, with no arguments and nothing returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(8)] 
        void Clear();
    }

    [ComImport, Guid("5312E479-38C4-3DDA-94DF-4712CE502D6F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscCDocument
    {
        /// <summary>
        /// FileName is a BSTR path. There is no result to test, so a failed load reaches the caller
        /// as an exception from the interop layer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] 
        void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Shaped like Load and taking the same single BSTR. The same file name can therefore be
        /// passed to both.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] 
        void Save([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Declared on the document, whereas ICscCDocPage carries the single-page UnloadImage and
        /// UnloadSourceImage.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)] 
        void UnloadImages();

        /// <summary>
        /// No arguments. The bool comes back as a VARIANT_BOOL converted by the runtime.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)] 
        bool FileTimeModified();

        /// <summary>
        /// Hidden from type library browsers. path and FileType are BSTRs, and PageIndex and
        /// PageOffsetInMulitTIFF are passed by value as ints, in that order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(8)] 
        void ReplaceSourceFile([In, MarshalAs(UnmanagedType.BStr)] string path, [In, MarshalAs(UnmanagedType.BStr)] string FileType, [In] int PageIndex, [In] int PageOffsetInMulitTIFF);
    }

    /// <summary>The settings of the conversion of colour images to black and white (the project's ColorConversion).</summary>
    [ComImport, Guid("D8FDFA04-9586-309B-BE81-513DEDFA1FC3"), CoClass(typeof(CscColorConversionClass))]
    public partial interface CscColorConversion : ICscColorConversion
    {
    }

    [ComImport, Guid("029898F1-2A95-33C4-9D56-706E16FDAB30"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscColorConversionClass : ICscColorConversion, CscColorConversion
    {
        /// <summary>
        /// A read-write property: get and set both go to dispatch id 1. The setter's value is
        /// marked [In], and neither accessor has a managed body, because the runtime makes the COM
        /// call.
        /// </summary>
        [DispId(1)]
        public virtual extern int ContrastSensitivity { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// Set up like ContrastSensitivity but on dispatch id 2. Both properties are int, so they
        /// take the full 32-bit signed range on the managed side.
        /// </summary>
        [DispId(2)]
        public virtual extern int NoiseSensitivity { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    [ComImport, Guid("6B23EF26-7175-31E1-8D0D-F79293DD3DDD"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscColorConversion
    {
    }

    [ComImport, Guid("0CAC2E51-E45B-3EAF-9C4B-BE1413630E64"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscDecryptionToken
    {
        /// <summary>
        /// The token goes over as a BSTR under the parameter name newVal.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] 
        void SetAuthenticationToken([In, MarshalAs(UnmanagedType.BStr)] string newVal);
    }

    [ComImport, Guid("A0B972D5-D0BC-3DB1-9BCD-D27162D36D2E"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscDocumentReview
    {
        /// <summary>
        /// Written with the long attribute names DispIdAttribute and InAttribute, which C# treats
        /// the same as the short forms. ErrorMessage is a BSTR and AllowConfirm a VARIANT_BOOL.
        /// </summary>
        [DispIdAttribute(6)] [MethodImplAttribute(MethodImplOptions.InternalCall)] 
        void MarkDocumentAsFailed([MarshalAs(UnmanagedType.BStr)] [InAttribute()] string ErrorMessage, [InAttribute()] bool AllowConfirm);
    }

    [ComImport, Guid("9B9CFE5E-40B5-3B76-869F-52E9C19B2DE7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscDocumentReviewRuleFailures
    {
        /// <summary>
        /// Takes a string and a bool like MarkDocumentAsFailed, marshaled the same way as a BSTR
        /// and a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] 
        void Add([In, MarshalAs(UnmanagedType.BStr)] string Description, [In] bool ConfirmAllowed);

        /// <summary>
        /// Index is by value, with no base fixed here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] 
        void Remove([In] int Index);

        /// <summary>
        /// Dispatch id 5, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] 
        void Clear();
    }

    [ComImport, Guid("586A048E-B13C-30F4-8861-50CFC1552CF5"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscFieldStatistics
    {
        /// <summary>
        /// Keyed by field name, like most members of this interface, rather than by position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        void Delete([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// SpecialName and the get_ prefix make this the getter of an indexed ItemByName property
        /// for languages that support those. C# sees a plain method, which is why
        /// IndexedPropertyNames supplies an ItemByIndex extension for CscXDocFields.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [DispId(5)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscFieldStatistic get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// The positional counterpart of get_ItemByName. It is also a SpecialName getter, so C#
        /// calls it as a method with an int argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [DispId(6)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscFieldStatistic get_ItemByIndex([In] int Index);

        /// <summary>
        /// Dispatch id 7, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)] 
        void Clear();

        /// <summary>
        /// Forms a pair with GetKeystrokes under the same FieldName. Keystrokes is a 32-bit int, so
        /// values above 2,147,483,647 cannot be passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(8)] 
        void SetKeystrokes([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int Keystrokes);

        /// <summary>
        /// The TimeSpan parameter is an int, not System.TimeSpan. A managed TimeSpan must be
        /// converted to an integer before the call, and this declaration names no unit.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(9)] 
        void SetTimeSpan([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int TimeSpan);

        /// <summary>
        /// Reads the int that SetKeystrokes takes for the same field name. The setter and getter
        /// sit on dispatch ids 8 and 10.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)] 
        int GetKeystrokes([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// The getter for SetTimeSpan's value, returned as a plain int with the same lack of a
        /// declared unit.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)] 
        int GetTimeSpan([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// FullKeyMode is marshaled as a VARIANT_BOOL, where true is sent as -1 and false as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(12)] 
        void SetFullKeyMode([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] bool FullKeyMode);

        /// <summary>
        /// Dispatch id 13, paired with setter 12. The returned VARIANT_BOOL becomes a managed bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(13)] 
        bool GetFullKeyMode([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// First of four set/get pairs of character counters. This one uses ids 14 and 15; the next
        /// pairs use 0x10/0x11 (16/17), 0x12/0x13 (18/19) and 20/0x15 (20/21).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(14)] 
        void SetCorrectConfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int CorrectConfidentChars);

        /// <summary>
        /// Returns the int that SetCorrectConfidentChars takes for the same field name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(15)] 
        int GetCorrectConfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// Dispatch id 0x10, which is 16. Its getter follows on 0x11.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x10)] 
        void SetCorrectUnconfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int CorrectUnconfidentChars);

        /// <summary>
        /// Dispatch id 0x11, that is 17. The result is a 32-bit int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x11)] 
        int GetCorrectUnconfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// Dispatch id 0x12, which is 18. It takes the field name and an int count by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x12)] 
        void SetIncorrectConfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int IncorrectConfidentChars);

        /// <summary>
        /// Dispatch id 0x13, that is 19. It reads what SetIncorrectConfidentChars takes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x13)] 
        int GetIncorrectConfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// The dispatch id is written in decimal here (20), while its getter's 0x15 is 21.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(20)] 
        void SetIncorrectUnconfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int IncorrectUnconfidentChars);

        /// <summary>
        /// Closes the four counter pairs. Each pair uses the same FieldName key, so all four
        /// counters of one field are reached through one name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x15)] 
        int GetIncorrectUnconfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// Dispatch id 0x16, that is 22. newVal is a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x16)] 
        void SetUserChanged([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] bool newVal);

        /// <summary>
        /// Dispatch id 0x17, that is 23, paired with SetUserChanged under the same field name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x17)] 
        bool GetUserChanged([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// Keyed by a table cell wrapper instead of a field name, so table cells take their own
        /// flag. 0x18 is dispatch id 24.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x18)] 
        void SetCellUserChanged([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCell XDocTableCell, [In] bool newVal);

        /// <summary>
        /// Dispatch id 0x19, that is 25. The cell is passed as an interface pointer, so the caller
        /// passes the wrapper it holds.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0x19)] 
        bool GetCellUserChanged([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCell XDocTableCell);
    }

    [ComImport, Guid("AD28F4FF-4720-39DC-8CBC-227863886401"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscImage
    {
    }

    [ComImport, Guid("4C88D416-5F7C-3516-BD18-ACAE871F568B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLocatorAlternativesFinder
    {
        /// <summary>
        /// The four ints name a rectangle as Left, Top, Width and Height rather than two corners: a
        /// box from (100, 50) to (300, 90) goes in as 100, 50, 200, 40. PageIndex and the document
        /// follow, all passed by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        void Locate(int Left, int Top, int Width, int Height, int PageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocument document);

        /// <summary>
        /// Its attributes are listed in a different order from its neighbours', which has no
        /// effect. The result is wrapped as the coclass interface CscLocatorAlternative.
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscLocatorAlternative GetAlternative(int Index);
    }

    [ComImport, Guid("64C9840E-3D25-30CA-ACF0-587C220CD3FB"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscResult
    {
    }

    [ComImport, Guid("C721764F-1FCA-3CF2-8007-DE087E07ADB7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscUsrStatistic
    {
        /// <summary>
        /// newVal is a CscXDocModuleStatistic enum value, passed as its underlying integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)] 
        void Reset([In] CscXDocModuleStatistic newVal);
    }

    [ComImport, Guid("DA61DE10-7EAB-39BA-A9E0-4C2BF365FD22"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscUsrStatistics
    {
        /// <summary>
        /// An ordinary method named Item on dispatch id 2, not the default member 0. Late-bound
        /// callers must therefore name Item explicitly.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)] [DispId(2)] [MethodImpl(MethodImplOptions.InternalCall)] 
        CscUsrStatistic Item([In] int Index);

        /// <summary>
        /// Takes the same CscUsrStatistic type that Item returns, so a statistic read from one
        /// collection can be added to another.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        void Add([MarshalAs(UnmanagedType.Interface)][In] CscUsrStatistic pVal);

        /// <summary>
        /// Takes the index first and the statistic second. Both are in-only, so a wrapper passed
        /// here is not replaced on return.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Update([In]int Index, [MarshalAs(UnmanagedType.Interface)][In] CscUsrStatistic pVal);
    }

    [ComImport, Guid("AA58AF8D-4672-3B1C-A4F1-894EEEA580D3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocAnchorZones
    {
        /// <summary>
        /// Attributes come in a different order here, with the same meaning. The zone is passed as
        /// its interface pointer.
        /// </summary>
        [DispId(1)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Append([In] [MarshalAs(UnmanagedType.Interface)] CscXDocAnchorZone pAnchorZone);

        /// <summary>
        /// Removes by position, while lookup below is by name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        void Remove([In] int Index);

        /// <summary>
        /// Name is ref but marked [In], so the marshaler copies it in only and the callee's changes
        /// are not copied back. C# still needs ref and a variable, not a literal. Unlike the fields
        /// getter, it carries no SpecialName.
        /// </summary>
        [DispId(4)] [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall)] 
        CscXDocAnchorZone get_ItemByName([MarshalAs(UnmanagedType.BStr)] [In] ref string Name);

        /// <summary>
        /// Takes Name by value, unlike get_ItemByName above. A literal string can therefore be
        /// passed here.
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall)] 
        bool get_Exists([MarshalAs(UnmanagedType.BStr)] [In] string Name);
    }

    [ComImport, Guid("286E6AA9-0EFB-3056-A1C8-B84FB12606B4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocAnnotations
    {
        /// <summary>
        /// Named Add here, where most collections in this file use Append.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] 
        void Add([MarshalAs(UnmanagedType.Interface)][In] CscXDocAnnotation pAnnotation);

        /// <summary>
        /// Dispatch id 3, index passed by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        void Remove([In] int Index);

        /// <summary>
        /// Dispatch id 4, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] 
        void Clear();
    }

    [ComImport, Guid("79E56376-AA06-398A-BF5A-7C5D8BA9545B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocBarcodes
    {
        /// <summary>
        /// The barcode goes in as an interface pointer, in-only.
        /// </summary>
        [DispId(1)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Append([MarshalAs(UnmanagedType.Interface)][In] CscXDocBarcode pBarcode);

        /// <summary>
        /// Removes by position, as an int passed by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        void Remove([In] int Index);

        /// <summary>
        /// The barcode comes first and the index second, as in ICscCDocPages.Insert.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Insert([In] [MarshalAs(UnmanagedType.Interface)] CscXDocBarcode pBarcode, [In] int Index);
    }

    [ComImport, Guid("178B984C-8EBE-357E-A719-A3898C2CA79C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocBlocks
    {
        /// <summary>
        /// Dispatch id 1, like most Append members in this file.
        /// </summary>
        [DispId(1)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Append([MarshalAs(UnmanagedType.Interface)][In] CscXDocBlock pBlock);

        /// <summary>
        /// Dispatch id 3, index by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        void Remove([In] int Index);

        /// <summary>
        /// Block first, index second, on dispatch id 4.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Insert([MarshalAs(UnmanagedType.Interface)][In] CscXDocBlock pBlock, [In] int Index);
    }

    [ComImport, Guid("96EBAAE1-0EE1-3FBC-8A35-235F0C1E9247"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocBoundingBoxes
    {
        /// <summary>
        /// Keyed by page index, not by position in the collection. Callers can test a page with
        /// ContainsPage first.
        /// </summary>
        [DispId(2)] [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscXDocBoundingBox get_ItemByPage([In] int PageIndex);

        /// <summary>
        /// A VARIANT_BOOL result for one page index, converted to a managed bool.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] 
        bool ContainsPage([In] int PageIndex);

        /// <summary>
        /// Takes the box alone with no page argument, while get_ItemByPage and RemovePage are keyed
        /// by page index.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Add([In][MarshalAs(UnmanagedType.Interface)] CscXDocBoundingBox pVal);

        /// <summary>
        /// Removes by page index, the same key that get_ItemByPage uses.
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void RemovePage([In] int PageIndex);

        /// <summary>
        /// Dispatch id 6, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)] 
        void Clear();
    }

    [ComImport, Guid("59F945FB-A5CD-3C61-8C7E-73CFD64F3815"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocBoxes
    {
        /// <summary>
        /// The parameter of this boxes collection is named pWord, while Insert below calls its box
        /// pBox; both take CscXDocBox.
        /// </summary>
        [DispId(1)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Append([In][MarshalAs(UnmanagedType.Interface)] CscXDocBox pWord);

        /// <summary>
        /// Index passed by value on dispatch id 3.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Remove([In] int Index);

        /// <summary>
        /// Dispatch id 4, with no arguments.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Clear();

        /// <summary>
        /// Box first and index second, on dispatch id 5.
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Insert([In] [MarshalAs(UnmanagedType.Interface)] CscXDocBox pBox, [In] int Index);
    }

    [ComImport, Guid("D66F9A1A-3708-3F30-9AD2-2AF267C47181"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocChar
    {
        /// <summary>
        /// Dispatch id 10, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)] 
        void ClearAlternatives();

        /// <summary>
        /// An alternative is itself a CscXDocChar, so a char wrapper from any chars collection fits
        /// here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)] 
        void AppendAlternative([In][MarshalAs(UnmanagedType.Interface)] CscXDocChar pChar);
    }

    [ComImport, Guid("3247228B-29C7-322C-9622-58CC64837AB6"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocChars
    {
        /// <summary>
        /// Dispatch id 2, the character passed as an interface pointer.
        /// </summary>
        [DispId(2)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Append([In][MarshalAs(UnmanagedType.Interface)] CscXDocChar pChar);

        /// <summary>
        /// Index first and character second, the reverse of Insert on pages, barcodes, blocks and
        /// boxes.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Insert([In] int Index, [In][MarshalAs(UnmanagedType.Interface)] CscXDocChar pChar);

        /// <summary>
        /// Dispatch id 4, index by value.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Remove([In] int Index);

        /// <summary>
        /// Hidden. xmlText goes in as an in-only BSTR.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] 
        void ParseXml([In][MarshalAs(UnmanagedType.BStr)] string xmlText);

        /// <summary>
        /// Returns a BSTR that the runtime copies into a managed string and frees.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(19)] [return: MarshalAs(UnmanagedType.BStr)] 
        string SaveToString();

        /// <summary>
        /// xmlText is ref but [In]: it is copied in only, and C# callers must pass a variable.
        /// </summary>
        [DispId(20)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void LoadFromString([In][MarshalAs(UnmanagedType.BStr)] ref string xmlText);
    }

    [ComImport, Guid("EA5FC80C-EF01-3950-B5A3-79FA99C57463"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocField
    {
        /// <summary>
        /// Index and pField are passed by value without [In] attributes. The field is typed as
        /// CscXDocField, not as an alternative.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(16)] 
        void InitFromAlternative(int Index, [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

        /// <summary>
        /// Dispatch id 23, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(23)] 
        void Clear();

        /// <summary>
        /// Hidden. It takes another CscXDocField as an in-only interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(32)] 
        void InitFromField([In] [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

        /// <summary>
        /// Hidden. It takes a CscXDocSubField, the same type that CopyTo below takes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(33)] 
        void InitFromSubField([In] [MarshalAs(UnmanagedType.Interface)] CscXDocSubField pSubField);

        /// <summary>
        /// Dispatch id 46, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(46)] 
        void InitLineItemTemplate();

        /// <summary>
        /// Takes a CscXDocSubField, the type InitFromSubField also takes, under dispatch id 57.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(57)] 
        void CopyTo([In] [MarshalAs(UnmanagedType.Interface)] CscXDocSubField pCscXDocSubField);
    }

    [ComImport, Guid("0184B6CB-068E-3B73-8E2B-F2037091CD47"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocFieldAlternatives
    {
        /// <summary>
        /// No arguments. The result is wrapped as the coclass interface CscXDocFieldAlternative.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        CscXDocFieldAlternative Create();

        /// <summary>
        /// Index passed by value on dispatch id 4.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] 
        void Remove([In] int Index);

        /// <summary>
        /// Shaped exactly like Create, with no arguments and an alternative returned, but on
        /// dispatch id 5.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscXDocFieldAlternative AddNew();
    }

    [ComImport, Guid("D6896214-EB5A-369D-88E0-280464CF1F53"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocFieldChangeTracker
    {
        /// <summary>
        /// Dispatch id 4, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] 
        void Clear();

        /// <summary>
        /// Takes the tracking settings and a CscXDocFields collection, the type the ItemByIndex
        /// extension in IndexedPropertyNames serves.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] 
        void Start([In][MarshalAs(UnmanagedType.Interface)] CscXDocFieldTrackingSettings pXDocFieldTrackingSettings, [In][MarshalAs(UnmanagedType.Interface)] CscXDocFields pXDocFields);

        /// <summary>
        /// Dispatch id 6, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)] 
        void Stop();

        /// <summary>
        /// flag is sent as a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)] 
        void Activate([In]bool flag);

        /// <summary>
        /// Takes the same two arguments as Start, in the same order, so one settings object and one
        /// fields collection can be passed to both.
        /// </summary>
        [DispId(9)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void CaptureSnapshot([In][MarshalAs(UnmanagedType.Interface)] CscXDocFieldTrackingSettings pXDocFieldTrackingSettings, [In][MarshalAs(UnmanagedType.Interface)] CscXDocFields pXDocFields);
    }

    [ComImport, Guid("C1FAF4FC-C59E-3C5B-AD10-25FB9ACE620A"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocFieldStateLogs
    {
        /// <summary>
        /// Dispatch id 3. pNewInfo is a state-log wrapper passed in.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        void Add([In] [MarshalAs(UnmanagedType.Interface)] CscXDocFieldStateLog pNewInfo);

        /// <summary>
        /// Dispatch id 4, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] 
        void Clear();
    }

    [ComImport, Guid("F3625BB7-3AEB-3B84-9A8F-6FF74D294CED"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocFields
    {
        /// <summary>
        /// A SpecialName getter looked up by name. C# calls it as a method, and
        /// IndexedPropertyNames gives the positional getter a property-style name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [DispId(3)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscXDocField get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Takes a name and returns the new field's wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscXDocField Create([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Removal is by position, while lookup and creation are by name. Removing a named field
        /// therefore needs its index first.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] 
        void Remove([In] int Index);

        /// <summary>
        /// A SpecialName getter. Name is passed by value, so literals can be used.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [DispId(6)] 
        bool get_Exists([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Dispatch id 7, no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)] 
        void Clear();

        /// <summary>
        /// OldIndex and NewIndex are passed by value on dispatch id 8.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(8)] 
        void Move([In] int OldIndex, [In] int NewIndex);

        /// <summary>
        /// Hidden. The XML goes in as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        void ReloadFromXmlString([In] [MarshalAs(UnmanagedType.BStr)] string xml);
    }

    [ComImport, Guid("1A014FE2-486A-3695-BD86-8E1BA49AA8E5"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocImage
    {
    }

    [ComImport, Guid("D6CD114C-3C38-3939-845C-4E34C83CF913"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocImages
    {
        /// <summary>
        /// Takes the coclass interface CscXDocImage, which CscXDocImageClass implements directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] 
        void Append([In] [MarshalAs(UnmanagedType.Interface)] CscXDocImage pImage);

        /// <summary>
        /// Index by value on dispatch id 3.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] 
        void Remove([In] int Index);
    }

    [ComImport, Guid("A8519C77-44B6-38A7-9E83-29C24CDD266B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocTableHeaderCells
    {
    }

    [ComImport, Guid("82D028E6-5461-318C-82AE-0B8A97761CA1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocTableHeaderLine
    {
    }

    [ComImport, Guid("2F5A0B01-F0B7-30FF-913F-73FBE0E4A9FA"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocTableHeaderLines
    {
    }

    [ComImport, Guid("38826DA9-BD14-33A8-8945-565603B16D92"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocTableRows
    {
        /// <summary>
        /// Takes no argument and returns the new row, unlike the Append members that receive an
        /// object from the caller.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscXDocTableRow Append();

        /// <summary>
        /// Dispatch id 4, no arguments.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Clear();

        /// <summary>
        /// [In()] with empty parentheses is the same attribute as [In].
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Remove([In()] int Index);

        /// <summary>
        /// FromIndex and ToIndex are passed by value.
        /// </summary>
        [DispId(6)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Move([In()] int FromIndex, [In()] int ToIndex);

        /// <summary>
        /// Index1 and Index2 are passed by value. The call returns nothing, so callers must read
        /// the rows again to see the result.
        /// </summary>
        [DispId(7)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Swap([In()] int Index1, [In()] int Index2);

        /// <summary>
        /// Takes only a position and returns the row wrapper it creates, like Append.
        /// </summary>
        [DispId(8)] [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscXDocTableRow Insert([In()] int Index);
    }

    [ComImport, Guid("673B3569-011A-35EC-A412-BB3F95B95E14"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocTables
    {
        /// <summary>
        /// The only member declared on the tables interface. Index is passed by value.
        /// </summary>
        [DispId(2)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Remove([In()] int Index);
    }

    [ComImport, Guid("1F86D299-2D68-3BEB-ACA5-1DEE3966CD5B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocTextLines
    {
        /// <summary>
        /// The line goes in as an interface pointer on dispatch id 1.
        /// </summary>
        [DispId(1)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Append([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTextLine pLine);

        /// <summary>
        /// Dispatch id 3, index by value.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Remove([In()] int Index);

        /// <summary>
        /// Line first and index second, like the word and block collections.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Insert([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTextLine pLine, [In()] int Index);
    }

    [ComImport, Guid("076B7180-5E92-3EB6-A29E-042697BBB9F2"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocThemes
    {
        /// <summary>
        /// Dispatch id 2. The theme is passed in.
        /// </summary>
        [DispId(2)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Append([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTheme pXDocTheme);

        /// <summary>
        /// Index first and theme second, like ICscXDocChars.Insert.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Insert([In()] int Index, [In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTheme pXDocTheme);

        /// <summary>
        /// Dispatch id 4, index by value.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Remove([In()] int Index);
    }

    [ComImport, Guid("0DA5CEE2-C465-31C1-85CF-2574550A9C1C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocValidationItem
    {
    }

    [ComImport, Guid("57957466-7AC9-3F4B-8EE5-ADECDC8F5DE1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocValidationItems
    {
        /// <summary>
        /// Returns the interface type ICscXDocValidationItem, not a coclass interface.
        /// </summary>
        [DispId(2)] [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscXDocValidationItem get_ItemByIndex([In()] int Index);

        /// <summary>
        /// A name-keyed SpecialName getter returning the same item type.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscXDocValidationItem get_ItemByName([In()] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Takes the item first and its name second. Both are in-only.
        /// </summary>
        [DispId(5)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Add([In()] [MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pNewItem, [In()] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Dispatch id 6, no arguments.
        /// </summary>
        [DispId(6)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Clear();
    }

    [ComImport, Guid("7BF4B607-CCF1-3161-A65E-DC9DD6BC1B6F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocVerificationItem
    {
    }

    [ComImport, Guid("EADF62C8-02C3-39E6-A55C-160EFE3AC254"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocVerificationItems
    {
        /// <summary>
        /// Carries no [In] attribute, unlike the validation items, but a by-value int is in-only
        /// anyway. The coclass interface CscVerificationItems derives from this interface.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] 
        ICscXDocVerificationItem get_ItemByIndex(int Index);

        /// <summary>
        /// Name is a BSTR passed by value.
        /// </summary>
        [DispId(3)] [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall)] 
        ICscXDocVerificationItem get_ItemByName([MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Item then name, the same order as ICscXDocValidationItems.Add.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] 
        void Add([MarshalAs(UnmanagedType.Interface)] ICscXDocVerificationItem pNewItem, [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Dispatch id 6, like the validation items' Clear.
        /// </summary>
        [DispId(6)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Clear();
    }

    [ComImport, Guid("66D1930F-E569-3F98-8014-D20D3D1AAE71"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocWords
    {
        /// <summary>
        /// Dispatch id 1, the word passed as an interface pointer.
        /// </summary>
        [DispId(1)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Append([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord);

        /// <summary>
        /// Dispatch id 3, index by value.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Remove([In()] int Index);

        /// <summary>
        /// Word first and index second.
        /// </summary>
        [DispId(4)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Insert([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord, [In()] int Index);

        /// <summary>
        /// WebOutput is marshaled as a VARIANT. [Optional] lets callers leave it out, and the
        /// result is a BSTR.
        /// </summary>
        [DispId(6)] [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] 
        string SaveAsXmlString([In()] [MarshalAs(UnmanagedType.Struct)] [Optional()] object WebOutput);
    }

    [ComImport, Guid("1DC4198A-B318-34B8-B525-EFEEB510DF3C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocZones
    {
        /// <summary>
        /// Dispatch id 1, the zone passed in.
        /// </summary>
        [DispId(1)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Append([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocZone pZone);

        /// <summary>
        /// Dispatch id 3, index by value.
        /// </summary>
        [DispId(3)] [MethodImpl(MethodImplOptions.InternalCall)] 
        void Remove([In()] int Index);
    }

    [ComImport, Guid("AF696616-E40F-38AB-9D80-378ECB2E7AA1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXFolderFieldStatistic
    {
    }

    [ComImport, Guid("D8275731-5B21-3243-927E-686D475A705E"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXFolderFieldStatistics
    {
    }

    [ComImport, Guid("ADAD269E-5DBD-3435-A685-DFB7DE9C40BF"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXFolderFields
    {
    }

    [ComImport, Guid("2A372B22-52C2-3080-931D-394701483DB9"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXFolders
    {
    }

    [ComImport, Guid("72694A8A-C8FD-356A-ACF5-0A3493CABBDA"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXValues
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), ComEventInterface(typeof(_ICscXDocumentEvents), typeof(_ICscXDocumentEvents_EventProvider)), Guid("89281C9E-FF74-32D6-9C26-F8648B4BD6BB")]
    public partial interface _ICscXDocumentEvents_Event
    {
        /// <summary>
        /// ComVisible(false) keeps this interface out of COM, so event order here sets no vtable
        /// slot. Adding or removing a handler is routed by the runtime to the provider type named
        /// in ComEventInterface.
        /// </summary>
        event _ICscXDocumentEvents_FieldTextChangedEventHandler FieldTextChanged;
        /// <summary>
        /// Each event has its own delegate type, so a lambda must match that delegate's signature
        /// exactly.
        /// </summary>
        event _ICscXDocumentEvents_FieldStateChangedEventHandler FieldStateChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_TableCellTextChangedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_TableCellTextChangedEventHandler TableCellTextChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_TableCellStateChangedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_TableCellStateChangedEventHandler TableCellStateChanged;
        /// <summary>
        /// The first of several table row events. Each has its own handler delegate.
        /// </summary>
        event _ICscXDocumentEvents_TableRowAddedEventHandler TableRowAdded;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_TableRowDeletedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_TableRowDeletedEventHandler TableRowDeleted;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_TableRowsClearedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_TableRowsClearedEventHandler TableRowsCleared;
        /// <summary>
        /// Subscribed and unsubscribed through the same provider as every event here.
        /// </summary>
        event _ICscXDocumentEvents_DocumentStateChangedEventHandler DocumentStateChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_DocumentSavedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_DocumentSavedEventHandler DocumentSaved;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_PageStructureChangedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_PageStructureChangedEventHandler PageStructureChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_TableRowMovedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_TableRowMovedEventHandler TableRowMoved;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_TableRowsSwappedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_TableRowsSwappedEventHandler TableRowsSwapped;
        /// <summary>
        /// Its handler delegate carries the full event name.
        /// </summary>
        event _ICscXDocumentEvents_DocumentNextValidationInstanceChangedEventHandler DocumentNextValidationInstanceChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_FieldVerifiedChangedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_FieldVerifiedChangedEventHandler FieldVerifiedChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_DocumentVerifiedChangedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_DocumentVerifiedChangedEventHandler DocumentVerifiedChanged;
        /// <summary>
        /// A separate event from FieldTextChanged and FieldStateChanged, with its own delegate.
        /// </summary>
        event _ICscXDocumentEvents_FieldChangedEventHandler FieldChanged;
        /// <summary>
        /// A separate event from TableCellTextChanged and TableCellStateChanged.
        /// </summary>
        event _ICscXDocumentEvents_TableCellChangedEventHandler TableCellChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_DocumentClassChangedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_DocumentClassChangedEventHandler DocumentClassChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_PageRotationChangedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_PageRotationChangedEventHandler PageRotationChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_DocumentModifiedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_DocumentModifiedEventHandler DocumentModified;
        /// <summary>
        /// Its handler delegate carries the full event name.
        /// </summary>
        event _ICscXDocumentEvents_ForceClassificationOnlineLearningChangedEventHandler ForceClassificationOnlineLearningChanged;
        /// <summary>
        /// Handler type _ICscXDocumentEvents_FieldAddedEventHandler.
        /// </summary>
        event _ICscXDocumentEvents_FieldAddedEventHandler FieldAdded;
        /// <summary>
        /// ICscDecryptionToken in this file is the wrapper whose SetAuthenticationToken takes a
        /// token string.
        /// </summary>
        event _ICscXDocumentEvents_OnLoadAcquireDecryptionTokenEventHandler OnLoadAcquireDecryptionToken;
        /// <summary>
        /// The save-side counterpart of OnLoadAcquireDecryptionToken, with its own delegate.
        /// </summary>
        event _ICscXDocumentEvents_OnSaveAcquireDecryptionTokenEventHandler OnSaveAcquireDecryptionToken;
        /// <summary>
        /// The last event of the interface. Subscribing works as for the others, through the
        /// ComEventInterface provider.
        /// </summary>
        event _ICscXDocumentEvents_DocumentValidateExecutedEventHandler DocumentValidateExecuted;
    }
}
