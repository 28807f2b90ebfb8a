// Stand-in for the native document engine (see EngineObject.cs): the recognizers. The recognition profile registries
// offer the recognizer that the stand-in has, FineReader (for pages and for OCR zones), by the class names that the
// designer and the locators use (RECOG_PAGE_OCR_FR, RECOG_ZONE_OCR_FR), and create its profiles. A FineReader profile
// names its class and recognizer and is available to be edited; a page profile's settings are FineReader's page
// profile control (Galtarix.PR.FineReader.ctlPrProfileFR), and it creates its recognizer, which offers no predefined
// languages (the engine's language data is not here). Recognizing is the engine's work: it gives no result.
using Galtarix.Memphis.FR;

namespace Galtarix.Cascade.Engine
{
    internal partial class MpsPageRecogProfileFRClass
    {
        internal const string Class = "RECOG_PAGE_OCR_FR";

        public override IMpsPageRecognizer CreateRecognizer() => new MpsPageRecognizerFRClass();

        public override MpsRecogType Type => MpsRecogType.MpsRecogTypePage;

        public override string ClassName => Class;

        public override string Displayname => "FineReader";

        public override bool IsEngineAvailable => true;

        public override void GetControlInfo(out string pDllname, out string pClassname)
        {
            pDllname = "Galtarix.PR.FineReader.dll";
            pClassname = "Galtarix.PR.FineReader.ctlPrProfileFR";
        }
    }

    internal partial class MpsZoneRecogProfileFRClass
    {
        internal const string Class = "RECOG_ZONE_OCR_FR";

        public override string ClassName => Class;

        public override string Displayname => "FineReader";

        public override bool IsEngineAvailable => true;
    }

    internal partial class MpsPageRecogProfileRegistryClass
    {
        public override int Count => 1;

        public override string get_Displayname(int Index) => new MpsPageRecogProfileFRClass().Displayname;

        public override bool ItemExists(string ClassName) => ClassName == MpsPageRecogProfileFRClass.Class;

        public override int get_ItemIndex(string ClassName) => ItemExists(ClassName) ? 0 : -1;

        public override IMpsPageRecogProfile CreatePageRecogProfileByIndex(int Index) => Index == 0 ? new MpsPageRecogProfileFRClass() : null;

        public override IMpsPageRecogProfile CreatePageRecogProfileByClassname(string ClassName) => CreatePageRecogProfileByIndex(get_ItemIndex(ClassName));
    }

    internal partial class MpsZoneRecogProfileRegistryClass
    {
        public override int Count => 1;

        public override string get_Displayname(int Index) => new MpsZoneRecogProfileFRClass().Displayname;

        public override MpsRecogSubtype get_Subtype(int Index) => MpsRecogSubtype.MpsRecogSubtypeOcr;

        public override bool ItemExists(string ClassName) => ClassName == MpsZoneRecogProfileFRClass.Class;

        public override int get_ItemIndex(string ClassName) => ItemExists(ClassName) ? 0 : -1;

        public override IMpsZoneRecogProfile CreateZoneRecogProfileByIndex(int Index) => Index == 0 ? new MpsZoneRecogProfileFRClass() : null;

        public override IMpsZoneRecogProfile CreateZoneRecogProfileByClassname(string ClassName) => CreateZoneRecogProfileByIndex(get_ItemIndex(ClassName));
    }
}
