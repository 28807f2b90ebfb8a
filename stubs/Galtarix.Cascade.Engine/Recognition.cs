// Stand-in for the native document engine (see EngineObject.cs): the recognizers. The recognition profile registries
// offer FineReader and OmniPage (for pages and for OCR zones), by the class names that the designer, the project
// settings and the locators use (RECOG_PAGE_OCR_FR, RECOG_ZONE_OCR_FR, RECOG_PAGE_OCR_OMNIPAGE, RECOG_ZONE_OCR_OMNIPAGE),
// and create their profiles. A profile names its class and recognizer and is available to be edited; a FineReader page
// profile's settings are FineReader's page profile control (Galtarix.PR.FineReader.ctlPrProfileFR), and it creates its
// recognizer, which offers no predefined languages (the engine's language data is not here); an OmniPage profile keeps
// what is set on it and names no settings control (no such control is here). Recognizing is the engine's work: it
// gives no result.
using System;
using Galtarix.Memphis.FR;
using CascadeProject = Galtarix.Cascade.Project;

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

    /// <summary>A recognizer's profile that no wrapper class describes: it keeps what is set on it, names its class and
    /// recognizer, and names no settings control.</summary>
    internal abstract class RecogProfile : EngineObject, IMpsRecogProfile, CascadeProject.IMpsRecogProfile
    {
        public int ID { get => Get<int>("ID"); set => Set("ID", value); }
        public string Name { get => Get<string>("Name"); set => Set("Name", value); }
        public string GUID { get => Get<string>("GUID"); set => Set("GUID", value); }
        public string DataXML { get => Get<string>("DataXML"); set => Set("DataXML", value); }
        public abstract string Displayname { get; }
        public abstract string ClassName { get; }
        public bool IsEngineAvailable => true;
        public abstract MpsRecogType Type { get; }
        public MpsRecogSubtype Subtype => MpsRecogSubtype.MpsRecogSubtypeOcr;
        public void ActivateLicense(string CompanyName, string DeveloperName, string ExpirationDate, int CheckSum) => Call("ActivateLicense", new object[] { CompanyName, DeveloperName, ExpirationDate, CheckSum });
        public bool Equals(IMpsRecogProfile pOther) => Call<bool>("Equals", new object[] { pOther });
        public void Copy(IMpsRecogProfile pOther) => Call("Copy", new object[] { pOther });
        public IMpsRecogProfile Clone() => Call<IMpsRecogProfile>("Clone", new object[0]);
        public string[] GetDependentProfileGuids() => Call<string[]>("GetDependentProfileGuids", new object[0]);

        public void GetControlInfo(out string pDllname, out string pClassname)
        {
            pDllname = string.Empty;
            pClassname = string.Empty;
        }

        object CascadeProject.IMpsRecogProfile.Displayname => Displayname;
        int CascadeProject.IMpsRecogProfile.FeatureLicenseId => Get<int>("FeatureLicenseId");
        object CascadeProject.IMpsRecogProfile.Subtype => Subtype;
        object CascadeProject.IMpsRecogProfile.Type => Type;
    }

    internal class MpsPageRecogProfileOmniPageClass : RecogProfile, IMpsPageRecogProfile
    {
        internal const string Class = "RECOG_PAGE_OCR_OMNIPAGE";

        public override string ClassName => Class;

        public override string Displayname => "OmniPage";

        public override MpsRecogType Type => MpsRecogType.MpsRecogTypePage;

        public bool DetectOrientation { get => Get<bool>("DetectOrientation"); set => Set("DetectOrientation", value); }

        public IMpsPageRecognizer CreateRecognizer() => Call<IMpsPageRecognizer>("CreateRecognizer", new object[0]);

        public string GetWordSeparators() => Call<string>("GetWordSeparators", new object[0]);

        public bool IsImageTransferModeFileBased() => Call<bool>("IsImageTransferModeFileBased", new object[0]);
    }

    internal class MpsZoneRecogProfileOmniPageClass : RecogProfile, IMpsZoneRecogProfile
    {
        internal const string Class = "RECOG_ZONE_OCR_OMNIPAGE";

        public override string ClassName => Class;

        public override string Displayname => "OmniPage";

        public override MpsRecogType Type => MpsRecogType.MpsRecogTypeZone;

        public IMpsZoneRecognizer CreateRecognizer() => Call<IMpsZoneRecognizer>("CreateRecognizer", new object[0]);
    }

    internal partial class MpsPageRecogProfileRegistryClass
    {
        /// <summary>The page profiles of the recognizers, by index.</summary>
        private static readonly Func<IMpsPageRecogProfile>[] Profiles = { () => new MpsPageRecogProfileFRClass(), () => new MpsPageRecogProfileOmniPageClass() };

        public override int Count => Profiles.Length;

        public override string get_Displayname(int Index) => Profiles[Index]().Displayname;

        public override bool ItemExists(string ClassName) => get_ItemIndex(ClassName) >= 0;

        public override int get_ItemIndex(string ClassName) => Array.FindIndex(Profiles, p => p().ClassName == ClassName);

        public override IMpsPageRecogProfile CreatePageRecogProfileByIndex(int Index) => Index >= 0 && Index < Count ? Profiles[Index]() : null;

        public override IMpsPageRecogProfile CreatePageRecogProfileByClassname(string ClassName) => CreatePageRecogProfileByIndex(get_ItemIndex(ClassName));
    }

    internal partial class MpsZoneRecogProfileRegistryClass
    {
        /// <summary>The OCR zone profiles of the recognizers, by index.</summary>
        private static readonly Func<IMpsZoneRecogProfile>[] Profiles = { () => new MpsZoneRecogProfileFRClass(), () => new MpsZoneRecogProfileOmniPageClass() };

        public override int Count => Profiles.Length;

        public override string get_Displayname(int Index) => Profiles[Index]().Displayname;

        public override MpsRecogSubtype get_Subtype(int Index) => MpsRecogSubtype.MpsRecogSubtypeOcr;

        public override bool ItemExists(string ClassName) => get_ItemIndex(ClassName) >= 0;

        public override int get_ItemIndex(string ClassName) => Array.FindIndex(Profiles, p => p().ClassName == ClassName);

        public override IMpsZoneRecogProfile CreateZoneRecogProfileByIndex(int Index) => Index >= 0 && Index < Count ? Profiles[Index]() : null;

        public override IMpsZoneRecogProfile CreateZoneRecogProfileByClassname(string ClassName) => CreateZoneRecogProfileByIndex(get_ItemIndex(ClassName));
    }
}
