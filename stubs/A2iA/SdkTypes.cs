// Stand-in for the A2iA recognition SDK's request and result types that 102's port of the SDK structures
// (102_GaltarixLocatorA2iAZone/src/A2iA, the output tree of dlgOutputPath) names and no file holds. The engine is
// not here and nothing reads or fills these values: each type stands with no members, except the box that
// dlgOutputPath offers as a location (its corners and page).
namespace A2iA
{
    /// <summary>A rectangle on a page: top-left and bottom-right corners in pixels, and the page.</summary>
    public struct Box
    {
        public int x_tl;
        public int y_tl;
        public int x_br;
        public int y_br;
        public uint pageIndex;
    }

    public enum ActionType { }
    public enum Alphabet { }
    public enum AutoDefineProcess { }
    public enum BarcodeType { }
    public enum BoxingType { }
    public enum CentPresence { }
    public enum CharacterFieldType { }
    public enum CharactersEncoding { }
    public enum CheckBoxType { }
    public enum ClassifyAlgo { }
    public enum ControlType { }
    public enum Country { }
    public enum Currency { }
    public enum DataPersistence { }
    public enum DefineFontSize { }

    public struct Address { }
    public struct AddressBook { }
    public struct AmountProb { }
    public struct AmountScore { }
    public struct AmountScoreLocation { }
    public struct BooleanScore { }
    public struct CharactersProb { }
    public struct CharactersResult { }
    public struct CharactersScore { }
    public struct CheckBoxLineResult { }
    public struct CheckBoxSize { }
    public struct CheckBoxSpacing { }
    public struct CheckInput { }
    public struct CheckOutput { }
    public struct CheckStockDescr { }
    public struct CheckStockTestResult { }
    public struct ClassificationResults { }
    public struct CleanedImageResult { }
    public struct CleanStrip { }
    public struct CustomAddressInput { }
    public struct CustomAddressOutput { }
    public struct CustomInput { }
    public struct CustomOutput { }
    public struct Date { }
    public struct DateResult { }
    public struct DateScoreLocation { }
    public struct DepositTicketInput { }
    public struct DepositTicketOutput { }
}
