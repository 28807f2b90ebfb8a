// Members that callers in the suite use on this type library's types and that no file of the first commit holds
// (the wrapper files hold few of the properties): written from the calls, with the types that the calls give
// (object where they give none). Each sits on the interface that the caller's expression has, and each
// coclass ...Class that implements that interface implements it. DispIds that no file gives follow the highest
// one of the type.
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public partial interface ICscAmountFormatter
    {
        [DispId(1)]
        void AddCurrency([In, MarshalAs(UnmanagedType.BStr)] string Arg1);

        [DispId(2)]
        object Allow3DecimalPlaces { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(3)]
        object AllowEmptyField { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(4)]
        object AllowNegativeAmounts { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(5)]
        CscAmountFormatType AmountFormat { get; [param: In] set; }

        [DispId(6)]
        void ClearCurrencies();

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Currency([In] int Index);

        [DispId(8)]
        int CurrencyCount { get; }

        [DispId(9)]
        bool FormatFieldText([In, MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        [DispId(10)]
        object NumberDecimalPlaces { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(11)]
        object RequireDecimalPoint { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(12)]
        string TypeName { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscAmountFormatterClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void AddCurrency([In, MarshalAs(UnmanagedType.BStr)] string Arg1);

        [DispId(2)]
        public virtual extern object Allow3DecimalPlaces { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(3)]
        public virtual extern object AllowEmptyField { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(4)]
        public virtual extern object AllowNegativeAmounts { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(5)]
        public virtual extern CscAmountFormatType AmountFormat { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ClearCurrencies();

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object Currency([In] int Index);

        [DispId(8)]
        public virtual extern int CurrencyCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool FormatFieldText([In, MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        [DispId(10)]
        public virtual extern object NumberDecimalPlaces { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(11)]
        public virtual extern object RequireDecimalPoint { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(12)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscAssociativeSearchDatabase
    {
        [DispId(1)]
        string AssetFilename { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        object AutomaticUpdate { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(3)]
        int ColumnCount { get; }

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ColumnName([In] int Index);

        [DispId(5)]
        bool FirstLineContainsCaptions { get; [param: In] set; }

        [DispId(6)]
        string IdColumnName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7)]
        void ImportColumnNames();

        [DispId(8)]
        string ImportFilename { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        bool ImportFromAsset { get; }

        [DispId(10)]
        CscAssociativeSearchDatabaseImportType ImportType { get; }

        [DispId(11)]
        object SettingsFileIsAvailable { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(12)]
        bool ColumnIsSearchField([In] int Index);

        [DispId(40)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SearchText([In, MarshalAs(UnmanagedType.BStr)] string Text, [In] int MaxResults);

        [DispId(12)]
        void set_ColumnIsSearchField([In] int Index, [In] bool pVal);

        [DispId(13)]
        bool ColumnIsFilterField([In] int Index);

        [DispId(13)]
        void set_ColumnIsFilterField([In] int Index, [In] bool pVal);

        [DispId(14)]
        string OriginalDatabaseName { get; }

        [DispId(15)]
        string ConnectionName { get; }

        [DispId(16)]
        void Clear();

        [DispId(17)]
        void GeneratePool();
    }

    public partial class CscAssociativeSearchDatabaseClass
    {
        [DispId(1)]
        public virtual extern string AssetFilename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern object AutomaticUpdate { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(3)]
        public virtual extern int ColumnCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ColumnName([In] int Index);

        [DispId(5)]
        public virtual extern bool FirstLineContainsCaptions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(6)]
        public virtual extern string IdColumnName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ImportColumnNames();

        [DispId(8)]
        public virtual extern string ImportFilename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        public virtual extern bool ImportFromAsset { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(10)]
        public virtual extern CscAssociativeSearchDatabaseImportType ImportType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(11)]
        public virtual extern object SettingsFileIsAvailable { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ColumnIsSearchField([In] int Index);

        [DispId(40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object SearchText([In, MarshalAs(UnmanagedType.BStr)] string Text, [In] int MaxResults);

        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void set_ColumnIsSearchField([In] int Index, [In] bool pVal);

        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ColumnIsFilterField([In] int Index);

        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void set_ColumnIsFilterField([In] int Index, [In] bool pVal);

        [DispId(14)]
        public virtual extern string OriginalDatabaseName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(15)]
        public virtual extern string ConnectionName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [DispId(17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void GeneratePool();
    }

    public partial interface ICscClass
    {
        [DispId(1101)]
        string GUID { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(1100)]
        CscFieldGroups FieldGroups { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(63)]
        [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
        string[] AllLocatorsBeforeIndex([In] int Index);

        [DispId(64)]
        int ClassID { get; }

        [DispId(65)]
        int CorrespondingFirstPageClassId { get; [param: In] set; }

        [DispId(66)]
        string DefaultTrainingFolder { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(67)]
        [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
        string[] DependentLocators([In, MarshalAs(UnmanagedType.Interface)] CscLocatorDef CscLocatorDef);

        [DispId(68)]
        CscDocSeparationType DocSeparationType { get; [param: In] set; }

        [DispId(69)]
        CscDocStructureRules DocStructureRules { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(70)]
        string FieldUsedAsGroupValue { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(71)]
        bool FieldUsedAsGroupValueIsInherited { get; }

        [DispId(72)]
        CscFieldDefs Fields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(73)]
        int FixPageCount { get; [param: In] set; }

        [DispId(74)]
        object HasFieldsToCorrect { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(75)]
        bool HasScriptCode { get; }

        [DispId(76)]
        bool IsDocSampleSetModified { get; [param: In] set; }

        [DispId(34)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationForm LocalValidationForm([In, MarshalAs(UnmanagedType.Struct)] object InstanceID = null);

        [DispId(77)]
        CscLocatorDefs Locators { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(78)]
        double MinClsConfidenceContent { get; [param: In] set; }

        [DispId(79)]
        double MinClsConfidenceLayout { get; [param: In] set; }

        [DispId(80)]
        double MinClsConfidenceTDS { get; [param: In] set; }

        [DispId(81)]
        double MinSubClsConfidence { get; [param: In] set; }

        [DispId(82)]
        double MinSubClsDistance { get; [param: In] set; }

        [DispId(83)]
        bool MonitorForClassificationOnlineLearning { get; }

        [DispId(84)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(85)]
        int PageRecogProfileId { get; [param: In] set; }

        [DispId(86)]
        object PageSequences { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(87)]
        CscClass ParentClass { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(89)]
        int RedirectionClassId { get; [param: In] set; }

        [DispId(90)]
        int RequiredSubtreeClsID { get; [param: In] set; }

        [DispId(91)]
        CscSampleSet SampleSet { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(92)]
        string ScriptCode { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(93)]
        bool ShowInKeyingModules { get; [param: In] set; }

        [DispId(94)]
        CscClasses SubClasses { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(95)]
        bool TrainForContentClassification { get; }

        [DispId(96)]
        bool TrainForLayoutClassification { get; }

        [DispId(97)]
        CscTrainset TrainSet { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(98)]
        string[] TrainableLocatorNameInfoToFieldNameMappings { get; }

        [DispId(99)]
        bool UseProjectThresholdsOnly { get; [param: In] set; }

        [DispId(100)]
        bool UseSubClassification { get; [param: In] set; }

        [DispId(101)]
        bool ValidClassificationResult { get; [param: In] set; }

        [DispId(102)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationForm ValidationForm([In, MarshalAs(UnmanagedType.Struct)] object InstanceID = null);

        [DispId(103)]
        CscValidationRules ValidationRules { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(104)]
        CscVerificationForm VerificationForm { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscClassClass
    {
        [DispId(1101)]
        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(1100)]
        public virtual extern CscFieldGroups FieldGroups { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(63), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
        public virtual extern string[] AllLocatorsBeforeIndex([In] int Index);

        [DispId(64)]
        public virtual extern int ClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(65)]
        public virtual extern int CorrespondingFirstPageClassId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(66)]
        public virtual extern string DefaultTrainingFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(67), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
        public virtual extern string[] DependentLocators([In, MarshalAs(UnmanagedType.Interface)] CscLocatorDef CscLocatorDef);

        [DispId(68)]
        public virtual extern CscDocSeparationType DocSeparationType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(69)]
        public virtual extern CscDocStructureRules DocStructureRules { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(70)]
        public virtual extern string FieldUsedAsGroupValue { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(71)]
        public virtual extern bool FieldUsedAsGroupValueIsInherited { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(72)]
        public virtual extern CscFieldDefs Fields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(73)]
        public virtual extern int FixPageCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(74)]
        public virtual extern object HasFieldsToCorrect { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(75)]
        public virtual extern bool HasScriptCode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(76)]
        public virtual extern bool IsDocSampleSetModified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(34), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationForm LocalValidationForm([In, MarshalAs(UnmanagedType.Struct)] object InstanceID = null);

        [DispId(77)]
        public virtual extern CscLocatorDefs Locators { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(78)]
        public virtual extern double MinClsConfidenceContent { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(79)]
        public virtual extern double MinClsConfidenceLayout { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(80)]
        public virtual extern double MinClsConfidenceTDS { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(81)]
        public virtual extern double MinSubClsConfidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(82)]
        public virtual extern double MinSubClsDistance { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(83)]
        public virtual extern bool MonitorForClassificationOnlineLearning { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(84)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(85)]
        public virtual extern int PageRecogProfileId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(86)]
        public virtual extern object PageSequences { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(87)]
        public virtual extern CscClass ParentClass { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(89)]
        public virtual extern int RedirectionClassId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(90)]
        public virtual extern int RequiredSubtreeClsID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(91)]
        public virtual extern CscSampleSet SampleSet { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(92)]
        public virtual extern string ScriptCode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(93)]
        public virtual extern bool ShowInKeyingModules { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(94)]
        public virtual extern CscClasses SubClasses { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(95)]
        public virtual extern bool TrainForContentClassification { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(96)]
        public virtual extern bool TrainForLayoutClassification { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(97)]
        public virtual extern CscTrainset TrainSet { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(98)]
        public virtual extern string[] TrainableLocatorNameInfoToFieldNameMappings { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(99)]
        public virtual extern bool UseProjectThresholdsOnly { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(100)]
        public virtual extern bool UseSubClassification { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(101)]
        public virtual extern bool ValidClassificationResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(102), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationForm ValidationForm([In, MarshalAs(UnmanagedType.Struct)] object InstanceID = null);

        [DispId(103)]
        public virtual extern CscValidationRules ValidationRules { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(104)]
        public virtual extern CscVerificationForm VerificationForm { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscClassFolderRule
    {
        [DispId(1)]
        string ClassName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        CscComparative Comparative { get; [param: In] set; }

        [DispId(3)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        string FixedDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(5)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(6)]
        decimal NumberOfDocuments { get; [param: In] set; }
    }

    public partial class CscClassFolderRuleClass
    {
        [DispId(1)]
        public virtual extern string ClassName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        public virtual extern CscComparative Comparative { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern string Description { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        public virtual extern string FixedDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(5)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(6)]
        public virtual extern decimal NumberOfDocuments { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscClasses
    {
        [DispId(10)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscClass ItemByIndex([In] int Index);

        [DispId(0)]
        CscClass this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscClassesClass
    {
        [DispId(10)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscClass ItemByIndex([In] int Index);

        [DispId(0)]
        public virtual extern CscClass this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscClassificationOnlineLearning
    {
        [DispId(10)]
        bool Enabled { get; [param: In] set; }

        [DispId(11)]
        int Generation { get; }

        [DispId(12)]
        string GenerationPath { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(13)]
        int MaxDocCount { get; [param: In] set; }

        [DispId(14)]
        int MinNumberCollectedDocs { get; [param: In] set; }

        [DispId(15)]
        bool UseDynamicClassifiersInServer { get; [param: In] set; }
    }

    public partial class CscClassificationOnlineLearningClass
    {
        [DispId(10)]
        public virtual extern bool Enabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(11)]
        public virtual extern int Generation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(12)]
        public virtual extern string GenerationPath { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(13)]
        public virtual extern int MaxDocCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(14)]
        public virtual extern int MinNumberCollectedDocs { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(15)]
        public virtual extern bool UseDynamicClassifiersInServer { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscCollection
    {
        [DispId(1)]
        int Add([In, MarshalAs(UnmanagedType.Struct)] object Field, [In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(2)]
        int Count { get; }

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ItemByIndex([In] int Index);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ItemName([In] int CurrentDisplayZone);

        [DispId(5)]
        void MoveItem([In] int FromIndex, [In] int ToIndex);

        [DispId(6)]
        void Remove([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        [DispId(7)]
        bool ItemNameExists([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        [DispId(8)]
        void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
    }

    public partial class CscCollectionClass
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int Add([In, MarshalAs(UnmanagedType.Struct)] object Field, [In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(2)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ItemByIndex([In] int Index);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ItemName([In] int CurrentDisplayZone);

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void MoveItem([In] int FromIndex, [In] int ToIndex);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Remove([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ItemNameExists([In, MarshalAs(UnmanagedType.BStr)] string FieldName);

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
    }

    public partial interface ICscConnection
    {
        [DispId(1000)]
        string ConnectionString { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1001)]
        object ConnectionString1 { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1002)]
        CscSQLCNType ConnectionType { get; [param: In] set; }

        [DispId(1003)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        CscInitializationState State { get; [param: In] set; }
    }

    public partial class CscConnectionClass
    {
        [DispId(1000)]
        public virtual extern string ConnectionString { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1001)]
        public virtual extern object ConnectionString1 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1002)]
        public virtual extern CscSQLCNType ConnectionType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1003)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        public virtual extern CscInitializationState State { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscConnections
    {
        [DispId(0)]
        CscConnection this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscConnection Conn);

        [DispId(2)]
        int Count { get; }

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscConnection ItemByIndex([In] int Index);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscConnection ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(5)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(6)]
        void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(7)]
        void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
    }

    public partial class CscConnectionsClass
    {
        [DispId(0)]
        public virtual extern CscConnection this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscConnection Conn);

        [DispId(2)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscConnection ItemByIndex([In] int Index);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscConnection ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
    }

    public partial interface ICscCountrySetting
    {
        [DispId(6)]
        int GeoID { get; [param: In] set; }

        [DispId(7)]
        double GetTax([In] int Index);

        [DispId(8)]
        double MaxRoundingError { get; [param: In] set; }

        [DispId(9)]
        CscRoundingMode RoundingMode { get; [param: In] set; }

        [DispId(10)]
        int TaxCount { get; }

        [DispId(11)]
        CscTaxModel TaxModel { get; [param: In] set; }
    }

    public partial class CscCountrySettingClass
    {
        [DispId(6)]
        public virtual extern int GeoID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern double GetTax([In] int Index);

        [DispId(8)]
        public virtual extern double MaxRoundingError { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(9)]
        public virtual extern CscRoundingMode RoundingMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(10)]
        public virtual extern int TaxCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(11)]
        public virtual extern CscTaxModel TaxModel { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscCountrySettings
    {
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscCountrySetting get_ItemByIndex([In] int Index);

        [DispId(6)]
        int Count { get; }

        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscCountrySetting ItemByGeoID([In] int GeoID);

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscCountrySetting ItemByIndex([In] int Index);
    }

    public partial class CscCountrySettingsClass
    {
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscCountrySetting get_ItemByIndex([In] int Index);

        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscCountrySetting ItemByGeoID([In] int GeoID);

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscCountrySetting ItemByIndex([In] int Index);
    }

    public partial interface ICscDatabase
    {
        [DispId(63)]
        void ADBSAddHostWithCredentials([In, MarshalAs(UnmanagedType.BStr)] string Text, [In] decimal NewValue, [In] CscRemoteFuzzyDBMode RemoteFuzzyDBMode, [In, MarshalAs(UnmanagedType.BStr)] string Masterinstance, [In, MarshalAs(UnmanagedType.Interface)] CscNetworkCredential CurrentCredentials);

        [DispId(64)]
        string ADBSDatabaseName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(65)]
        bool ADBSOffline { get; [param: In] set; }

        [DispId(66)]
        CscDatabaseConnectionState ConnectionState { get; [param: In] set; }

        [DispId(67)]
        CscDatabaseType DatabaseType { get; [param: In] set; }

        [DispId(68)]
        int FieldCount { get; [param: In] set; }

        [DispId(69)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(70)]
        CscSQLDataTable SQLTable { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>The version of the search engine that the database was built for.</summary>
        [DispId(71)]
        CscCareVersion CareVersion { get; [param: In] set; }

        [DispId(71)]
        string FieldName([In] int Index);

        [DispId(72)]
        CscAssociativeSearchDatabase AssociativeSearch { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(71)]
        void set_FieldName([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string pVal);

        /// <summary>The text file that a text database is imported from.</summary>
        [DispId(73)]
        string ImportFilename { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(74)]
        bool FirstLineIsCaption { get; [param: In] set; }

        [DispId(90)]
        void ShallowCopy([In, MarshalAs(UnmanagedType.Interface)] CscDatabase Source);

        [DispId(92)]
        string DelimiterChars { get; [param: In] set; }

        [DispId(94)]
        bool IgnoreCase { get; [param: In] set; }

        [DispId(95)]
        string AdditionalDelimiterChars { get; [param: In] set; }

        [DispId(96)]
        string RemoveChars { get; [param: In] set; }

        [DispId(97)]
        bool AutoUpdate { get; [param: In] set; }

        [DispId(98)]
        bool KeepInMemory { get; [param: In] set; }

        [DispId(99)]
        bool FilteringIsCaseSensitive { get; [param: In] set; }

        [DispId(100)]
        bool KeepPreviousFuzzyDatabaseVersion { get; [param: In] set; }

        [DispId(101)]
        CscNetworkCredential Credentials { get; [param: In] set; }

        [DispId(102)]
        bool ImportFromAsset { get; }

        [DispId(103)]
        int SubstitutionPairCount { get; }

        [DispId(104)]
        bool FieldIsUsedForFiltering([In] int Index);

        [DispId(105)]
        void ResetImportFileName();

        [DispId(104)]
        void set_FieldIsUsedForFiltering([In] int Index, [In] bool pVal);

        [DispId(17)]
        CscDatabaseFieldType FieldType([In] int Index);
    }

    public partial class CscDatabaseClass
    {
        [DispId(63), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ADBSAddHostWithCredentials([In, MarshalAs(UnmanagedType.BStr)] string Text, [In] decimal NewValue, [In] CscRemoteFuzzyDBMode RemoteFuzzyDBMode, [In, MarshalAs(UnmanagedType.BStr)] string Masterinstance, [In, MarshalAs(UnmanagedType.Interface)] CscNetworkCredential CurrentCredentials);

        [DispId(64)]
        public virtual extern string ADBSDatabaseName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(65)]
        public virtual extern bool ADBSOffline { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(66)]
        public virtual extern CscDatabaseConnectionState ConnectionState { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(67)]
        public virtual extern CscDatabaseType DatabaseType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(68)]
        public virtual extern int FieldCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(69)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(70)]
        public virtual extern CscSQLDataTable SQLTable { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(71)]
        public virtual extern CscCareVersion CareVersion { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(71), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern string FieldName([In] int Index);

        [DispId(72)]
        public virtual extern CscAssociativeSearchDatabase AssociativeSearch { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(71), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void set_FieldName([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string pVal);

        [DispId(73)]
        public virtual extern string ImportFilename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(74)]
        public virtual extern bool FirstLineIsCaption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(90), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ShallowCopy([In, MarshalAs(UnmanagedType.Interface)] CscDatabase Source);

        [DispId(92)]
        public virtual extern string DelimiterChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(94)]
        public virtual extern bool IgnoreCase { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(95)]
        public virtual extern string AdditionalDelimiterChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(96)]
        public virtual extern string RemoveChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(97)]
        public virtual extern bool AutoUpdate { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(98)]
        public virtual extern bool KeepInMemory { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(99)]
        public virtual extern bool FilteringIsCaseSensitive { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(100)]
        public virtual extern bool KeepPreviousFuzzyDatabaseVersion { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(101)]
        public virtual extern CscNetworkCredential Credentials { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(102)]
        public virtual extern bool ImportFromAsset { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(103)]
        public virtual extern int SubstitutionPairCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(104), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool FieldIsUsedForFiltering([In] int Index);

        [DispId(105), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ResetImportFileName();

        [DispId(104), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void set_FieldIsUsedForFiltering([In] int Index, [In] bool pVal);

        [DispId(17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern CscDatabaseFieldType FieldType([In] int Index);
    }

    public partial interface ICscDatabaseResItem
    {
        [DispId(1)]
        int RecID { get; }

        [DispId(2)]
        object RecID64 { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(3)]
        object Score { [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial class CscDatabaseResItemClass
    {
        [DispId(1)]
        public virtual extern int RecID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern object RecID64 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(3)]
        public virtual extern object Score { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial interface ICscDatabaseResItems
    {
        [DispId(5)]
        int Count { get; }

        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscDatabaseResItem get_Item([In] int Index);
    }

    public partial class CscDatabaseResItemsClass
    {
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDatabaseResItem get_Item([In] int Index);
    }

    public partial interface ICscDatabases
    {
        [DispId(13)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscDatabase ItemByIndex([In] int Index);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscDatabase ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        CscDatabase this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscDatabasesClass
    {
        [DispId(13)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDatabase ItemByIndex([In] int Index);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDatabase ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern CscDatabase this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscDateValidation
    {
        [DispId(1000)]
        object AllowEmptyField { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1001)]
        object CheckFuture { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1002)]
        bool CheckPast { get; [param: In] set; }

        [DispId(1003)]
        string DateFormatterName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        object MaxDaysFuture { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1005)]
        int MaxDaysPast { get; [param: In] set; }

        [DispId(1006)]
        int RefDateDay { get; }

        [DispId(1007)]
        int RefDateMonth { get; }

        [DispId(1008)]
        int RefDateYear { get; }

        [DispId(1009)]
        CscReferenceDateType ReferenceDateType { get; [param: In] set; }
    }

    public partial class CscDateValidationClass
    {
        [DispId(1000)]
        public virtual extern object AllowEmptyField { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1001)]
        public virtual extern object CheckFuture { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1002)]
        public virtual extern bool CheckPast { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1003)]
        public virtual extern string DateFormatterName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        public virtual extern object MaxDaysFuture { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1005)]
        public virtual extern int MaxDaysPast { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1006)]
        public virtual extern int RefDateDay { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1007)]
        public virtual extern int RefDateMonth { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1008)]
        public virtual extern int RefDateYear { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1009)]
        public virtual extern CscReferenceDateType ReferenceDateType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscDictionaries
    {
        [DispId(14)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscDictionary ItemByIndex([In] int Index);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscDictionary ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        CscDictionary this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscDictionariesClass
    {
        [DispId(14)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDictionary ItemByIndex([In] int Index);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDictionary ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern CscDictionary this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscDictionary
    {
        [DispId(1003)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1000)]
        string DelimiterChars { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1001)]
        bool HaveReplaceValues { get; [param: In] set; }

        [DispId(1002)]
        string TextFilename { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscDictionaryClass
    {
        [DispId(1003)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1000)]
        public virtual extern string DelimiterChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1001)]
        public virtual extern bool HaveReplaceValues { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1002)]
        public virtual extern string TextFilename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscDisambiguationField
    {
        [DispId(1)]
        object ContentType { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(2)]
        bool Enabled { get; [param: In] set; }
    }

    public partial class CscDisambiguationFieldClass
    {
        [DispId(1)]
        public virtual extern object ContentType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(2)]
        public virtual extern bool Enabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscDocNode
    {
        [DispId(6)]
        int DefClassID { get; [param: In] set; }

        [DispId(7)]
        int LongTag { get; [param: In] set; }

        [DispId(8)]
        CscRepresentations Representations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(9)]
        CscDocNodes Subnodes { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscDocNodeClass
    {
        [DispId(6)]
        public virtual extern int DefClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(7)]
        public virtual extern int LongTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(8)]
        public virtual extern CscRepresentations Representations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(9)]
        public virtual extern CscDocNodes Subnodes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscDocNodes
    {
        [DispId(8)]
        int Count { get; }

        [DispId(0)]
        CscDocNode this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscDocNodesClass
    {
        [DispId(8)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscDocNode this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscDocStructureRule
    {
        [DispId(1)]
        CscLocalizations DescriptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(2)]
        string FixedDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        string StructureMethod { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscDocStructureRules
    {
        [DispId(8)]
        int Count { get; }

        [DispId(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscDocStructureRule ItemByIndex([In] int Index);
    }

    public partial class CscDocStructureRulesClass
    {
        [DispId(8)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscDocStructureRule ItemByIndex([In] int Index);
    }

    public partial interface ICscFieldDef
    {
        [DispId(1011)]
        string GUID { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(1010)]
        int Index { get; }

        [DispId(1000)]
        int ClassID { get; }

        [DispId(1001)]
        bool Derived { get; }

        [DispId(1002)]
        CscExtractionFieldType FieldType { get; }

        [DispId(1003)]
        string Locator { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        string LocatorSubField { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1005)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1006)]
        bool ShowInTrainingDialog { get; [param: In] set; }

        [DispId(1007)]
        string TableModelName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1008)]
        bool UseForStatistics { get; [param: In] set; }

        [DispId(1009)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(1012)]
        bool ForceCapital { get; [param: In] set; }

        [DispId(1013)]
        CscVerificationMode VerificationMode { get; [param: In] set; }

        [DispId(1100)]
        CscLocalizations DisplayNameLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1101)]
        double LocatorThreshold { get; [param: In] set; }

        [DispId(1102)]
        double LocatorDistance { get; [param: In] set; }

        [DispId(1103)]
        double LocatorCopyThreshold { get; [param: In] set; }

        [DispId(1104)]
        int RereadProfileId { get; [param: In] set; }

        [DispId(1105)]
        double RereadMinConf { get; [param: In] set; }

        [DispId(1106)]
        bool ShowInCorrection { get; [param: In] set; }

        [DispId(1107)]
        int CorrectionMode { get; [param: In] set; }

        [DispId(1108)]
        short CorrectionLimit { get; [param: In] set; }

        [DispId(1109)]
        bool AutomaticTraining { get; [param: In] set; }

        [DispId(1110)]
        int TableSumGlobalColumnID { get; [param: In] set; }

        [DispId(1111)]
        bool AlwaysValid { get; [param: In] set; }

        [DispId(1112)]
        string DefaultResult { get; [param: In] set; }

        [DispId(1113)]
        string Displayname { get; [param: In] set; }

        [DispId(1114)]
        string FieldFormatter { get; [param: In] set; }

        [DispId(1116)]
        string GroupName { get; [param: In] set; }

        [DispId(1117)]
        bool MustConfirmField { get; [param: In] set; }

        [DispId(1118)]
        bool UseDefaultResult { get; [param: In] set; }
    }

    public partial class CscFieldDefClass
    {
        [DispId(1011)]
        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(1010)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1000)]
        public virtual extern int ClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1001)]
        public virtual extern bool Derived { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1002)]
        public virtual extern CscExtractionFieldType FieldType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1003)]
        public virtual extern string Locator { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        public virtual extern string LocatorSubField { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1005)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1006)]
        public virtual extern bool ShowInTrainingDialog { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1007)]
        public virtual extern string TableModelName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1008)]
        public virtual extern bool UseForStatistics { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1009), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(1012)]
        public virtual extern bool ForceCapital { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1013)]
        public virtual extern CscVerificationMode VerificationMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1100)]
        public virtual extern CscLocalizations DisplayNameLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1101)]
        public virtual extern double LocatorThreshold { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1102)]
        public virtual extern double LocatorDistance { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1103)]
        public virtual extern double LocatorCopyThreshold { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1104)]
        public virtual extern int RereadProfileId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1105)]
        public virtual extern double RereadMinConf { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1106)]
        public virtual extern bool ShowInCorrection { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1107)]
        public virtual extern int CorrectionMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1108)]
        public virtual extern short CorrectionLimit { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1109)]
        public virtual extern bool AutomaticTraining { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1110)]
        public virtual extern int TableSumGlobalColumnID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1111)]
        public virtual extern bool AlwaysValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1112)]
        public virtual extern string DefaultResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1113)]
        public virtual extern string Displayname { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1114)]
        public virtual extern string FieldFormatter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1116)]
        public virtual extern string GroupName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1117)]
        public virtual extern bool MustConfirmField { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1118)]
        public virtual extern bool UseDefaultResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscFieldDefs
    {
        [DispId(17)]
        void Move([In] int OldIndex, [In] int NewIndex);

        [DispId(16)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscFieldDef ItemByIndex([In] int Index);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscFieldDef ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        CscFieldDef this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        CscFieldDef this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscFieldDefsClass
    {
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Move([In] int OldIndex, [In] int NewIndex);

        [DispId(16)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscFieldDef ItemByIndex([In] int Index);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscFieldDef ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern CscFieldDef this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        public virtual extern CscFieldDef this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscFieldFormatters
    {
        [DispId(13)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscFieldFormatter ItemByIndex([In] int Index);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscFieldFormatter ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(14)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0)]
        ICscFieldFormatter this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        ICscFieldFormatter this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscFieldFormattersClass
    {
        [DispId(13)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscFieldFormatter ItemByIndex([In] int Index);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscFieldFormatter ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(14)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0)]
        public virtual extern ICscFieldFormatter this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        public virtual extern ICscFieldFormatter this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscFileDocSet
    {
        [DispId(104)]
        CscDocNode RootDoc { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscFileDocSetClass
    {
        [DispId(104)]
        public virtual extern CscDocNode RootDoc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscFolderDef
    {
        [DispId(35)]
        bool CanContainDocuments { get; [param: In] set; }

        [DispId(36)]
        CscFolderDef ChildFolder { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(37)]
        CscFolderFieldDefs FolderFields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(38)]
        ICscFolderStructureRules FolderStructureRules { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(39)]
        CscFolderValidationPanel FolderValidationPanel { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(40)]
        CscFolderVerificationPanel FolderVerificationPanel { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(41)]
        bool HasScriptCode { get; }

        [DispId(42)]
        int Level { get; }

        [DispId(43)]
        object LocalFolderValidationPanel { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(44)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(45)]
        CscFolderDef ParentFolder { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(46)]
        string ScriptCode { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(47)]
        CscValidationRules ValidationRules { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscFolderDefClass
    {
        [DispId(35)]
        public virtual extern bool CanContainDocuments { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(36)]
        public virtual extern CscFolderDef ChildFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(37)]
        public virtual extern CscFolderFieldDefs FolderFields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(38)]
        public virtual extern ICscFolderStructureRules FolderStructureRules { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(39)]
        public virtual extern CscFolderValidationPanel FolderValidationPanel { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(40)]
        public virtual extern CscFolderVerificationPanel FolderVerificationPanel { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(41)]
        public virtual extern bool HasScriptCode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(42)]
        public virtual extern int Level { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(43)]
        public virtual extern object LocalFolderValidationPanel { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(44)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(45)]
        public virtual extern CscFolderDef ParentFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(46)]
        public virtual extern string ScriptCode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(47)]
        public virtual extern CscValidationRules ValidationRules { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscFolderFieldDef
    {
        [DispId(1)]
        object AlwaysValid { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(2)]
        string DefaultResult { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        bool Derived { get; }

        [DispId(4)]
        CscLocalizations DisplayNameLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(5)]
        object Displayname { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(6)]
        string FieldFormatter { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7)]
        bool ForceCapital { get; [param: In] set; }

        [DispId(8)]
        string GroupName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        int Index { get; }

        [DispId(10)]
        object MustConfirmField { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(11)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(12)]
        object UseDefaultResult { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(13)]
        CscVerificationMode VerificationMode { get; [param: In] set; }
    }

    public partial class CscFolderFieldDefClass
    {
        [DispId(1)]
        public virtual extern object AlwaysValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(2)]
        public virtual extern string DefaultResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        public virtual extern bool Derived { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern CscLocalizations DisplayNameLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(5)]
        public virtual extern object Displayname { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(6)]
        public virtual extern string FieldFormatter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7)]
        public virtual extern bool ForceCapital { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(8)]
        public virtual extern string GroupName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(10)]
        public virtual extern object MustConfirmField { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(11)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(12)]
        public virtual extern object UseDefaultResult { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(13)]
        public virtual extern CscVerificationMode VerificationMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscFolderFieldDefs
    {
        [DispId(11)]
        int Count { get; }

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscFolderFieldDef ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        CscFolderFieldDef this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscFolderFieldDefsClass
    {
        [DispId(11)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscFolderFieldDef ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern CscFolderFieldDef this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscFolderStructureRule
    {
        [DispId(1)]
        CscLocalizations DescriptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(2)]
        string FixedDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        string StructureMethod { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscFolderStructureRules
    {
        [DispId(7)]
        int Count { get; }

        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscFolderStructureRule ItemByIndex([In] int Index);
    }

    public partial interface ICscFolderValidationPanel
    {
        [DispId(1)]
        string BackColor { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        string Backcolor2 { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        bool ButtonNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(4)]
        void CreateDefaultLayout();

        [DispId(5)]
        string DefaultFieldFontDesc { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(6)]
        string DefaultLabelFontDesc { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7)]
        bool GroupNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(8)]
        bool LabelNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(9)]
        bool SupportForceValid { get; [param: In] set; }

        [DispId(10)]
        bool UseGradient { get; [param: In] set; }

        [DispId(11)]
        CscValidationButtons ValidationButtons { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(12)]
        CscValidationFieldLabels ValidationFieldLabels { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(13)]
        CscValidationFields ValidationFields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14)]
        CscValidationGroups ValidationGroups { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(15)]
        CscValidationLabels ValidationLabels { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscFolderValidationPanelClass
    {
        [DispId(1)]
        public virtual extern string BackColor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        public virtual extern string Backcolor2 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ButtonNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CreateDefaultLayout();

        [DispId(5)]
        public virtual extern string DefaultFieldFontDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(6)]
        public virtual extern string DefaultLabelFontDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool GroupNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool LabelNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(9)]
        public virtual extern bool SupportForceValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(10)]
        public virtual extern bool UseGradient { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(11)]
        public virtual extern CscValidationButtons ValidationButtons { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(12)]
        public virtual extern CscValidationFieldLabels ValidationFieldLabels { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(13)]
        public virtual extern CscValidationFields ValidationFields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14)]
        public virtual extern CscValidationGroups ValidationGroups { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(15)]
        public virtual extern CscValidationLabels ValidationLabels { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscFolderVerificationPanel
    {
        [DispId(1)]
        string BackColor { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        string Backcolor2 { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        CscVerificationFields Fields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscVerificationField GetField([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscVerificationLabel GetLabel([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(6)]
        CscVerificationLabels Labels { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(7)]
        void ScriptFireAfterFieldChanged([In, MarshalAs(UnmanagedType.Interface)] CscXFolder XFolder, [In, MarshalAs(UnmanagedType.Interface)] CscXFolderField XFolderField);

        [DispId(8)]
        void ScriptFireAfterFieldConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXFolder XFolder, [In, MarshalAs(UnmanagedType.Interface)] CscXFolderField XFolderField);

        [DispId(9)]
        void ScriptFireFieldGotFocus([In, MarshalAs(UnmanagedType.Interface)] CscXFolder XFolder, [In, MarshalAs(UnmanagedType.Interface)] CscXFolderField XFolderField);

        [DispId(10)]
        void ScriptFireFolderLoaded([In, MarshalAs(UnmanagedType.Interface)] CscXFolder XFolder);

        [DispId(11)]
        bool UseGradient { get; }
    }

    public partial class CscFolderVerificationPanelClass
    {
        [DispId(1)]
        public virtual extern string BackColor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern string Backcolor2 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        public virtual extern CscVerificationFields Fields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscVerificationField GetField([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscVerificationLabel GetLabel([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(6)]
        public virtual extern CscVerificationLabels Labels { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ScriptFireAfterFieldChanged([In, MarshalAs(UnmanagedType.Interface)] CscXFolder XFolder, [In, MarshalAs(UnmanagedType.Interface)] CscXFolderField XFolderField);

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ScriptFireAfterFieldConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXFolder XFolder, [In, MarshalAs(UnmanagedType.Interface)] CscXFolderField XFolderField);

        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ScriptFireFieldGotFocus([In, MarshalAs(UnmanagedType.Interface)] CscXFolder XFolder, [In, MarshalAs(UnmanagedType.Interface)] CscXFolderField XFolderField);

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ScriptFireFolderLoaded([In, MarshalAs(UnmanagedType.Interface)] CscXFolder XFolder);

        [DispId(11)]
        public virtual extern bool UseGradient { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscGlobalColumn
    {
        [DispId(1)]
        string DisplayName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        CscLocalizations DisplayNameLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(3)]
        int ID { get; }

        [DispId(4)]
        object IsDefault { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(5)]
        CscLocalizableNames LocalizableNames { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscGlobalColumnClass
    {
        [DispId(1)]
        public virtual extern string DisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern CscLocalizations DisplayNameLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(3)]
        public virtual extern int ID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern object IsDefault { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(5)]
        public virtual extern CscLocalizableNames LocalizableNames { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscGlobalColumns
    {
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscGlobalColumn get_ItemByIndex([In] int Index);

        [DispId(9)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscGlobalColumn ItemByID([In] int ID);

        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscGlobalColumn ItemByIndex([In] int Index);
    }

    public partial class CscGlobalColumnsClass
    {
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscGlobalColumn get_ItemByIndex([In] int Index);

        [DispId(9)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscGlobalColumn ItemByID([In] int ID);

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscGlobalColumn ItemByIndex([In] int Index);
    }

    public partial interface ICscHeaderWords
    {
        [DispId(5)]
        int Count { get; }

        [DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ItemByIndex([In] int Index);
    }

    public partial class CscHeaderWordsClass
    {
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ItemByIndex([In] int Index);
    }

    public partial interface ICscHighAvailability
    {
        [DispId(1)]
        void Initialize([In] bool UseHighAvailability, [In] int MaxRetrySeconds, [In] int MaxMillSecondsBetweenRetries);

        [DispId(2)]
        bool IsActive { get; }

        [DispId(3)]
        double MaxRetrySeconds { get; }

        [DispId(4)]
        int MilliSecondsBetweenRetries { get; }
    }

    public partial class CscHighAvailabilityClass
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Initialize([In] bool UseHighAvailability, [In] int MaxRetrySeconds, [In] int MaxMillSecondsBetweenRetries);

        [DispId(2)]
        public virtual extern bool IsActive { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern double MaxRetrySeconds { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern int MilliSecondsBetweenRetries { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscInvoiceValidation
    {
        [DispId(45)]
        object AllowFieldReconstruction { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(46)]
        object AllowTaxesOnReducedAmounts { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(47)]
        object AllowTotalOnly { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(48)]
        object FillEmptyFields { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(49)]
        int RoundingMode { get; [param: In] set; }
    }

    public partial class CscInvoiceValidationClass
    {
        [DispId(45)]
        public virtual extern object AllowFieldReconstruction { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(46)]
        public virtual extern object AllowTaxesOnReducedAmounts { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(47)]
        public virtual extern object AllowTotalOnly { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(48)]
        public virtual extern object FillEmptyFields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(49)]
        public virtual extern int RoundingMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscLocatorTrainingInfo
    {
        [DispId(12)]
        bool UsedInTraining { get; }
    }

    public partial class CscLocatorTrainingInfoClass
    {
        [DispId(12)]
        public virtual extern bool UsedInTraining { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscKnowledgeBaseInfo
    {
        [DispId(19)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(20)]
        int DocumentCount { get; }

        [DispId(21)]
        ICscExtractionMethod ExtractionMethod { [return: MarshalAs(UnmanagedType.Interface)] get; [param: In, MarshalAs(UnmanagedType.Interface)] set; }

        [DispId(22)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(23)]
        bool IsLicenseProtected { get; }

        [DispId(24)]
        CscKnowledgeBaseAlgo KnowledgeBaseAlgo { get; }

        [DispId(25)]
        string KnowledgeBaseType { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(26)]
        object KnowledgeBaseTypeDisplayName { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(27)]
        string License { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(28)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(29)]
        string Owner { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>Starts training with the extraction method set in ExtractionMethod.</summary>
        [DispId(30)]
        void StartTraining(CscKnowledgeBaseAlgo KBAlgo);

        [DispId(31)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocatorTrainingInfo TrainDocument([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pTrainingData, CscSpecificTrainingMode trainingMode = 0);
    }

    public partial class CscKnowledgeBaseInfoClass
    {
        [DispId(19)]
        public virtual extern string Description { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(20)]
        public virtual extern int DocumentCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(21)]
        public virtual extern ICscExtractionMethod ExtractionMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Interface)] set; }

        [DispId(22)]
        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(23)]
        public virtual extern bool IsLicenseProtected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(24)]
        public virtual extern CscKnowledgeBaseAlgo KnowledgeBaseAlgo { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(25)]
        public virtual extern string KnowledgeBaseType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(26)]
        public virtual extern object KnowledgeBaseTypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(27)]
        public virtual extern string License { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(28)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(29)]
        public virtual extern string Owner { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void StartTraining(CscKnowledgeBaseAlgo KBAlgo);

        [DispId(31), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLocatorTrainingInfo TrainDocument([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pTrainingData, CscSpecificTrainingMode trainingMode = 0);
    }

    public partial interface ICscLanguagePackage
    {
        [DispId(20)]
        int HeaderLineCount { get; }

        [DispId(21)]
        string HeaderText { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(22)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscHeaderWords HeaderWords([In] int GCID);

        [DispId(23)]
        string LanguageName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(24)]
        int NonHeaderLineCount { get; }

        [DispId(25)]
        string NonHeaderText { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(26)]
        string Notes { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(27)]
        int Quality { get; }
    }

    public partial class CscLanguagePackageClass
    {
        [DispId(20)]
        public virtual extern int HeaderLineCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(21)]
        public virtual extern string HeaderText { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscHeaderWords HeaderWords([In] int GCID);

        [DispId(23)]
        public virtual extern string LanguageName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(24)]
        public virtual extern int NonHeaderLineCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(25)]
        public virtual extern string NonHeaderText { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(26)]
        public virtual extern string Notes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(27)]
        public virtual extern int Quality { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscLanguagePackages
    {
        [DispId(13)]
        int Count { get; }

        [DispId(0)]
        CscLanguagePackage this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscLanguagePackagesClass
    {
        [DispId(13)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscLanguagePackage this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscLocalizableName
    {
        [DispId(1)]
        string LanguageID { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscLocalizableNameClass
    {
        [DispId(1)]
        public virtual extern string LanguageID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscLocalizableNames
    {
        [DispId(7)]
        int Count { get; }

        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocalizableName ItemByIndex([In] int Index);
    }

    public partial class CscLocalizableNamesClass
    {
        [DispId(7)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLocalizableName ItemByIndex([In] int Index);
    }

    public partial interface ICscLocalizations
    {
        [DispId(9)]
        string Default { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(10)]
        bool IsDefault([In, MarshalAs(UnmanagedType.BStr)] string Lang);

        [DispId(6)]
        bool IsDefined([In, MarshalAs(UnmanagedType.BStr)] string LangID);
    }

    public partial class CscLocalizationsClass
    {
        [DispId(9)]
        public virtual extern string Default { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool IsDefault([In, MarshalAs(UnmanagedType.BStr)] string Lang);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool IsDefined([In, MarshalAs(UnmanagedType.BStr)] string LangID);
    }

    public partial interface ICscLocatorDef
    {
        [DispId(1000)]
        int ClassID { get; }

        [DispId(1001)]
        bool Derived { get; }

        [DispId(1002)]
        CscExtractionFieldType FieldType { get; }

        [DispId(1003)]
        bool FireScriptEvent { get; [param: In] set; }

        [DispId(1004)]
        int Index { get; }

        [DispId(1005)]
        ICscExtractionMethod LocatorMethod { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1006)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1010)]
        CscLocatorRegions LocatorRegions { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>Whether locating with the definition keeps, per sub-field, the log of how its result was reached.</summary>
        [DispId(1011)]
        bool StateLogging { get; [param: In] set; }

        /// <summary>The locator whose results this locator evaluates; empty where it works on the document.</summary>
        [DispId(1012)]
        string SourceLocator { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1007)]
        int SubFieldCount { get; [param: In] set; }

        /// <summary>The COM property SubFieldName(Index), as an indexer under its own name.</summary>
        [DispId(1008), IndexerName("SubFieldName")]
        string this[[In] int Index] { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(200)]
        CscLocatorDef Self { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscLocatorDefClass
    {
        [DispId(1000)]
        public virtual extern int ClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1001)]
        public virtual extern bool Derived { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1002)]
        public virtual extern CscExtractionFieldType FieldType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1003)]
        public virtual extern bool FireScriptEvent { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1004)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1005)]
        public virtual extern ICscExtractionMethod LocatorMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1006)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1010)]
        public virtual extern CscLocatorRegions LocatorRegions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1011)]
        public virtual extern bool StateLogging { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1012)]
        public virtual extern string SourceLocator { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1007)]
        public virtual extern int SubFieldCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1008), IndexerName("SubFieldName")]
        public virtual extern string this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(200)]
        public virtual extern CscLocatorDef Self { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscLocatorDefs
    {
        [DispId(18)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocatorDef ItemByIndex([In] int Index);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocatorDef ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        CscLocatorDef this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        CscLocatorDef this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscLocatorDefsClass
    {
        [DispId(18)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLocatorDef ItemByIndex([In] int Index);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLocatorDef ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern CscLocatorDef this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        public virtual extern CscLocatorDef this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscLocatorFieldInfo
    {
        [DispId(1)]
        string LocatorFieldName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        string SubFieldName { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscLocatorFieldInfoClass
    {
        [DispId(1)]
        public virtual extern string LocatorFieldName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern string SubFieldName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscLocatorFieldInfos
    {
        [DispId(3)]
        int Count { get; }

        [DispId(0)]
        CscLocatorFieldInfo this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscLocatorFieldInfosClass
    {
        [DispId(3)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscLocatorFieldInfo this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscLocatorRegion
    {
        [DispId(1)]
        double Height { get; [param: In] set; }

        [DispId(2)]
        double Left { get; [param: In] set; }

        [DispId(3)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        int Pages { get; [param: In] set; }

        [DispId(5)]
        double Top { get; [param: In] set; }

        /// <summary>The COM property UnitPercent(unit): whether that coordinate is in percent rather than millimetres.</summary>
        [DispId(6), IndexerName("UnitPercent")]
        bool this[[In] CscLocatorRegionUnitPercent LocatorRegionUnitPercent] { get; [param: In] set; }

        [DispId(7)]
        double Width { get; [param: In] set; }
    }

    public partial class CscLocatorRegionClass
    {
        [DispId(1)]
        public virtual extern double Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern double Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        public virtual extern int Pages { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(5)]
        public virtual extern double Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(6), IndexerName("UnitPercent")]
        public virtual extern bool this[[In] CscLocatorRegionUnitPercent LocatorRegionUnitPercent] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(7)]
        public virtual extern double Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscLocatorRegions
    {
        [DispId(9)]
        int ActivePages { get; [param: In] set; }
    }

    public partial class CscLocatorRegionsClass
    {
        [DispId(9)]
        public virtual extern int ActivePages { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscMainMenu
    {
        [DispId(6)]
        CscLocalizations CaptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(7)]
        string Key { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(8)]
        CscSubMenus SubMenus { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscMainMenuClass
    {
        [DispId(6)]
        public virtual extern CscLocalizations CaptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(7)]
        public virtual extern string Key { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(8)]
        public virtual extern CscSubMenus SubMenus { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscMaskedArea
    {
        [DispId(1)]
        int Height { get; }

        [DispId(2)]
        int Left { get; }

        [DispId(3)]
        int PageIndex { get; }

        [DispId(4)]
        int Top { get; }

        [DispId(5)]
        int Width { get; }
    }

    public partial class CscMaskedAreaClass
    {
        [DispId(1)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3)]
        public virtual extern int PageIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscMaskedAreas
    {
        [DispId(3)]
        int Count { get; }

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscMaskedArea ItemByIndex([In] int Index);
    }

    public partial class CscMaskedAreasClass
    {
        [DispId(3)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMaskedArea ItemByIndex([In] int Index);
    }

    public partial interface ICscMaskingSettings
    {
        [DispId(1)]
        bool Masked { get; [param: In] set; }

        [DispId(2)]
        CscMaskedAreas MaskedAreas { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscMaskingSettingsClass
    {
        [DispId(1)]
        public virtual extern bool Masked { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern CscMaskedAreas MaskedAreas { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscModelColumn
    {
        [DispId(1)]
        string DefaultValue { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        CscGlobalColumnIDs GlobalColumnID { get; [param: In] set; }

        [DispId(3)]
        bool Visible { get; [param: In] set; }
    }

    public partial class CscModelColumnClass
    {
        [DispId(1)]
        public virtual extern string DefaultValue { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        public virtual extern CscGlobalColumnIDs GlobalColumnID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern bool Visible { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscModelColumns
    {
        [DispId(10)]
        int Count { get; }

        [DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscModelColumn ItemByIndex([In] int Index);

        [DispId(12)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscModelColumn get_ItemByIndex([In] int Index);
    }

    public partial class CscModelColumnsClass
    {
        [DispId(10)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscModelColumn ItemByIndex([In] int Index);

        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscModelColumn get_ItemByIndex([In] int Index);
    }

    public partial interface ICscNetworkCredential
    {
        [DispId(1)]
        string Password { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        bool UseWindowsAuthentication { get; [param: In] set; }

        [DispId(3)]
        string UserName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscNetworkCredentialClass
    {
        [DispId(1)]
        public virtual extern string Password { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        public virtual extern bool UseWindowsAuthentication { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern string UserName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscOLProblemComment
    {
        [DispId(4)]
        object DisplayText { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(5)]
        CscLocalizations Localizations { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscOLProblemCommentClass
    {
        [DispId(4)]
        public virtual extern object DisplayText { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(5)]
        public virtual extern CscLocalizations Localizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscOLProblemComments
    {
        [DispId(4)]
        int Count { get; }

        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscOLProblemComment ItemByIndex([In] int Index);

        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscOLProblemComment get_ItemByIndex([In] int Index);
    }

    public partial class CscOLProblemCommentsClass
    {
        [DispId(4)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscOLProblemComment ItemByIndex([In] int Index);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscOLProblemComment get_ItemByIndex([In] int Index);
    }

    public partial interface ICscPercentageFormatter
    {
        [DispId(1000)]
        string TypeName { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscPercentageFormatterClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1000)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscProject
    {
        [DispId(1100)]
        bool SuppressOnCollectionChangedEvents { get; set; }

        [DispId(1103)]
        bool HasWritePassword { get; }

        [DispId(1104)]
        bool HasReadPassword { get; }

        [DispId(1101)]
        bool WritePasswordEntered { get; }

        [DispId(1102)]
        bool ReadOnly { get; [param: In] set; }

        [DispId(357)]
        bool ADSEnabled { get; [param: In] set; }

        [DispId(358)]
        bool ActivateDocumentSeparation { get; [param: In] set; }

        [DispId(359)]
        object ActiveConfigurationSet { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(360)]
        CscClasses BaseClasses { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(361)]
        int ClassCount { get; }

        [DispId(362)]
        CscClassificationOnlineLearning ClassificationOnlineLearning { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(363)]
        string ClsResultRepTag { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(364)]
        ICscColorConversion ColorConversion { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(365)]
        CscConnections Connections { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(366)]
        CscContentClassificationType ContentClassificationType { get; [param: In] set; }

        [DispId(367)]
        CscContentTrainingType ContentTrainingType { get; }

        [DispId(368)]
        CscCorrectionSettings CorrectionSettings { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(369)]
        CscCountrySettings CountrySettings { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(370)]
        CscDatabases Databases { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(371)]
        string DefaultAmountFormatter { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1371)]
        string DefaultDateFormatter { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(372)]
        CscDictionaries Dictionaries { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(373)]
        object DocSetPathClassificationTraining { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(374)]
        bool DocumentReviewAllowForce { get; [param: In] set; }

        [DispId(375)]
        bool DocumentReviewAutomaticNavigation { get; [param: In] set; }

        [DispId(376)]
        CscAutoNavMode DocumentReviewAutomaticNavigationMode { get; [param: In] set; }

        [DispId(377)]
        bool DocumentReviewShowConfidence { get; [param: In] set; }

        [DispId(378)]
        CscFieldFormatters FieldFormatters { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(379)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(380)]
        System.Collections.Generic.IEnumerable<string> GetTdsPageClassifierFilenames();

        [DispId(381)]
        CscGlobalColumns GlobalColumns { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(382)]
        bool HasScriptCode { get; }

        [DispId(383)]
        IMpsImageCleanupProfiles ImageCleanupProfiles { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(384)]
        CscLanguagePackages LanguagePackages { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(385)]
        CscLayoutClassificatonType LayoutClassificationType { get; [param: In] set; }

        [DispId(386)]
        CscLoadOptions LoadOptions { get; [param: In] set; }

        [DispId(387)]
        bool OLAutomaticTrainingEnabled { get; [param: In] set; }

        [DispId(388)]
        bool OLCustomReasonEnabled { get; [param: In] set; }

        [DispId(389)]
        bool OLEnabled { get; [param: In] set; }

        [DispId(390)]
        int OLGeneration { get; [param: In] set; }

        [DispId(391)]
        bool OLGenericEnabled { get; [param: In] set; }

        [DispId(392)]
        string OLGroup { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(393)]
        int OLMaxDocCount { get; [param: In] set; }

        [DispId(394)]
        string OLPath { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(395)]
        CscOLProblemComments OLProblemComments { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(396)]
        bool OLSpecificEnabled { get; [param: In] set; }

        [DispId(397)]
        IMpsRecogProfiles RecogProfiles { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(398)]
        CscClass RootClass { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(399)]
        CscScriptBatch ScriptBatch { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(400)]
        string ScriptCode { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(401)]
        int ScriptExecutionInstance { get; }

        [DispId(402)]
        CscScriptVariables ScriptVariables { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(403)]
        CscSubTreeClassifiers SubTreeClassifiers { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(404)]
        CscSubTreeClassifiers TDSPageClassifiers { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(405)]
        CscTableModels TableModels { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(406)]
        string UATPath { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(407)]
        bool UseClsResultAsGroupValueForReporting { get; [param: In] set; }

        [DispId(408)]
        bool UseGroupValueForReporting { get; [param: In] set; }

        [DispId(409)]
        bool UseIntegratedTDS { get; [param: In] set; }

        [DispId(410)]
        CscValidationMethods ValidationMethods { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(411)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscClass get_ClassByName([In, MarshalAs(UnmanagedType.BStr)] string ExtractionClass);

        [DispId(412)]
        int DefaultClassId { get; [param: In] set; }

        [DispId(413)]
        bool RotationOnDisk { get; [param: In] set; }

        [DispId(414)]
        int LanguagesCount { get; }

        [DispId(415)]
        bool FolderingEnabled { get; [param: In] set; }

        [DispId(416)]
        bool ValidateAfterBatchRestructuring { get; [param: In] set; }

        [DispId(417)]
        CscXDocRadanHelper XDocRadanHelper { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(418)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(419)]
        bool WebBasedDocumentReviewEnabled { get; }

        [DispId(420)]
        bool WebBasedCorrectionEnabled { get; [param: In] set; }

        [DispId(421)]
        bool WebBasedValidationEnabled { get; [param: In] set; }

        [DispId(422)]
        bool WebBasedVerificationEnabled { get; [param: In] set; }

        [DispId(1104)]
        CscScriptExecutionMode ScriptExecutionMode { get; [param: In] set; }

        /// <summary>The validation instance of the folders, which SetFolderValidationInstance sets.</summary>
        [DispId(1372)]
        int FolderValidationInstance { get; }

        [DispId(1105)]
        bool AllowScriptDebugging { get; [param: In] set; }

        [DispId(400)]
        string ActiveLanguage { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(401)]
        int ValidationInstances { get; [param: In] set; }

        [DispId(402)]
        CscClass ClassByID([In] int ClassID);
    }

    public partial class CscProjectClass
    {
        [DispId(1100)]
        public virtual extern bool SuppressOnCollectionChangedEvents { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }

        [DispId(1103)]
        public virtual extern bool HasWritePassword { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1104)]
        public virtual extern bool HasReadPassword { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1101)]
        public virtual extern bool WritePasswordEntered { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1102)]
        public virtual extern bool ReadOnly { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(357)]
        public virtual extern bool ADSEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(358)]
        public virtual extern bool ActivateDocumentSeparation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(359)]
        public virtual extern object ActiveConfigurationSet { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(360)]
        public virtual extern CscClasses BaseClasses { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(361)]
        public virtual extern int ClassCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(362)]
        public virtual extern CscClassificationOnlineLearning ClassificationOnlineLearning { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(363)]
        public virtual extern string ClsResultRepTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(364)]
        public virtual extern ICscColorConversion ColorConversion { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(365)]
        public virtual extern CscConnections Connections { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(366)]
        public virtual extern CscContentClassificationType ContentClassificationType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(367)]
        public virtual extern CscContentTrainingType ContentTrainingType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(368)]
        public virtual extern CscCorrectionSettings CorrectionSettings { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(369)]
        public virtual extern CscCountrySettings CountrySettings { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(370)]
        public virtual extern CscDatabases Databases { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(371)]
        public virtual extern string DefaultAmountFormatter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1371)]
        public virtual extern string DefaultDateFormatter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(372)]
        public virtual extern CscDictionaries Dictionaries { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(373)]
        public virtual extern object DocSetPathClassificationTraining { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(374)]
        public virtual extern bool DocumentReviewAllowForce { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(375)]
        public virtual extern bool DocumentReviewAutomaticNavigation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(376)]
        public virtual extern CscAutoNavMode DocumentReviewAutomaticNavigationMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(377)]
        public virtual extern bool DocumentReviewShowConfidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(378)]
        public virtual extern CscFieldFormatters FieldFormatters { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(379)]
        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(380), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern System.Collections.Generic.IEnumerable<string> GetTdsPageClassifierFilenames();

        [DispId(381)]
        public virtual extern CscGlobalColumns GlobalColumns { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(382)]
        public virtual extern bool HasScriptCode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(383)]
        public virtual extern IMpsImageCleanupProfiles ImageCleanupProfiles { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(384)]
        public virtual extern CscLanguagePackages LanguagePackages { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(385)]
        public virtual extern CscLayoutClassificatonType LayoutClassificationType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(386)]
        public virtual extern CscLoadOptions LoadOptions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(387)]
        public virtual extern bool OLAutomaticTrainingEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(388)]
        public virtual extern bool OLCustomReasonEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(389)]
        public virtual extern bool OLEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(390)]
        public virtual extern int OLGeneration { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(391)]
        public virtual extern bool OLGenericEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(392)]
        public virtual extern string OLGroup { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(393)]
        public virtual extern int OLMaxDocCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(394)]
        public virtual extern string OLPath { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(395)]
        public virtual extern CscOLProblemComments OLProblemComments { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(396)]
        public virtual extern bool OLSpecificEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(397)]
        public virtual extern IMpsRecogProfiles RecogProfiles { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(398)]
        public virtual extern CscClass RootClass { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(399)]
        public virtual extern CscScriptBatch ScriptBatch { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(400)]
        public virtual extern string ScriptCode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(401)]
        public virtual extern int ScriptExecutionInstance { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(402)]
        public virtual extern CscScriptVariables ScriptVariables { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(403)]
        public virtual extern CscSubTreeClassifiers SubTreeClassifiers { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(404)]
        public virtual extern CscSubTreeClassifiers TDSPageClassifiers { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(405)]
        public virtual extern CscTableModels TableModels { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(406)]
        public virtual extern string UATPath { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(407)]
        public virtual extern bool UseClsResultAsGroupValueForReporting { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(408)]
        public virtual extern bool UseGroupValueForReporting { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(409)]
        public virtual extern bool UseIntegratedTDS { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(410)]
        public virtual extern CscValidationMethods ValidationMethods { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(411), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscClass get_ClassByName([In, MarshalAs(UnmanagedType.BStr)] string ExtractionClass);

        [DispId(412)]
        public virtual extern int DefaultClassId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(413)]
        public virtual extern bool RotationOnDisk { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(414)]
        public virtual extern int LanguagesCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(415)]
        public virtual extern bool FolderingEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(416)]
        public virtual extern bool ValidateAfterBatchRestructuring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(417)]
        public virtual extern CscXDocRadanHelper XDocRadanHelper { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(418)]
        public virtual extern string Description { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(419)]
        public virtual extern bool WebBasedDocumentReviewEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(420)]
        public virtual extern bool WebBasedCorrectionEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(421)]
        public virtual extern bool WebBasedValidationEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(422)]
        public virtual extern bool WebBasedVerificationEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1104)]
        public virtual extern CscScriptExecutionMode ScriptExecutionMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1372)]
        public virtual extern int FolderValidationInstance { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1105)]
        public virtual extern bool AllowScriptDebugging { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(400)]
        public virtual extern string ActiveLanguage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(401)]
        public virtual extern int ValidationInstances { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(402), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern CscClass ClassByID([In] int ClassID);
    }

    public partial interface ICscProjectLicensing
    {
        [DispId(15)]
        bool Validation { get; }
    }

    public partial class CscProjectLicensingClass
    {
        [DispId(15)]
        public virtual extern bool Validation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscProjectWarning
    {
        [DispId(1)]
        object Header { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(2)]
        string Hints { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        object Message { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(4)]
        CscProjectWarningType Type { get; }
    }

    public partial class CscProjectWarningClass
    {
        [DispId(1)]
        public virtual extern object Header { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(2)]
        public virtual extern string Hints { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        public virtual extern object Message { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(4)]
        public virtual extern CscProjectWarningType Type { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscRecordFilter
    {
        [DispId(1)]
        void AddSubstitutionPair([In, MarshalAs(UnmanagedType.BStr)] string SearchText, [In, MarshalAs(UnmanagedType.BStr)] string ReplaceText);

        [DispId(2)]
        bool ConvertToLower { get; [param: In] set; }

        [DispId(3)]
        string DelimiterChars { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        bool HandleQuotes { get; [param: In] set; }

        [DispId(5)]
        bool KeepEmptyFields { get; [param: In] set; }

        [DispId(6)]
        string RemoveChars { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>The fields of a line, as an array of texts in a VARIANT (an array return does not cross Mono's COM interop).</summary>
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SplitLine([In, MarshalAs(UnmanagedType.BStr)] string Buffer);
    }

    public partial class CscRecordFilterClass
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void AddSubstitutionPair([In, MarshalAs(UnmanagedType.BStr)] string SearchText, [In, MarshalAs(UnmanagedType.BStr)] string ReplaceText);

        [DispId(2)]
        public virtual extern bool ConvertToLower { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern string DelimiterChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        public virtual extern bool HandleQuotes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(5)]
        public virtual extern bool KeepEmptyFields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(6)]
        public virtual extern string RemoveChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object SplitLine([In, MarshalAs(UnmanagedType.BStr)] string Buffer);
    }

    public partial interface ICscRegExpValidation
    {
        [DispId(1000)]
        object AllowEmptyField { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1001)]
        object ErrorDescription { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1002)]
        CscLocalizations ErrorDescriptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1003)]
        CscRegExps RegularExpressions { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscRegExpValidationClass
    {
        [DispId(1000)]
        public virtual extern object AllowEmptyField { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1001)]
        public virtual extern object ErrorDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1002)]
        public virtual extern CscLocalizations ErrorDescriptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1003)]
        public virtual extern CscRegExps RegularExpressions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscRegExps
    {
        [DispId(4)]
        int Count { get; }

        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscRegExp ItemByIndex([In] int Index);
    }

    public partial class CscRegExpsClass
    {
        [DispId(4)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscRegExp ItemByIndex([In] int Index);
    }

    // One format definition of a regular-expression validation (an item of its RegularExpressions), with the
    // members that the format definition page reads and writes.
    [ComImport, Guid("F1A1246C-8A67-43DB-BD9E-34555EA429B6"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscRegExp
    {
        [DispId(1)]
        string RegularExpression { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        string IgnoreChars { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        bool IgnoreCase { get; [param: In] set; }

        [DispId(5)]
        bool IgnoreBlanks { get; [param: In] set; }

        [DispId(6)]
        bool HighPerformance { get; [param: In] set; }
    }

    public partial interface ICscRepresentations
    {
        [DispId(7)]
        int Count { get; }

        [DispId(0)]
        CscRepresentation this[[In, MarshalAs(UnmanagedType.Struct)] object Key] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscRepresentationsClass
    {
        [DispId(7)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscRepresentation this[[In, MarshalAs(UnmanagedType.Struct)] object Key] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscResultMatrixException
    {
        [DispId(1)]
        string Comment { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        int DestinationClassID { get; [param: In] set; }

        [DispId(3)]
        int ExceptionStatus { get; [param: In] set; }

        [DispId(4)]
        int SourceClassID { get; [param: In] set; }
    }

    public partial class CscResultMatrixExceptionClass
    {
        [DispId(1)]
        public virtual extern string Comment { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        public virtual extern int DestinationClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern int ExceptionStatus { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(4)]
        public virtual extern int SourceClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscSQLCell
    {
        [DispId(1)]
        string Value { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscSQLCellClass
    {
        [DispId(1)]
        public virtual extern string Value { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscSQLDataTable
    {
        [DispId(8)]
        string ConnectionString { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        object ConnectionType { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(10)]
        string TableName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscSQLDataTableClass
    {
        [DispId(8)]
        public virtual extern string ConnectionString { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        public virtual extern object ConnectionType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(10)]
        public virtual extern string TableName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscSQLQuery
    {
        [DispId(12)]
        string Query { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscSQLQueryClass
    {
        [DispId(12)]
        public virtual extern string Query { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscSQLRecordset
    {
        [DispId(4)]
        int RecordCount { get; }

        [DispId(5)]
        CscSQLRows Rows { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscSQLRecordsetClass
    {
        [DispId(4)]
        public virtual extern int RecordCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern CscSQLRows Rows { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscSQLRow
    {
        [DispId(5)]
        int CellCount { get; }
    }

    public partial class CscSQLRowClass
    {
        [DispId(5)]
        public virtual extern int CellCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscSQLRows
    {
        [DispId(1)]
        int Count { get; }
    }

    public partial class CscSQLRowsClass
    {
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscSQLTableField
    {
        [DispId(1)]
        string FieldName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        CscSQLFieldType FieldType { get; }
    }

    public partial class CscSQLTableFieldClass
    {
        [DispId(1)]
        public virtual extern string FieldName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern CscSQLFieldType FieldType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscSampleSet
    {
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocSequenceDocRef AddByDocNode([In, MarshalAs(UnmanagedType.Interface)] CscDocNode DocNode, [In] bool Arg2, [In, MarshalAs(UnmanagedType.Interface)] CscXDocSequence DocSeq);

        [DispId(2)]
        int Count { get; }
    }

    public partial class CscSampleSetClass
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocSequenceDocRef AddByDocNode([In, MarshalAs(UnmanagedType.Interface)] CscDocNode DocNode, [In] bool Arg2, [In, MarshalAs(UnmanagedType.Interface)] CscXDocSequence DocSeq);

        [DispId(2)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscScriptDocRule
    {
        [DispId(1)]
        string FixedDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscScriptDocRuleClass
    {
        [DispId(1)]
        public virtual extern string FixedDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscScriptFolderRule
    {
        [DispId(1)]
        string FixedDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        string StructureMethod { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscScriptFolderRuleClass
    {
        [DispId(1)]
        public virtual extern string FixedDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        public virtual extern string StructureMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscStandardDocRule
    {
        [DispId(1)]
        CscComparative Comparative { get; [param: In] set; }

        [DispId(2)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        string FixedDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(5)]
        decimal NumberOfPages { get; [param: In] set; }
    }

    public partial class CscStandardDocRuleClass
    {
        [DispId(1)]
        public virtual extern CscComparative Comparative { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern string Description { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        public virtual extern string FixedDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(5)]
        public virtual extern decimal NumberOfPages { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscStandardFolderRule
    {
        [DispId(1)]
        CscComparative Comparative { get; [param: In] set; }

        [DispId(2)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        string FixedDescription { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(5)]
        decimal NumberOfDocuments { get; [param: In] set; }
    }

    public partial class CscStandardFolderRuleClass
    {
        [DispId(1)]
        public virtual extern CscComparative Comparative { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern string Description { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        public virtual extern string FixedDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(5)]
        public virtual extern decimal NumberOfDocuments { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        // A standard folder rule is also a folder structure rule (FolderStructureRules holds it as one).
        [DispId(1001)]
        public virtual extern CscLocalizations DescriptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1002)]
        public virtual extern string StructureMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscStandardValidation
    {
        [DispId(21)]
        object AllowEmptyField { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(22)]
        object AllowedCharacters { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(23)]
        object CheckAllowedCharacters { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(24)]
        object CheckDisallowedCharacters { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(25)]
        object CheckMaxLength { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(26)]
        object CheckMinLength { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(27)]
        object DisallowedCharacters { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(28)]
        int MaxLength { get; [param: In] set; }

        [DispId(29)]
        int MinLength { get; [param: In] set; }

        [DispId(30)]
        object TypeDisplayName { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(31)]
        string TypeName { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscStandardValidationClass
    {
        [DispId(21)]
        public virtual extern object AllowEmptyField { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(22)]
        public virtual extern object AllowedCharacters { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(23)]
        public virtual extern object CheckAllowedCharacters { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(24)]
        public virtual extern object CheckDisallowedCharacters { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(25)]
        public virtual extern object CheckMaxLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(26)]
        public virtual extern object CheckMinLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(27)]
        public virtual extern object DisallowedCharacters { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(28)]
        public virtual extern int MaxLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(29)]
        public virtual extern int MinLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(30)]
        public virtual extern object TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(31)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscStructureMethod
    {
        [DispId(1)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        int ScriptEventType { get; [param: In] set; }

        [DispId(3)]
        object TypeDisplayName { [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial class CscStructureMethodClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        public virtual extern int ScriptEventType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern object TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial interface ICscSubMenu
    {
        [DispId(5)]
        string Caption { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        CscLocalizations CaptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(7)]
        string Key { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscSubMenuClass
    {
        [DispId(5)]
        public virtual extern string Caption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        public virtual extern CscLocalizations CaptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(7)]
        public virtual extern string Key { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscSubMenus
    {
        [DispId(5)]
        int Count { get; }

        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSubMenu ItemByIndex([In] int Index);
    }

    public partial class CscSubMenusClass
    {
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSubMenu ItemByIndex([In] int Index);
    }

    public partial interface ICscSubTreeClassifiers
    {
        [DispId(7)]
        int Count { get; }

        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscView ItemByIndex([In] int Index);
    }

    public partial class CscSubTreeClassifiersClass
    {
        [DispId(7)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscView ItemByIndex([In] int Index);
    }

    public partial interface ICscTableModel
    {
        [DispId(1000)]
        CscModelColumns ModelColumns { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1001)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscTableModelClass
    {
        [DispId(1000)]
        public virtual extern CscModelColumns ModelColumns { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1001)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscTableModels
    {
        [DispId(14)]
        int Count { get; }

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscTableModel ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        CscTableModel this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscTableModelsClass
    {
        [DispId(14)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscTableModel ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern CscTableModel this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscTextHighlighting
    {
        [DispId(116)]
        int ItemCount { get; }

        [DispId(113)]
        int ItemLength([In] int Index);

        [DispId(117)]
        int ItemOffset([In] int HighlightIdx);

        [DispId(114)]
        int ItemRelevance([In] int Index);

        [DispId(118)]
        int get_ItemOffset([In] int HighlightIdx);
    }

    public partial class CscTextHighlightingClass
    {
        [DispId(116)]
        public virtual extern int ItemCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(113), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int ItemLength([In] int Index);

        [DispId(117), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int ItemOffset([In] int HighlightIdx);

        [DispId(114), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int ItemRelevance([In] int Index);

        [DispId(118), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int get_ItemOffset([In] int HighlightIdx);
    }

    public partial interface ICscTextReader
    {
        [DispId(1)]
        void Close();

        [DispId(2)]
        bool ConvertToLower { get; [param: In] set; }

        [DispId(3)]
        void Open([In, MarshalAs(UnmanagedType.BStr)] string Text);

        [DispId(4)]
        string ReadNextLine { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscTextReaderClass
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Close();

        [DispId(2)]
        public virtual extern bool ConvertToLower { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Open([In, MarshalAs(UnmanagedType.BStr)] string Text);

        [DispId(4)]
        public virtual extern string ReadNextLine { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscTextRepresentation
    {
        [DispId(1)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        CscTextEncoding TextEncoding { get; }
    }

    public partial class CscTextRepresentationClass
    {
        [DispId(1)]
        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(3)]
        public virtual extern CscTextEncoding TextEncoding { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscTrainingDocument
    {
        [DispId(9)]
        int ClassID { get; [param: In] set; }

        [DispId(10)]
        bool IsProtected { get; [param: In] set; }
    }

    public partial class CscTrainingDocumentClass
    {
        [DispId(9)]
        public virtual extern int ClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(10)]
        public virtual extern bool IsProtected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscTrainset
    {
        [DispId(1)]
        CscDocNodes DocNodes { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscTrainsetClass
    {
        [DispId(1)]
        public virtual extern CscDocNodes DocNodes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscValidationButton
    {
        [DispId(47)]
        bool AllowMultiselect { get; [param: In] set; }

        [DispId(48)]
        int Anchoring { get; [param: In] set; }

        [DispId(49)]
        int BottomGap { get; [param: In] set; }

        [DispId(50)]
        CscDBLookupConnectionType ConnType { get; [param: In] set; }

        [DispId(51)]
        string DataSource { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(52)]
        string DialogCaption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(53)]
        CscLocalizations DialogCaptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(54)]
        CscQueryEvalMode FuzzyEvalMode { get; }

        [DispId(55)]
        int Height { get; [param: In] set; }

        [DispId(56)]
        bool ImmediateSearch { get; [param: In] set; }

        [DispId(57)]
        int Index { get; }

        [DispId(58)]
        string InitialColumn { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(59)]
        string InitialColumnForSearchAllColumns { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(60)]
        string InvisibleColumns { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(61)]
        int Left { get; [param: In] set; }

        [DispId(62)]
        string ListCaption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(63)]
        CscLocalizations ListCaptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(64)]
        int MaxDisplayResults { get; [param: In] set; }

        [DispId(65)]
        int MaxResults { get; [param: In] set; }

        [DispId(66)]
        int MinQuerySizeToAllowSearch { get; [param: In] set; }

        [DispId(67)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(68)]
        bool OptimizeForPrecision { get; [param: In] set; }

        [DispId(69)]
        bool RTL { get; [param: In] set; }

        [DispId(70)]
        int RightGap { get; [param: In] set; }

        [DispId(71)]
        bool SearchAsYouType { get; [param: In] set; }

        [DispId(72)]
        CscValidationButtonSearchMode SearchMode { get; [param: In] set; }

        [DispId(73)]
        string Shortcut { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(74)]
        bool ShowResultsByStep { get; [param: In] set; }

        [DispId(75)]
        int TabIndex { get; [param: In] set; }

        [DispId(76)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(77)]
        CscLocalizations TextLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(78)]
        int Top { get; [param: In] set; }

        [DispId(79)]
        CscValidationButtonType Type { get; [param: In] set; }

        [DispId(80)]
        int Width { get; [param: In] set; }

        [DispId(81)]
        CscValidationButtonWildcard WildcardType { get; [param: In] set; }
    }

    public partial class CscValidationButtonClass
    {
        [DispId(47)]
        public virtual extern bool AllowMultiselect { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(48)]
        public virtual extern int Anchoring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(49)]
        public virtual extern int BottomGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(50)]
        public virtual extern CscDBLookupConnectionType ConnType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(51)]
        public virtual extern string DataSource { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(52)]
        public virtual extern string DialogCaption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(53)]
        public virtual extern CscLocalizations DialogCaptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(54)]
        public virtual extern CscQueryEvalMode FuzzyEvalMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(55)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(56)]
        public virtual extern bool ImmediateSearch { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(57)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(58)]
        public virtual extern string InitialColumn { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(59)]
        public virtual extern string InitialColumnForSearchAllColumns { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(60)]
        public virtual extern string InvisibleColumns { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(61)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(62)]
        public virtual extern string ListCaption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(63)]
        public virtual extern CscLocalizations ListCaptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(64)]
        public virtual extern int MaxDisplayResults { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(65)]
        public virtual extern int MaxResults { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(66)]
        public virtual extern int MinQuerySizeToAllowSearch { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(67)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(68)]
        public virtual extern bool OptimizeForPrecision { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(69)]
        public virtual extern bool RTL { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(70)]
        public virtual extern int RightGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(71)]
        public virtual extern bool SearchAsYouType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(72)]
        public virtual extern CscValidationButtonSearchMode SearchMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(73)]
        public virtual extern string Shortcut { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(74)]
        public virtual extern bool ShowResultsByStep { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(75)]
        public virtual extern int TabIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(76)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(77)]
        public virtual extern CscLocalizations TextLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(78)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(79)]
        public virtual extern CscValidationButtonType Type { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(80)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(81)]
        public virtual extern CscValidationButtonWildcard WildcardType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscValidationButtons
    {
        [DispId(6)]
        int Count { get; }

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationButton ItemByIndex([In] int Index);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationButton ItemByTabIndex([In] int Index);
    }

    public partial class CscValidationButtonsClass
    {
        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationButton ItemByIndex([In] int Index);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationButton ItemByTabIndex([In] int Index);
    }

    public partial interface ICscValidationComboSettings
    {
        [DispId(5)]
        string DictionaryName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(6)]
        string DisplayDelimiter { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7)]
        CscComboboxFillStyle FillStyle { get; [param: In] set; }

        [DispId(8)]
        bool FreeContent { get; [param: In] set; }

        [DispId(9)]
        string ItemDelimiter { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(10)]
        bool ShowValueAndDescription { get; [param: In] set; }

        [DispId(11)]
        bool SortByDescription { get; [param: In] set; }

        [DispId(12)]
        bool UseDescriptions { get; [param: In] set; }

        [DispId(13)]
        string ValueDelimiter { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscValidationComboSettingsClass
    {
        [DispId(5)]
        public virtual extern string DictionaryName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(6)]
        public virtual extern string DisplayDelimiter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(7)]
        public virtual extern CscComboboxFillStyle FillStyle { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(8)]
        public virtual extern bool FreeContent { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(9)]
        public virtual extern string ItemDelimiter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(10)]
        public virtual extern bool ShowValueAndDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(11)]
        public virtual extern bool SortByDescription { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(12)]
        public virtual extern bool UseDescriptions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(13)]
        public virtual extern string ValueDelimiter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscValidationField
    {
        [DispId(17)]
        int Anchoring { get; [param: In] set; }

        [DispId(18)]
        int BottomGap { get; [param: In] set; }

        [DispId(19)]
        object DefaultAreaHeight { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(20)]
        object DefaultAreaLeft { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(21)]
        object DefaultAreaTop { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(22)]
        object DefaultAreaWidth { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(23)]
        string FieldName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(24)]
        CscValidationFieldStyle FieldStyle { get; }

        [DispId(25)]
        object FontDesc { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(26)]
        int Height { get; [param: In] set; }

        [DispId(27)]
        int Index { get; }

        [DispId(28)]
        int Left { get; [param: In] set; }

        [DispId(29)]
        int RightGap { get; [param: In] set; }

        [DispId(30)]
        int TabIndex { get; [param: In] set; }

        [DispId(31)]
        int Top { get; [param: In] set; }

        [DispId(32)]
        int Width { get; [param: In] set; }
    }

    public partial class CscValidationFieldClass
    {
        [DispId(17)]
        public virtual extern int Anchoring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(18)]
        public virtual extern int BottomGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(19)]
        public virtual extern object DefaultAreaHeight { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(20)]
        public virtual extern object DefaultAreaLeft { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(21)]
        public virtual extern object DefaultAreaTop { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(22)]
        public virtual extern object DefaultAreaWidth { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(23)]
        public virtual extern string FieldName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(24)]
        public virtual extern CscValidationFieldStyle FieldStyle { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(25)]
        public virtual extern object FontDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(26)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(27)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(28)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(29)]
        public virtual extern int RightGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(30)]
        public virtual extern int TabIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(31)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(32)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscValidationFieldLabel
    {
        [DispId(1)]
        int Anchoring { get; [param: In] set; }

        [DispId(2)]
        int BottomGap { get; [param: In] set; }

        [DispId(3)]
        string FieldName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        object FontDesc { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(5)]
        int Height { get; [param: In] set; }

        [DispId(6)]
        int Index { get; }

        [DispId(7)]
        int Left { get; [param: In] set; }

        [DispId(8)]
        bool RTL { get; [param: In] set; }

        [DispId(9)]
        int RightGap { get; [param: In] set; }

        [DispId(10)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(11)]
        int Top { get; [param: In] set; }

        [DispId(12)]
        int Width { get; [param: In] set; }
    }

    public partial class CscValidationFieldLabelClass
    {
        [DispId(1)]
        public virtual extern int Anchoring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern int BottomGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern string FieldName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        public virtual extern object FontDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(5)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(6)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(8)]
        public virtual extern bool RTL { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(9)]
        public virtual extern int RightGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(10)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(11)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(12)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscValidationFieldLabels
    {
        [DispId(6)]
        int Count { get; }

        [DispId(5)]
        bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationFieldLabel ItemByIndex([In] int Index);
    }

    public partial class CscValidationFieldLabelsClass
    {
        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationFieldLabel ItemByIndex([In] int Index);
    }

    public partial interface ICscValidationFields
    {
        [DispId(6)]
        int Count { get; }

        [DispId(5)]
        bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationField ItemByIndex([In] int Index);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationField ItemByTabIndex([In] int Index);
    }

    public partial class CscValidationFieldsClass
    {
        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationField ItemByIndex([In] int Index);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationField ItemByTabIndex([In] int Index);
    }

    public partial interface ICscValidationForm
    {
        [DispId(1)]
        int ActiveTabIndex { get; [param: In] set; }

        [DispId(2)]
        bool ButtonNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(3)]
        void CopyLayoutFromClass([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4)]
        void CopyLayoutFromInstance([In] int InstanceId);

        [DispId(5)]
        void CreateDefaultLayout();

        [DispId(6)]
        void CreateDefaultLayout2();

        [DispId(7)]
        string DefaultFieldFontDesc { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(8)]
        string DefaultLabelFontDesc { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        bool DetailedFieldStatus { get; [param: In] set; }

        [DispId(10)]
        bool GroupNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(11)]
        bool Initialized { get; }

        [DispId(12)]
        bool LabelNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(13)]
        CscMaskingSettings MaskingSettings { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14)]
        object OwnerClassId { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(15)]
        string SelectionPaneCaption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(16)]
        CscLocalizations SelectionPaneCaptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(17)]
        int SelectionPaneDocking { get; [param: In] set; }

        [DispId(18)]
        bool SelectionPaneVisible { get; [param: In] set; }

        [DispId(19)]
        CscFolderFieldsValidationSeparatorStyle SeparatorStyle { get; [param: In] set; }

        [DispId(20)]
        bool ShowTabHeaderFieldDetails { get; [param: In] set; }

        [DispId(21)]
        bool ShowToolTip { get; [param: In] set; }

        [DispId(22)]
        bool SupportCharacterExactEditing { get; [param: In] set; }

        [DispId(23)]
        bool SupportForceValid { get; [param: In] set; }

        [DispId(24)]
        bool TabsHorizontal { get; [param: In] set; }

        [DispId(25)]
        CscValidationTabs ValidationTabs { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(26)]
        bool ViewerPaneAllowUserDocking { get; [param: In] set; }

        [DispId(27)]
        string ViewerPaneCaption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(28)]
        CscLocalizations ViewerPaneCaptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(29)]
        int ViewerPaneDocking { get; [param: In] set; }

        [DispId(30)]
        bool ViewerPaneVisible { get; [param: In] set; }
    }

    public partial class CscValidationFormClass
    {
        [DispId(1)]
        public virtual extern int ActiveTabIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ButtonNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CopyLayoutFromClass([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CopyLayoutFromInstance([In] int InstanceId);

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CreateDefaultLayout();

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CreateDefaultLayout2();

        [DispId(7)]
        public virtual extern string DefaultFieldFontDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(8)]
        public virtual extern string DefaultLabelFontDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        public virtual extern bool DetailedFieldStatus { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool GroupNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(11)]
        public virtual extern bool Initialized { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool LabelNameExists([In, MarshalAs(UnmanagedType.BStr)] string NewValue);

        [DispId(13)]
        public virtual extern CscMaskingSettings MaskingSettings { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14)]
        public virtual extern object OwnerClassId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(15)]
        public virtual extern string SelectionPaneCaption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(16)]
        public virtual extern CscLocalizations SelectionPaneCaptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(17)]
        public virtual extern int SelectionPaneDocking { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(18)]
        public virtual extern bool SelectionPaneVisible { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(19)]
        public virtual extern CscFolderFieldsValidationSeparatorStyle SeparatorStyle { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(20)]
        public virtual extern bool ShowTabHeaderFieldDetails { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(21)]
        public virtual extern bool ShowToolTip { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(22)]
        public virtual extern bool SupportCharacterExactEditing { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(23)]
        public virtual extern bool SupportForceValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(24)]
        public virtual extern bool TabsHorizontal { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(25)]
        public virtual extern CscValidationTabs ValidationTabs { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(26)]
        public virtual extern bool ViewerPaneAllowUserDocking { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(27)]
        public virtual extern string ViewerPaneCaption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(28)]
        public virtual extern CscLocalizations ViewerPaneCaptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(29)]
        public virtual extern int ViewerPaneDocking { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(30)]
        public virtual extern bool ViewerPaneVisible { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscValidationGroup
    {
        [DispId(1)]
        bool AllowCollapse { get; [param: In] set; }

        [DispId(2)]
        int Anchoring { get; [param: In] set; }

        [DispId(3)]
        CscGroupBehaviour Behaviour { get; [param: In] set; }

        [DispId(4)]
        int BottomGap { get; [param: In] set; }

        [DispId(5)]
        int Height { get; [param: In] set; }

        [DispId(6)]
        int Index { get; }

        [DispId(7)]
        int Left { get; [param: In] set; }

        [DispId(8)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        bool RTL { get; [param: In] set; }

        [DispId(10)]
        int RightGap { get; [param: In] set; }

        [DispId(11)]
        int TabIndex { get; [param: In] set; }

        [DispId(12)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(13)]
        int Top { get; [param: In] set; }

        [DispId(14)]
        CscValidationButtons ValidationButtons { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(15)]
        CscValidationFieldLabels ValidationFieldLabels { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(16)]
        CscValidationFields ValidationFields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(17)]
        CscValidationLabels ValidationLabels { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(18)]
        CscValidationViewers ValidationViewers { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(19)]
        int Width { get; [param: In] set; }

        [DispId(40)]
        CscLocalizations TextLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscValidationGroupClass
    {
        [DispId(1)]
        public virtual extern bool AllowCollapse { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern int Anchoring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern CscGroupBehaviour Behaviour { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(4)]
        public virtual extern int BottomGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(5)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(6)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(8)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(9)]
        public virtual extern bool RTL { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(10)]
        public virtual extern int RightGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(11)]
        public virtual extern int TabIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(12)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(13)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(14)]
        public virtual extern CscValidationButtons ValidationButtons { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(15)]
        public virtual extern CscValidationFieldLabels ValidationFieldLabels { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(16)]
        public virtual extern CscValidationFields ValidationFields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(17)]
        public virtual extern CscValidationLabels ValidationLabels { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(18)]
        public virtual extern CscValidationViewers ValidationViewers { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(19)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(40)]
        public virtual extern CscLocalizations TextLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscValidationGroups
    {
        [DispId(1)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationGroup VG);

        [DispId(2)]
        int Count { get; }

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationGroup ItemByIndex([In] int Index);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationGroup ItemByTabIndex([In] int TabIndex);

        [DispId(5)]
        void Remove([In] int Index);
    }

    public partial class CscValidationGroupsClass
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationGroup VG);

        [DispId(2)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationGroup ItemByIndex([In] int Index);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationGroup ItemByTabIndex([In] int TabIndex);

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Remove([In] int Index);
    }

    public partial interface ICscValidationLabel
    {
        [DispId(1)]
        int Anchoring { get; [param: In] set; }

        [DispId(2)]
        int BottomGap { get; [param: In] set; }

        [DispId(3)]
        object FontDesc { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(4)]
        int Height { get; [param: In] set; }

        [DispId(5)]
        int Index { get; }

        [DispId(6)]
        int Left { get; [param: In] set; }

        [DispId(7)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(8)]
        bool RTL { get; [param: In] set; }

        [DispId(9)]
        int RightGap { get; [param: In] set; }

        [DispId(10)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(11)]
        int Top { get; [param: In] set; }

        [DispId(12)]
        int Width { get; [param: In] set; }

        [DispId(40)]
        CscLocalizations TextLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscValidationLabelClass
    {
        [DispId(1)]
        public virtual extern int Anchoring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern int BottomGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern object FontDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(4)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(5)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(7)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(8)]
        public virtual extern bool RTL { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(9)]
        public virtual extern int RightGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(10)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(11)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(12)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(40)]
        public virtual extern CscLocalizations TextLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscValidationLabels
    {
        [DispId(5)]
        int Count { get; }

        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationLabel ItemByIndex([In] int Index);
    }

    public partial class CscValidationLabelsClass
    {
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationLabel ItemByIndex([In] int Index);
    }

    public partial interface ICscValidationMethod
    {
        [DispId(1000)]
        int FieldCount { get; [param: In] set; }

        [DispId(1001)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string FieldName([In] int Index);

        [DispId(1002)]
        bool IsSingleFieldMethod { get; }

        [DispId(1003)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        object TypeDisplayName { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1005)]
        string TypeName { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscDateValidationClass
    {
        [DispId(1000)]
        public virtual extern int FieldCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FieldName([In] int Index);

        [DispId(1002)]
        public virtual extern bool IsSingleFieldMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1003)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        public virtual extern object TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1005)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscInvoiceValidationClass
    {
        [DispId(1000)]
        public virtual extern int FieldCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FieldName([In] int Index);

        [DispId(1002)]
        public virtual extern bool IsSingleFieldMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1003)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        public virtual extern object TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1005)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscMultiFieldScriptValidationClass
    {
        [DispId(1000)]
        public virtual extern int FieldCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FieldName([In] int Index);

        [DispId(1002)]
        public virtual extern bool IsSingleFieldMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1003)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        public virtual extern object TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1005)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscRegExpValidationClass
    {
        [DispId(1000)]
        public virtual extern int FieldCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FieldName([In] int Index);

        [DispId(1002)]
        public virtual extern bool IsSingleFieldMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1003)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        public virtual extern object TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1005)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscValidationMethodClass
    {
        [DispId(1000)]
        public virtual extern int FieldCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FieldName([In] int Index);

        [DispId(1002)]
        public virtual extern bool IsSingleFieldMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1003)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1004)]
        public virtual extern object TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1005)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscValidationMethods
    {
        [DispId(13)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscValidationMethod ItemByIndex([In] int Index);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscValidationMethod ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        ICscValidationMethod this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        ICscValidationMethod this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscValidationMethodsClass
    {
        [DispId(13)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscValidationMethod ItemByIndex([In] int Index);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscValidationMethod ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern ICscValidationMethod this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        public virtual extern ICscValidationMethod this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscValidationRules
    {
        [DispId(13)]
        int Count { get; }

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationRule ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        CscValidationRule this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscValidationRulesClass
    {
        [DispId(13)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationRule ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(0)]
        public virtual extern CscValidationRule this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscValidationTab
    {
        [DispId(8)]
        int Height { get; [param: In] set; }

        [DispId(9)]
        object IndexOnValidationForm { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(10)]
        bool TabSizeInitialized { get; [param: In] set; }

        [DispId(11)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(12)]
        CscLocalizations TextLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(13)]
        CscValidationButtons ValidationButtons { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14)]
        CscValidationFieldLabels ValidationFieldLabels { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(15)]
        ICscValidationFields ValidationFields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(16)]
        ICscValidationGroups ValidationGroups { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(17)]
        CscValidationLabels ValidationLabels { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(18)]
        ICscValidationTables ValidationTables { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(19)]
        CscValidationViewers ValidationViewers { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(20)]
        int Width { get; [param: In] set; }
    }

    public partial class CscValidationTabClass
    {
        [DispId(8)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(9)]
        public virtual extern object IndexOnValidationForm { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(10)]
        public virtual extern bool TabSizeInitialized { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(11)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(12)]
        public virtual extern CscLocalizations TextLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(13)]
        public virtual extern CscValidationButtons ValidationButtons { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14)]
        public virtual extern CscValidationFieldLabels ValidationFieldLabels { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(15)]
        public virtual extern ICscValidationFields ValidationFields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(16)]
        public virtual extern ICscValidationGroups ValidationGroups { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(17)]
        public virtual extern CscValidationLabels ValidationLabels { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(18)]
        public virtual extern ICscValidationTables ValidationTables { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(19)]
        public virtual extern CscValidationViewers ValidationViewers { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(20)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscValidationTable
    {
        [DispId(1)]
        int Anchoring { get; [param: In] set; }

        [DispId(2)]
        bool AutoFittingColumns { get; [param: In] set; }

        [DispId(3)]
        int BottomGap { get; [param: In] set; }

        [DispId(4)]
        string Caption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(5)]
        string FieldName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(6)]
        int Height { get; [param: In] set; }

        [DispId(7)]
        int Index { get; }

        [DispId(8)]
        int Left { get; [param: In] set; }

        [DispId(9)]
        int RightGap { get; [param: In] set; }

        [DispId(10)]
        int TabIndex { get; [param: In] set; }

        [DispId(11)]
        string TableModelName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(12)]
        bool TableSizeInitialized { get; [param: In] set; }

        [DispId(13)]
        bool ToolbarVisible { get; [param: In] set; }

        [DispId(14)]
        int Top { get; [param: In] set; }

        [DispId(15)]
        CscValidationTableColumns ValidationTableColumns { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(16)]
        int Width { get; [param: In] set; }

        [DispId(40)]
        CscLocalizations CaptionLocalizations { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscValidationTableClass
    {
        [DispId(1)]
        public virtual extern int Anchoring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern bool AutoFittingColumns { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern int BottomGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(4)]
        public virtual extern string Caption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(5)]
        public virtual extern string FieldName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(6)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(7)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(8)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(9)]
        public virtual extern int RightGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(10)]
        public virtual extern int TabIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(11)]
        public virtual extern string TableModelName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(12)]
        public virtual extern bool TableSizeInitialized { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(13)]
        public virtual extern bool ToolbarVisible { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(14)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(15)]
        public virtual extern CscValidationTableColumns ValidationTableColumns { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(16)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(40)]
        public virtual extern CscLocalizations CaptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscValidationTableColumn
    {
        [DispId(1)]
        object ColumnID { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(2)]
        CscValidationTableColumnStyle ColumnStyle { get; [param: In] set; }

        [DispId(3)]
        int ColumnWidth { get; [param: In] set; }

        [DispId(4)]
        CscValidationComboSettings ComboSettings { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(5)]
        bool ReadOnly { get; [param: In] set; }
    }

    public partial class CscValidationTableColumnClass
    {
        [DispId(1)]
        public virtual extern object ColumnID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(2)]
        public virtual extern CscValidationTableColumnStyle ColumnStyle { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern int ColumnWidth { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(4)]
        public virtual extern CscValidationComboSettings ComboSettings { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(5)]
        public virtual extern bool ReadOnly { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscValidationTableColumns
    {
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationTableColumn ItemByID([In] int ID);
    }

    public partial class CscValidationTableColumnsClass
    {
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTableColumn ItemByID([In] int ID);
    }

    public partial interface ICscValidationTables
    {
        [DispId(7)]
        int Count { get; }

        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationTable ItemByIndex([In] int Index);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationTable ItemByTabIndex([In] int Index);
    }

    public partial class CscValidationTablesClass
    {
        [DispId(7)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTable ItemByIndex([In] int Index);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTable ItemByTabIndex([In] int Index);
    }

    public partial interface ICscValidationTabs
    {
        [DispId(6)]
        int Count { get; }

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationTab ItemByIndex([In] int Index);
    }

    public partial class CscValidationTabsClass
    {
        [DispId(6)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTab ItemByIndex([In] int Index);
    }

    public partial interface ICscValidationViewer
    {
        [DispId(1)]
        int Anchoring { get; [param: In] set; }

        [DispId(2)]
        int BottomGap { get; [param: In] set; }

        [DispId(3)]
        string FieldName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        int Height { get; [param: In] set; }

        [DispId(5)]
        int Index { get; }

        [DispId(6)]
        int Left { get; [param: In] set; }

        [DispId(7)]
        int RightGap { get; [param: In] set; }

        [DispId(8)]
        int Top { get; [param: In] set; }

        [DispId(9)]
        int Width { get; [param: In] set; }
    }

    public partial class CscValidationViewerClass
    {
        [DispId(1)]
        public virtual extern int Anchoring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern int BottomGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(3)]
        public virtual extern string FieldName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(5)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(7)]
        public virtual extern int RightGap { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(8)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(9)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial interface ICscValidationViewers
    {
        [DispId(5)]
        int Count { get; }

        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationViewer ItemByIndex([In] int Index);

        [DispId(40)]
        bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial class CscValidationViewersClass
    {
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationViewer ItemByIndex([In] int Index);

        [DispId(40)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial interface ICscVerificationField
    {
        [DispId(1)]
        int Anchoring { get; }

        [DispId(2)]
        string FieldName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        string FontDesc { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        int Height { get; }

        [DispId(5)]
        int Left { get; }

        [DispId(6)]
        bool ReadOnly { get; }

        [DispId(7)]
        int Top { get; }

        [DispId(8)]
        CscVerificationMode VerificationMode { get; }

        [DispId(9)]
        int Width { get; }
    }

    public partial class CscVerificationFieldClass
    {
        [DispId(1)]
        public virtual extern int Anchoring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern string FieldName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        public virtual extern string FontDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(4)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6)]
        public virtual extern bool ReadOnly { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(8)]
        public virtual extern CscVerificationMode VerificationMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(9)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscVerificationFields
    {
        [DispId(5)]
        int Count { get; }

        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscVerificationField ItemByIndex([In] int Index);
    }

    public partial class CscVerificationFieldsClass
    {
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscVerificationField ItemByIndex([In] int Index);
    }

    public partial interface ICscVerificationLabels
    {
        [DispId(1)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscVerificationLabel ItemByIndex([In] int Index);
    }

    public partial class CscVerificationLabelsClass
    {
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscVerificationLabel ItemByIndex([In] int Index);
    }

    public partial interface ICscVerificationForm
    {
        [DispId(1)]
        CscVerificationFields Fields { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscVerificationField GetField([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscVerificationLabel GetLabel([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4)]
        CscVerificationLabels Labels { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(5)]
        void ScriptFireAfterFieldChanged([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument, [In, MarshalAs(UnmanagedType.Interface)] CscXDocField XDocField);

        [DispId(6)]
        void ScriptFireAfterFieldConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument, [In, MarshalAs(UnmanagedType.Interface)] CscXDocField XDocField);

        [DispId(7)]
        void ScriptFireBeforeFieldGetFocus([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument, [In, MarshalAs(UnmanagedType.BStr)] string Name, [In, MarshalAs(UnmanagedType.BStr)] string Name2);

        [DispId(8)]
        void ScriptFireDocumentLoaded([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument);

        [DispId(9)]
        void ScriptFireFieldGotFocus([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument, [In, MarshalAs(UnmanagedType.Interface)] CscXDocField XDocField);

        [DispId(10)]
        CscFolderFieldsValidationSeparatorStyle SeparatorStyle { get; }
    }

    public partial class CscVerificationFormClass
    {
        [DispId(1)]
        public virtual extern CscVerificationFields Fields { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscVerificationField GetField([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscVerificationLabel GetLabel([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4)]
        public virtual extern CscVerificationLabels Labels { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ScriptFireAfterFieldChanged([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument, [In, MarshalAs(UnmanagedType.Interface)] CscXDocField XDocField);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ScriptFireAfterFieldConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument, [In, MarshalAs(UnmanagedType.Interface)] CscXDocField XDocField);

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ScriptFireBeforeFieldGetFocus([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument, [In, MarshalAs(UnmanagedType.BStr)] string Name, [In, MarshalAs(UnmanagedType.BStr)] string Name2);

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ScriptFireDocumentLoaded([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument);

        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ScriptFireFieldGotFocus([In, MarshalAs(UnmanagedType.Interface)] CscXDocument XDocument, [In, MarshalAs(UnmanagedType.Interface)] CscXDocField XDocField);

        [DispId(10)]
        public virtual extern CscFolderFieldsValidationSeparatorStyle SeparatorStyle { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscVerificationLabel
    {
        [DispId(1)]
        int Anchoring { get; }

        [DispId(2)]
        string FontDesc { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        int Height { get; }

        [DispId(4)]
        int Left { get; }

        [DispId(5)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(7)]
        int Top { get; }

        [DispId(8)]
        int Width { get; }
    }

    public partial class CscVerificationLabelClass
    {
        [DispId(1)]
        public virtual extern int Anchoring { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2)]
        public virtual extern string FontDesc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(4)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(7)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(8)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscView
    {
        [DispId(1)]
        void Save([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        [DispId(3)]
        int ClassID { get; }

        [DispId(4)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(5)]
        string ClsResultRepTag { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscXDocNode
    {
        [DispId(1)]
        bool DeleteFieldsOnLoad { get; [param: In] set; }

        [DispId(2)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)]
        void SetFileName([In, MarshalAs(UnmanagedType.Struct)] object XDCFilePath, [In] CscXDocNodeFileType NodeFileType);

        [DispId(4)]
        void UnloadDocument();

        [DispId(5)]
        CscXDocument XDoc { [return: MarshalAs(UnmanagedType.Interface)] get; [param: In, MarshalAs(UnmanagedType.Interface)] set; }
    }

    public partial class CscXDocNodeClass
    {
        [DispId(1)]
        public virtual extern bool DeleteFieldsOnLoad { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(2)]
        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SetFileName([In, MarshalAs(UnmanagedType.Struct)] object XDCFilePath, [In] CscXDocNodeFileType NodeFileType);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void UnloadDocument();

        [DispId(5)]
        public virtual extern CscXDocument XDoc { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Interface)] set; }
    }

    public partial interface ICscXmlNode
    {
        [DispId(1)]
        string Content { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXmlNode CreateChild([In, MarshalAs(UnmanagedType.BStr)] string Key);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXmlNodes FilterChildNodes([In, MarshalAs(UnmanagedType.BStr)] string Key);
    }

    public partial class CscXmlNodeClass
    {
        [DispId(1)]
        public virtual extern string Content { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXmlNode CreateChild([In, MarshalAs(UnmanagedType.BStr)] string Key);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXmlNodes FilterChildNodes([In, MarshalAs(UnmanagedType.BStr)] string Key);
    }

    public partial interface ICscXmlNodes
    {
        [DispId(1)]
        int Count { get; }

        [DispId(0)]
        CscXmlNode this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscXmlNodesClass
    {
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscXmlNode this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface IMpsImageCleanupProfiles
    {
        [DispId(4)]
        int Count { get; }
        [DispId(0)]
        IMpsImageCleanupProfile this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1)]
        object Clone { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(2)]
        void Copy([In, MarshalAs(UnmanagedType.Struct)] object CleanupProfiles);

        [DispId(3)]
        int GetNextId([In] bool Arg1);
    }

    public partial interface IMpsRecogProfile
    {
        [DispId(1)]
        string ClassName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        object Displayname { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(3)]
        int FeatureLicenseId { get; }

        [DispId(4)]
        int ID { get; }

        [DispId(5)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(6)]
        object Subtype { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(7)]
        object Type { [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial interface IMpsRecogProfiles
    {
        [DispId(1)]
        void Append([In, MarshalAs(UnmanagedType.Struct)] object NewProfile);

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        MpsRecogProfiles Clone();

        [DispId(3)]
        void Copy([In, MarshalAs(UnmanagedType.Interface)] MpsRecogProfiles MpsRecogProfiles);

        [DispId(4)]
        int Count { get; }

        [DispId(5)]
        int DefaultProfileIdPr { get; }

        [DispId(6)]
        int DefaultProfileIdZrOcr { get; }

        [DispId(7)]
        object DefaultProfileIdZrOmr { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(8)]
        int GetNextId([In] bool Arg1);

        [DispId(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        IMpsRecogProfile ItemByID([In] int ID);

        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ItemExistsById([In, MarshalAs(UnmanagedType.Struct)] object HandPrintProfileID);

        [DispId(11)]
        void RemoveById([In, MarshalAs(UnmanagedType.Struct)] object ID);

        [DispId(12)]
        bool UsesOcrFeatureId([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string ProjClarity);

        [DispId(0)]
        IMpsRecogProfile this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14)]
        [return: MarshalAs(UnmanagedType.Interface)]
        IMpsRecogProfile get_ItemByID([In] int ID);
    }

    public partial class MpsRecogProfilesClass
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Append([In, MarshalAs(UnmanagedType.Struct)] object NewProfile);

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern MpsRecogProfiles Clone();

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Copy([In, MarshalAs(UnmanagedType.Interface)] MpsRecogProfiles MpsRecogProfiles);

        [DispId(4)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5)]
        public virtual extern int DefaultProfileIdPr { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(6)]
        public virtual extern int DefaultProfileIdZrOcr { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7)]
        public virtual extern object DefaultProfileIdZrOmr { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetNextId([In] bool Arg1);

        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IMpsRecogProfile ItemByID([In] int ID);

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ItemExistsById([In, MarshalAs(UnmanagedType.Struct)] object HandPrintProfileID);

        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void RemoveById([In, MarshalAs(UnmanagedType.Struct)] object ID);

        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesOcrFeatureId([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string ProjClarity);

        [DispId(0)]
        public virtual extern IMpsRecogProfile this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IMpsRecogProfile get_ItemByID([In] int ID);
    }

    public partial interface ICscValidationRule
    {
        [DispId(1)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1000)]
        bool Derived { get; }
        [DispId(1001)]
        int Index { get; }
    }

    public partial class CscValidationRuleClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1000)]
        public virtual extern bool Derived { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        [DispId(1001)]
        public virtual extern int Index { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial interface ICscFieldGroup
    {
        [DispId(1)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(2)]
        string GUID { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(3)]
        bool IsDerived { get; }
        [DispId(4)]
        int Count { get; }
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscFieldDef get_Field([In] int Index);
    }

    public partial class CscFieldGroupClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(2)]
        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(3)]
        public virtual extern bool IsDerived { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        [DispId(4)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscFieldDef get_Field([In] int Index);
    }

    public partial interface ICscFieldGroups
    {
        [DispId(1)]
        int Count { get; }
        [DispId(0)]
        CscFieldGroup this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscFieldGroupsClass
    {
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        [DispId(0)]
        public virtual extern CscFieldGroup this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscScriptVariable
    {
        [DispId(1)]
        string Key { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        string Value { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscScriptVariableClass
    {
        [DispId(1)]
        public virtual extern string Key { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)]
        public virtual extern string Value { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface IMpsImageCleanupProfile
    {
        [DispId(1)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscFieldFormatter
    {
        [DispId(1)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscFieldFormatterClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscDateFormatterClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscNumberFormatterClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscScriptFormatterClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscVatIDFormatterClass
    {
        [DispId(1)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscScriptVariables
    {
        [DispId(4)]
        int Count { get; }
    }

    public partial class CscScriptVariablesClass
    {
        [DispId(4)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    // Members that the designer (119) uses.
    public partial interface ICscProject
    {
        [DispId(300)]
        double MinConfidence { get; [param: In] set; }

        [DispId(301)]
        bool IsInvoiceProject { get; [param: In] set; }

        [DispId(302)]
        bool DocumentSeparationTwoSided { get; [param: In] set; }

        [DispId(303)]
        CscScriptVariables ScriptResources { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(304)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscClass ClassByIndex([In] int Index);

        [DispId(305)]
        CscResultMatrixExceptions ResultMatrixExceptions { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(306)]
        CscViewTypes ViewTypes { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(307)]
        bool CheckPassword { get; [param: In] set; }

        [DispId(308)]
        CscFolderDef RootFolder { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(309)]
        CscViews Views { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(310)]
        string DesignLanguage { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(311)]
        int ProjectVersionMajor { get; }

        [DispId(312)]
        int ProjectVersionMinor { get; }

        [DispId(313)]
        int SoftwareVersionMajor { get; }

        [DispId(314)]
        int SoftwareVersionMinor { get; }

        [DispId(315)]
        bool SkipLoadErrors { get; [param: In] set; }

        [DispId(316)]
        string LastTestFolder { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscProjectClass
    {
        [DispId(300)]
        public virtual extern double MinConfidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(301)]
        public virtual extern bool IsInvoiceProject { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(302)]
        public virtual extern bool DocumentSeparationTwoSided { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(303)]
        public virtual extern CscScriptVariables ScriptResources { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(304), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscClass ClassByIndex([In] int Index);

        [DispId(305)]
        public virtual extern CscResultMatrixExceptions ResultMatrixExceptions { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(306)]
        public virtual extern CscViewTypes ViewTypes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(307)]
        public virtual extern bool CheckPassword { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(308)]
        public virtual extern CscFolderDef RootFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(309)]
        public virtual extern CscViews Views { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(310)]
        public virtual extern string DesignLanguage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(311)]
        public virtual extern int ProjectVersionMajor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(312)]
        public virtual extern int ProjectVersionMinor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(313)]
        public virtual extern int SoftwareVersionMajor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(314)]
        public virtual extern int SoftwareVersionMinor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(315)]
        public virtual extern bool SkipLoadErrors { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(316)]
        public virtual extern string LastTestFolder { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    // The view (classifier) types that a project offers, which the designer (119) lists when a view is added.
    [ComImport, Guid("5E0C8B52-7A41-4C6B-9D0E-3F2A1B7C9D14"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscViewTypes
    {
        [DispId(1)]
        int Count { get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Name([In] int Index);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string DisplayName([In] int Index);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ExternalRepTag([In] int Index);
    }

    [ComImport, Guid("9B3D6E21-4C8F-4A7E-B2D5-6F1E0A3C8B47"), CoClass(typeof(CscViewTypesClass))]
    public partial interface CscViewTypes : ICscViewTypes
    {
    }

    [ComImport, Guid("C2F47A19-8E3B-4D60-A5C1-7B9D2E4F6A83"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscViewTypesClass : ICscViewTypes, CscViewTypes
    {
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Name([In] int Index);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string DisplayName([In] int Index);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ExternalRepTag([In] int Index);
    }

    // The project's views (classifiers), counted from 1, which the designer (119) lists, trains and saves.
    [ComImport, Guid("3D8F1C26-5B7A-4E93-A0C4-8E2B6F19D753"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscViews
    {
        [DispId(1)]
        int Count { get; }

        [DispId(0)]
        ICscView this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        ICscView this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscView ItemByIndex([In] int Index);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscView ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ItemName([In] int Index);

        [DispId(5)]
        bool ItemNameExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    [ComImport, Guid("6A2E9F47-1C3B-4D85-B7E0-2F4C8A61D9B3"), CoClass(typeof(CscViewsClass))]
    public partial interface CscViews : ICscViews
    {
    }

    [ComImport, Guid("B48C3E15-9D27-4F6A-8E1B-5C7D0A2F3E69"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscViewsClass : ICscViews, CscViews
    {
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern ICscView this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0)]
        public virtual extern ICscView this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscView ItemByIndex([In] int Index);

        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscView ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ItemName([In] int Index);

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ItemNameExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial interface ICscView
    {
        [DispId(6)]
        string TypeName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(7)]
        string TypeDisplayName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(8)]
        string ExternalRepTag { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    // Members that the designer (119) uses.
    public partial interface ICscResult
    {
        [DispId(300)]
        int FinalClassCount { get; }
        [DispId(301)]
        int NumberOfConfidences { get; }
        [DispId(302)]
        int FinalClassId([In] int Index);
        [DispId(303)]
        int BestClassId([In] int Index);
        [DispId(304)]
        float Confidence([In] int ClassId);

        [DispId(306)]
        float BestConfidence([In] int Index);
        [DispId(305)]
        CscResultType ResultType([In] int ClassID);
    }

    public partial class CscResultClass
    {
        [DispId(300)]
        public virtual extern int FinalClassCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        [DispId(301)]
        public virtual extern int NumberOfConfidences { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        [DispId(302), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int FinalClassId([In] int Index);
        [DispId(303), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int BestClassId([In] int Index);
        [DispId(304), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern float Confidence([In] int ClassId);

        [DispId(306), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern float BestConfidence([In] int Index);
        [DispId(305), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern CscResultType ResultType([In] int ClassID);
    }

    // Members that the designer (119) uses.
    public partial interface ICscDocNodes
    {
        [DispId(300)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscDocNode ItemByIndex([In] int Index);
    }

    public partial class CscDocNodesClass
    {
        [DispId(300), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDocNode ItemByIndex([In] int Index);
    }

    // Members that the designer (119) uses.
    public partial interface ICscResultMatrixExceptions
    {
        [DispId(5)]
        int Count { get; }

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscResultMatrixException ItemByIndex([In] int Index);

        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscResultMatrixException Item([In] int DestinationClassID, [In] int SourceClassID);
    }

    public partial class CscResultMatrixExceptionsClass
    {
        [DispId(5)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscResultMatrixException ItemByIndex([In] int Index);

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscResultMatrixException Item([In] int DestinationClassID, [In] int SourceClassID);
    }

    // Members that the code calls late-bound (an undeclared member of these dispatch interfaces): declared here, so
    // that the calls are bound early and reach the engine through its interface, typed as the callers use them.
    public partial interface ICscProject
    {
        [DispId(1373)]
        CscADSClassificationMode ADSClassificationMode { get; [param: In] set; }

        [DispId(1374)]
        string ADSImportPath { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1375)]
        bool AllowRotationByOcr { get; [param: In] set; }

        [DispId(1376)]
        bool AutoExportScript { get; [param: In] set; }

        [DispId(1377)]
        bool AutoRotation { get; [param: In] set; }

        [DispId(1378)]
        bool AutoXDocClassification { get; [param: In] set; }

        [DispId(1379)]
        bool DisplayClassComboInValidation { get; [param: In] set; }

        [DispId(1380)]
        bool DocumentReviewAllowCustomKeys { get; [param: In] set; }

        [DispId(1381)]
        bool DocumentReviewAllowCustomMenu { get; [param: In] set; }

        [DispId(1382)]
        CscMainMenus DocumentReviewMainMenus { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1383)]
        bool ForFormsLicenseResolved([In] bool FormsLicense);

        [DispId(1384)]
        int GetMaximumFieldCount([MarshalAs(UnmanagedType.BStr)] out string ClassName);

        [DispId(1385)]
        bool HandleImagesBitonalInWeb { get; [param: In] set; }

        [DispId(1386)]
        bool HandleThumbnailsInFileSystemForWeb { get; [param: In] set; }

        [DispId(1387)]
        bool HasContentClassifierForLicensing { get; }

        [DispId(1388)]
        bool HasLayoutClassifierForLicensing { get; }

        [DispId(1389)]
        bool IsSimple { get; }

        [DispId(1390)]
        int MaxClassId { get; }

        [DispId(1391)]
        double MinContentConfidence { get; }

        [DispId(1392)]
        bool OLSpecificEnabledInServer { get; [param: In] set; }

        [DispId(1393)]
        object ParagraphDetectionParams { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1394)]
        int ProjectCheckSum { get; }

        [DispId(1395)]
        CscScriptExecutionModuleType ScriptExecutionModuleType { get; [param: In] set; }

        [DispId(1396)]
        CscStructureMethods StructureMethods { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1397)]
        bool TrackFieldPropertyChangesForExtraction { get; [param: In] set; }

        [DispId(1398)]
        CscUnclassifiedPagesTreatment UnclassifiedPagesTreatment { get; [param: In] set; }

        [DispId(1399)]
        bool UseHierarchicalRules { get; }

        [DispId(1400)]
        bool UseTableExtractionInValidation { get; [param: In] set; }

        [DispId(1401)]
        bool UsesClarityOcr([MarshalAs(UnmanagedType.BStr)] out string ProfileName);

        [DispId(1402)]
        bool UsesContentClassifier();

        [DispId(1403)]
        bool UsesCorrection([MarshalAs(UnmanagedType.BStr)] out string ClassName, [MarshalAs(UnmanagedType.BStr)] out string FieldName);

        [DispId(1404)]
        bool UsesDocumentReviewRules([MarshalAs(UnmanagedType.BStr)] out string ClassName, [MarshalAs(UnmanagedType.BStr)] out string FolderName);

        [DispId(1405)]
        bool UsesLayoutClassifier();

        [DispId(1406)]
        bool UsesTds();

        [DispId(1407)]
        bool UsesThinClients();

        [DispId(1408)]
        bool UsesValidationForms([MarshalAs(UnmanagedType.BStr)] out string ClassName);

        [DispId(1409)]
        bool UsesVerification([MarshalAs(UnmanagedType.BStr)] out string ClassName, [MarshalAs(UnmanagedType.BStr)] out string FieldName);

        [DispId(1410)]
        bool UsingNewClassifierSchema { get; }

        [DispId(1411)]
        bool WebBasedValidationLayoutEnabled { get; [param: In] set; }

        [DispId(1412)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscClass ClassByName([In, MarshalAs(UnmanagedType.BStr)] string ExtractionClass);

        [DispId(1413)]
        object OCRSettings { [return: MarshalAs(UnmanagedType.Struct)] get; [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1414)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object AllSubClasses([In] int ClassID);
    }

    public partial interface ICscStructureMethods
    {
        [DispId(13)]
        int Count { get; }

        [DispId(0)]
        CscStructureMethod this[[In] int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscStructureMethod ItemByIndex([In] int Index);

        [DispId(15)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscStructureMethod ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial interface ICscMainMenus
    {
        [DispId(4)]
        int Count { get; }

        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscMainMenu ItemByIndex([In] int Index);
    }

    public partial interface ICscMainMenu
    {
        [DispId(9)]
        string Caption { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscDocNode
    {
        [DispId(10)]
        int ClsClassID { get; }

        [DispId(11)]
        CscDocNode Parent { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface ICscRepresentations
    {
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscRepresentation ItemByType([In, MarshalAs(UnmanagedType.BStr)] string RepTypeName);
    }

    public partial interface ICscFileDocSet
    {
        [DispId(105)]
        bool Recursive { get; [param: In] set; }
    }

    public partial interface ICscFieldDef
    {
        [DispId(1119)]
        bool AllowEmptyTables { get; [param: In] set; }

        [DispId(1120)]
        bool ColumnFormattingExists([In, MarshalAs(UnmanagedType.BStr)] string ColName);

        [DispId(1121)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscLocatorDef
    {
        [DispId(1013)]
        string DisplayName { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscValidationRule
    {
        [DispId(1002)]
        bool Active { get; [param: In] set; }

        [DispId(1003)]
        int DependentFieldsCount { get; }

        [DispId(1004)]
        bool IsTableRule { get; [param: In] set; }

        [DispId(1005)]
        bool MakeFieldValid { get; [param: In] set; }

        [DispId(1006)]
        bool SingleFieldRule { get; [param: In] set; }

        [DispId(1007)]
        string TableName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1008)]
        int ValidationMethodCount { get; }

        [DispId(1009)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ValidationMethodName([In] int Index);
    }

    public partial interface ICscFieldFormatter
    {
        [DispId(21)]
        string TypeName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(22)]
        string TypeDisplayName { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscDateFormatter
    {
        [DispId(1000)]
        bool AllowEmptyField { get; [param: In] set; }

        [DispId(1001)]
        CscAmbiguousDateDetection AmbiguousDateDetection { get; [param: In] set; }

        [DispId(1002)]
        CscAmbiguousDateFormats AmbiguousDateFormat([In] int Index);

        [DispId(1003)]
        int AmbiguousDateFormatCount { get; }

        [DispId(1004)]
        CscDateFormatDelimiter DateFormatDelimiter { get; [param: In] set; }

        [DispId(1005)]
        CscDateFormatType DateFormatType { get; [param: In] set; }

        [DispId(1006)]
        int MaxAcceptableYear { get; [param: In] set; }

        [DispId(1007)]
        int MinAcceptableYear { get; [param: In] set; }

        [DispId(1008)]
        string MonthDictionaryName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1009)]
        int TwoDigitSwitchYear { get; [param: In] set; }
    }

    public partial interface ICscNumberFormatter
    {
        [DispId(1000)]
        string AllowedDelimiter { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1001)]
        string NotAllowedDelimiter { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1002)]
        int MaxPrefixLength { get; [param: In] set; }

        [DispId(1003)]
        int MinRequiredNumberLen { get; [param: In] set; }

        [DispId(1004)]
        int MaxAllowedNumberLen { get; [param: In] set; }
    }

    public partial interface ICscPercentageFormatter
    {
        [DispId(1001)]
        bool AllowEmptyField { get; [param: In] set; }

        [DispId(1002)]
        int NumberDecimalPlaces { get; [param: In] set; }

        [DispId(1003)]
        CscAmountFormatType PercentageFormat { get; [param: In] set; }
    }

    public partial interface ICscScriptFormatter
    {
        [DispId(1000)]
        CscScriptFormatterEventType ScriptEventType { get; [param: In] set; }
    }

    public partial interface ICscMultiFieldScriptValidation
    {
        [DispId(1000)]
        CscScriptValidationEventType ScriptEventType { get; [param: In] set; }
    }

    public partial interface ICscSingleFieldScriptValidation
    {
        [DispId(21)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(22)]
        string TypeName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(23)]
        object TypeDisplayName { [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial interface ICscDatabase
    {
        [DispId(106)]
        bool ADBSCheckForSettingChanges();

        [DispId(107)]
        string AssetFilename { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(108)]
        CscConnection Connection { [return: MarshalAs(UnmanagedType.Interface)] get; [param: In, MarshalAs(UnmanagedType.Interface)] set; }

        [DispId(109)]
        void CopyFrom([In, MarshalAs(UnmanagedType.Interface)] CscDatabase Source);

        [DispId(110)]
        string DatabasePath { [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(111)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscNetworkCredential GetHostCredentials([In] int nHostIndex);

        [DispId(112)]
        void SetHostCredentials([In] int nHostIndex, [In, MarshalAs(UnmanagedType.Interface)] CscNetworkCredential Credentials);

        [DispId(113)]
        [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
        string[] GetRecordData64([In] long RecordID);

        [DispId(114)]
        int InvalidRecordCount { get; }

        [DispId(115)]
        CscInitializationState State { get; [param: In] set; }

        [DispId(116)]
        string TextFilename { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscDictionary
    {
        [DispId(1004)]
        string AdditionalDelimiterChars { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1005)]
        bool AutoUpdate { get; [param: In] set; }

        [DispId(1006)]
        CscNetworkCredential Credentials { [return: MarshalAs(UnmanagedType.Interface)] get; [param: In, MarshalAs(UnmanagedType.Interface)] set; }

        [DispId(1007)]
        bool IgnoreCase { get; [param: In] set; }

        [DispId(1008)]
        string ImportFilename { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1009)]
        string RemoveChars { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface ICscExtractionMethod
    {
        [DispId(26)]
        int GetFeatureLicenseID();

        [DispId(27)]
        void StartTraining([In] bool ResetAll);

        [DispId(28)]
        void StopTraining();

        [DispId(29)]
        void TrainDocument([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex);

        [DispId(30)]
        bool ValidateTrainingDocument([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex, [MarshalAs(UnmanagedType.BStr)] out string ValidationError);
    }

    public partial class CscDatabaseClass
    {
        [DispId(106), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ADBSCheckForSettingChanges();

        [DispId(107)]
        public virtual extern string AssetFilename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(108)]
        public virtual extern CscConnection Connection { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Interface)] set; }

        [DispId(109), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CopyFrom([In, MarshalAs(UnmanagedType.Interface)] CscDatabase Source);

        [DispId(110)]
        public virtual extern string DatabasePath { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(111), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscNetworkCredential GetHostCredentials([In] int nHostIndex);

        [DispId(112), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void SetHostCredentials([In] int nHostIndex, [In, MarshalAs(UnmanagedType.Interface)] CscNetworkCredential Credentials);

        [DispId(113), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
        public virtual extern string[] GetRecordData64([In] long RecordID);

        [DispId(114)]
        public virtual extern int InvalidRecordCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(115)]
        public virtual extern CscInitializationState State { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(116)]
        public virtual extern string TextFilename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscDateFormatterClass
    {
        [DispId(21)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(22)]
        public virtual extern string TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(1000)]
        public virtual extern bool AllowEmptyField { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1001)]
        public virtual extern CscAmbiguousDateDetection AmbiguousDateDetection { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1002), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern CscAmbiguousDateFormats AmbiguousDateFormat([In] int Index);

        [DispId(1003)]
        public virtual extern int AmbiguousDateFormatCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1004)]
        public virtual extern CscDateFormatDelimiter DateFormatDelimiter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1005)]
        public virtual extern CscDateFormatType DateFormatType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1006)]
        public virtual extern int MaxAcceptableYear { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1007)]
        public virtual extern int MinAcceptableYear { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1008)]
        public virtual extern string MonthDictionaryName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1009)]
        public virtual extern int TwoDigitSwitchYear { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial class CscDictionaryClass
    {
        [DispId(1004)]
        public virtual extern string AdditionalDelimiterChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1005)]
        public virtual extern bool AutoUpdate { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1006)]
        public virtual extern CscNetworkCredential Credentials { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Interface)] set; }

        [DispId(1007)]
        public virtual extern bool IgnoreCase { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1008)]
        public virtual extern string ImportFilename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1009)]
        public virtual extern string RemoveChars { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscDocNodeClass
    {
        [DispId(10)]
        public virtual extern int ClsClassID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(11)]
        public virtual extern CscDocNode Parent { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class CscExtractionMethodClass
    {
        [DispId(26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetFeatureLicenseID();

        [DispId(27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void StartTraining([In] bool ResetAll);

        [DispId(28), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void StopTraining();

        [DispId(29), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void TrainDocument([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex);

        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ValidateTrainingDocument([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex, [MarshalAs(UnmanagedType.BStr)] out string ValidationError);
    }

    public partial class CscFieldDefClass
    {
        [DispId(1119)]
        public virtual extern bool AllowEmptyTables { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1120), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ColumnFormattingExists([In, MarshalAs(UnmanagedType.BStr)] string ColName);

        [DispId(1121)]
        public virtual extern string Description { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscFieldFormatterClass
    {
        [DispId(21)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(22)]
        public virtual extern string TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscFileDocSetClass
    {
        [DispId(105)]
        public virtual extern bool Recursive { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial class CscLocatorDefClass
    {
        [DispId(1013)]
        public virtual extern string DisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscMainMenuClass
    {
        [DispId(9)]
        public virtual extern string Caption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscMainMenusClass
    {
        [DispId(4)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMainMenu ItemByIndex([In] int Index);
    }

    public partial class CscMultiFieldScriptValidationClass
    {
        [DispId(1000)]
        public virtual extern CscScriptValidationEventType ScriptEventType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial class CscNumberFormatterClass
    {
        [DispId(21)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(22)]
        public virtual extern string TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(1000)]
        public virtual extern string AllowedDelimiter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1001)]
        public virtual extern string NotAllowedDelimiter { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1002)]
        public virtual extern int MaxPrefixLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1003)]
        public virtual extern int MinRequiredNumberLen { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1004)]
        public virtual extern int MaxAllowedNumberLen { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial class CscPercentageFormatterClass
    {
        [DispId(22)]
        public virtual extern string TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(1001)]
        public virtual extern bool AllowEmptyField { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1002)]
        public virtual extern int NumberDecimalPlaces { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1003)]
        public virtual extern CscAmountFormatType PercentageFormat { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial class CscProjectClass
    {
        [DispId(1373)]
        public virtual extern CscADSClassificationMode ADSClassificationMode { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1374)]
        public virtual extern string ADSImportPath { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1375)]
        public virtual extern bool AllowRotationByOcr { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1376)]
        public virtual extern bool AutoExportScript { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1377)]
        public virtual extern bool AutoRotation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1378)]
        public virtual extern bool AutoXDocClassification { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1379)]
        public virtual extern bool DisplayClassComboInValidation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1380)]
        public virtual extern bool DocumentReviewAllowCustomKeys { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1381)]
        public virtual extern bool DocumentReviewAllowCustomMenu { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1382)]
        public virtual extern CscMainMenus DocumentReviewMainMenus { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1383), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ForFormsLicenseResolved([In] bool FormsLicense);

        [DispId(1384), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetMaximumFieldCount([MarshalAs(UnmanagedType.BStr)] out string ClassName);

        [DispId(1385)]
        public virtual extern bool HandleImagesBitonalInWeb { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1386)]
        public virtual extern bool HandleThumbnailsInFileSystemForWeb { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1387)]
        public virtual extern bool HasContentClassifierForLicensing { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1388)]
        public virtual extern bool HasLayoutClassifierForLicensing { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1389)]
        public virtual extern bool IsSimple { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1390)]
        public virtual extern int MaxClassId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1391)]
        public virtual extern double MinContentConfidence { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1392)]
        public virtual extern bool OLSpecificEnabledInServer { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1393)]
        public virtual extern object ParagraphDetectionParams { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1394)]
        public virtual extern int ProjectCheckSum { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1395)]
        public virtual extern CscScriptExecutionModuleType ScriptExecutionModuleType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1396)]
        public virtual extern CscStructureMethods StructureMethods { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1397)]
        public virtual extern bool TrackFieldPropertyChangesForExtraction { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1398)]
        public virtual extern CscUnclassifiedPagesTreatment UnclassifiedPagesTreatment { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1399)]
        public virtual extern bool UseHierarchicalRules { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1400)]
        public virtual extern bool UseTableExtractionInValidation { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1401), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesClarityOcr([MarshalAs(UnmanagedType.BStr)] out string ProfileName);

        [DispId(1402), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesContentClassifier();

        [DispId(1403), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesCorrection([MarshalAs(UnmanagedType.BStr)] out string ClassName, [MarshalAs(UnmanagedType.BStr)] out string FieldName);

        [DispId(1404), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesDocumentReviewRules([MarshalAs(UnmanagedType.BStr)] out string ClassName, [MarshalAs(UnmanagedType.BStr)] out string FolderName);

        [DispId(1405), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesLayoutClassifier();

        [DispId(1406), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesTds();

        [DispId(1407), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesThinClients();

        [DispId(1408), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesValidationForms([MarshalAs(UnmanagedType.BStr)] out string ClassName);

        [DispId(1409), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool UsesVerification([MarshalAs(UnmanagedType.BStr)] out string ClassName, [MarshalAs(UnmanagedType.BStr)] out string FieldName);

        [DispId(1410)]
        public virtual extern bool UsingNewClassifierSchema { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1411)]
        public virtual extern bool WebBasedValidationLayoutEnabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1412), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscClass ClassByName([In, MarshalAs(UnmanagedType.BStr)] string ExtractionClass);

        [DispId(1413)]
        public virtual extern object OCRSettings { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }

        [DispId(1414), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object AllSubClasses([In] int ClassID);
    }

    public partial class CscRepresentationsClass
    {
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscRepresentation ItemByType([In, MarshalAs(UnmanagedType.BStr)] string RepTypeName);
    }

    public partial class CscScriptFormatterClass
    {
        [DispId(21)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(22)]
        public virtual extern string TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(1000)]
        public virtual extern CscScriptFormatterEventType ScriptEventType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }
    }

    public partial class CscSingleFieldScriptValidationClass
    {
        [DispId(21)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(22)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(23)]
        public virtual extern object TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    public partial class CscStructureMethodsClass
    {
        [DispId(13)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(0)]
        public virtual extern CscStructureMethod this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscStructureMethod ItemByIndex([In] int Index);

        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscStructureMethod ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial class CscTrainableExtractionMethodClass
    {
        [DispId(26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int GetFeatureLicenseID();

        [DispId(29), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void TrainDocument([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex);

        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool ValidateTrainingDocument([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex, [MarshalAs(UnmanagedType.BStr)] out string ValidationError);

        [DispId(66), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string UsedKnowledgeBaseName([In] int Index);

        [DispId(67), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string LicenseKB([In] int Index);

        [DispId(68), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string LicenseSerialNumber([In] int Index);
    }

    public partial class CscValidationRuleClass
    {
        [DispId(1002)]
        public virtual extern bool Active { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1003)]
        public virtual extern int DependentFieldsCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1004)]
        public virtual extern bool IsTableRule { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1005)]
        public virtual extern bool MakeFieldValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1006)]
        public virtual extern bool SingleFieldRule { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1007)]
        public virtual extern string TableName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(1008)]
        public virtual extern int ValidationMethodCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        [DispId(1009), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ValidationMethodName([In] int Index);
    }

    public partial class CscVatIDFormatterClass
    {
        [DispId(21)]
        public virtual extern string TypeName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(22)]
        public virtual extern string TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface ICscTrainableExtractionMethod
    {
        [DispId(66)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string UsedKnowledgeBaseName([In] int Index);

        [DispId(67)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string LicenseKB([In] int Index);

        [DispId(68)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string LicenseSerialNumber([In] int Index);
    }

    public partial interface ICscDocNodes
    {
        [DispId(301)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscDocNode ItemByRelIndex([In] int Index);
    }

    public partial class CscDocNodesClass
    {
        [DispId(301), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDocNode ItemByRelIndex([In] int Index);
    }
}
