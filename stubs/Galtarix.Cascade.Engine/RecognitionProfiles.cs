// Stand-in for the native document engine (see EngineObject.cs): the project's recognition and image cleanup profile
// collections are one engine object each, which both the project's and the Memphis forms type libraries describe: the
// Memphis interfaces work on the same items (found by id and name, appended, removed, renamed, default profile ids kept
// as set; the next free id is one above the highest). A profile is exported to a file of its own (kept as a project
// keeps it) and imported from one as a new profile (of the next free ID and a name that no profile has). A cleanup
// profile without cleanup methods leaves an image as it is. A FineReader zone profile is an OCR zone profile, and it is
// also one of the project's recognition profiles. A new project holds a FineReader page profile (ID 0) and a FineReader
// zone profile (ID 1), its default page and zone OCR profiles.
using System;
using System.IO;
using System.Linq;
using MemphisForms = Galtarix.Memphis.Forms;
using MemphisFR = Galtarix.Memphis.FR;
using CascadeProject = Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscProjectClass
    {
        public override CascadeProject.IMpsRecogProfiles RecogProfiles => Child<CascadeProject.IMpsRecogProfiles>("RecogProfiles", () =>
        {
            var profiles = new MpsRecogProfilesClass();
            var page = (MemphisFR.IMpsRecogProfile)new MpsPageRecogProfileFRClass();
            page.ID = 0;
            page.Name = page.Displayname;
            profiles.AddItem(page, -1);
            ((MemphisForms.IMpsRecogProfiles)profiles).DefaultProfileIdPr = page.ID;
            var zone = (MemphisFR.IMpsRecogProfile)new MpsZoneRecogProfileFRClass();
            zone.ID = 1;
            zone.Name = zone.Displayname + " Zone";
            profiles.AddItem(zone, -1);
            ((MemphisForms.IMpsRecogProfiles)profiles).DefaultProfileIdZrOcr = zone.ID;
            return profiles;
        });
    }

    internal partial class MpsRecogProfilesClass : MemphisForms.MpsRecogProfiles
    {
        void MemphisForms.IMpsRecogProfiles.Save(int Stream) { }
        void MemphisForms.IMpsRecogProfiles.Load(int Stream) { }
        void MemphisForms.IMpsRecogProfiles.Clear() => Call("Clear", new object[0]);
        bool MemphisForms.IMpsRecogProfiles.ItemExistsById(int ID) => Call<bool>("ItemExistsByID", new object[] { ID });
        bool MemphisForms.IMpsRecogProfiles.ItemExistsByName(string Name) => Call<bool>("ItemExistsByName", new object[] { Name });
        MemphisFR.IMpsRecogProfile MemphisForms.IMpsRecogProfiles.get_ItemById(int ID) => Call<MemphisFR.IMpsRecogProfile>("ItemByID", new object[] { ID });
        MemphisFR.IMpsRecogProfile MemphisForms.IMpsRecogProfiles.get_ItemByName(string Name) => Call<MemphisFR.IMpsRecogProfile>("ItemByName", new object[] { Name });
        void MemphisForms.IMpsRecogProfiles.Append(MemphisFR.IMpsRecogProfile Item) => Call("Append", new object[] { Item });
        void MemphisForms.IMpsRecogProfiles.Remove(int Index) => Call("Remove", new object[] { Index });
        void MemphisForms.IMpsRecogProfiles.RemoveById(int ID) => Items.Remove(Item("ItemByID", ID));
        void MemphisForms.IMpsRecogProfiles.RemoveByName(string Name) => Items.Remove(Item("ItemByName", Name));
        void MemphisForms.IMpsRecogProfiles.Rename(int Index, string Name) => ((MemphisFR.IMpsRecogProfile)Items[Index]).Name = Name;
        void MemphisForms.IMpsRecogProfiles.GetUniqueName(ref string pName) => pName = UniqueName(pName);
        int MemphisForms.IMpsRecogProfiles.Count => Items.Count;
        MemphisFR.IMpsRecogProfile MemphisForms.IMpsRecogProfiles.this[int Index] => (MemphisFR.IMpsRecogProfile)Items[Index];
        int MemphisForms.IMpsRecogProfiles.DefaultProfileIdPr { get => Get<int>("DefaultProfileIdPr"); set => Set("DefaultProfileIdPr", value); }
        int MemphisForms.IMpsRecogProfiles.DefaultProfileIdZrOcr { get => Get<int>("DefaultProfileIdZrOcr"); set => Set("DefaultProfileIdZrOcr", value); }
        int MemphisForms.IMpsRecogProfiles.DefaultProfileIdZrOmr { get => Get<int>("DefaultProfileIdZrOmr"); set => Set("DefaultProfileIdZrOmr", value); }
        bool MemphisForms.IMpsRecogProfiles.ItemExistsByGuid(string GUID) => Call<bool>("ItemExistsByGUID", new object[] { GUID });
        MemphisFR.IMpsRecogProfile MemphisForms.IMpsRecogProfiles.get_ItemByGuid(string GUID) => Call<MemphisFR.IMpsRecogProfile>("ItemByGUID", new object[] { GUID });
        void MemphisForms.IMpsRecogProfiles.SetNextId(int NewVal) => Set("NextId", NewVal);
        string MemphisForms.IMpsRecogProfiles.GetFallBackGuid(int ID) => Get<string>("FallBackGuid" + ID);
        void MemphisForms.IMpsRecogProfiles.SetFallBackGuid(int ID, string pProfieGuid) => Set("FallBackGuid" + ID, pProfieGuid);
        MemphisForms.MpsRecogProfiles MemphisForms.IMpsRecogProfiles.Clone() => Call<MemphisForms.MpsRecogProfiles>("Clone", new object[0]);
        void MemphisForms.IMpsRecogProfiles.Copy(MemphisForms.MpsRecogProfiles pOther) => Call("Copy", new object[] { pOther });
        void MemphisForms.IMpsRecogProfiles.Export(string FileName, int ProfileId) => ProfileFile.Export(this, FileName, ProfileId);
        int MemphisForms.IMpsRecogProfiles.Import(string FileName)
        {
            var profile = ProfileFile.Import<MemphisFR.IMpsRecogProfile>(FileName);
            profile.ID = Items.OfType<MemphisFR.IMpsRecogProfile>().Select(p => p.ID + 1).DefaultIfEmpty(0).Max();
            profile.Name = UniqueName(profile.Name);
            AddItem(profile, -1);
            return profile.ID;
        }

        /// <summary>The next free id; Arg1 is kept as the engine's flag.</summary>
        public override int GetNextId(bool Arg1) => Items.OfType<MemphisFR.IMpsRecogProfile>().Select(p => p.ID + 1).DefaultIfEmpty(0).Max();

        /// <summary>The name, or the name with the lowest number appended that no item has.</summary>
        private string UniqueName(string name)
        {
            string unique = name;
            for (int i = 2; Item("ItemByName", unique) != null; i++) unique = name + " " + i;
            return unique;
        }
    }

    internal partial class MpsImageCleanupProfilesClass : MemphisForms.MpsImageCleanupProfiles
    {
        void MemphisForms.IMpsImageCleanupProfiles.Save(int Stream) { }
        void MemphisForms.IMpsImageCleanupProfiles.Load(int Stream) { }
        void MemphisForms.IMpsImageCleanupProfiles.Clear() => Call("Clear", new object[0]);
        bool MemphisForms.IMpsImageCleanupProfiles.ItemExistsById(int ID) => Call<bool>("ItemExistsByID", new object[] { ID });
        bool MemphisForms.IMpsImageCleanupProfiles.ItemExistsByName(string Name) => Call<bool>("ItemExistsByName", new object[] { Name });
        MemphisForms.MpsImageCleanupProfile MemphisForms.IMpsImageCleanupProfiles.get_ItemById(int ID) => Call<MemphisForms.MpsImageCleanupProfile>("ItemByID", new object[] { ID });
        MemphisForms.MpsImageCleanupProfile MemphisForms.IMpsImageCleanupProfiles.get_ItemByName(string Name) => Call<MemphisForms.MpsImageCleanupProfile>("ItemByName", new object[] { Name });
        void MemphisForms.IMpsImageCleanupProfiles.Append(MemphisForms.MpsImageCleanupProfile Item) => Call("Append", new object[] { Item });
        void MemphisForms.IMpsImageCleanupProfiles.Remove(int Index) => Call("Remove", new object[] { Index });
        void MemphisForms.IMpsImageCleanupProfiles.RemoveById(int ID) => Items.Remove(Item("ItemByID", ID));
        void MemphisForms.IMpsImageCleanupProfiles.RemoveByName(string Name) => Items.Remove(Item("ItemByName", Name));
        void MemphisForms.IMpsImageCleanupProfiles.Rename(int Index, string Name) => ((MemphisForms.MpsImageCleanupProfile)Items[Index]).Name = Name;
        void MemphisForms.IMpsImageCleanupProfiles.GetUniqueName(ref string pName)
        {
            string unique = pName;
            for (int i = 2; Item("ItemByName", unique) != null; i++) unique = pName + " " + i;
            pName = unique;
        }
        void MemphisForms.IMpsImageCleanupProfiles.SetNextId(int NewVal) => Set("NextId", NewVal);
        MemphisForms.MpsImageCleanupProfiles MemphisForms.IMpsImageCleanupProfiles.Clone() => Call<MemphisForms.MpsImageCleanupProfiles>("Clone", new object[0]);
        void MemphisForms.IMpsImageCleanupProfiles.Copy(MemphisForms.MpsImageCleanupProfiles pOther) => Call("Copy", new object[] { pOther });
        void MemphisForms.IMpsImageCleanupProfiles.Export(string FileName, int ProfileId) => ProfileFile.Export(this, FileName, ProfileId);
        int MemphisForms.IMpsImageCleanupProfiles.Import(string FileName)
        {
            var profile = ProfileFile.Import<MemphisForms.IMpsImageCleanupProfile>(FileName);
            string name = profile.Name;
            ((MemphisForms.IMpsImageCleanupProfiles)this).GetUniqueName(ref name);
            profile.Name = name;
            profile.ID = GetNextId(true);
            AddItem(profile, -1);
            return profile.ID;
        }
        int MemphisForms.IMpsImageCleanupProfiles.Count => Items.Count;
        MemphisForms.MpsImageCleanupProfile MemphisForms.IMpsImageCleanupProfiles.this[int Index] => (MemphisForms.MpsImageCleanupProfile)Items[Index];

        /// <summary>The next free id; Arg1 is kept as the engine's flag.</summary>
        public override int GetNextId(bool Arg1) => Items.OfType<MemphisForms.IMpsImageCleanupProfile>().Select(p => p.ID + 1).DefaultIfEmpty(0).Max();
    }

    internal partial class MpsImagePreprocessingClass
    {
        /// <summary>A cleanup profile's preprocessing: without methods it leaves the image as it is; applying its methods
        /// is the engine's work, which gives no result.</summary>
        public override Galtarix.Cascade.Image.ICscImage Preprocess(Galtarix.Cascade.Image.ICscImage pOrigImage) => GetPrepMethodCount() == 0 ? pOrigImage : null;
    }

    /// <summary>A profile exported to a file of its own and imported from one.</summary>
    internal static class ProfileFile
    {
        /// <summary>Writes the profile of the ID to the file, as a project keeps it.</summary>
        internal static void Export(EngineCollection profiles, string fileName, int profileId) =>
            EngineFile.Save((EngineObject)profiles.Item("ItemByID", profileId) ?? throw new ArgumentException("There is no profile of the ID " + profileId), fileName);

        /// <summary>The profile of a file that Export wrote, read back as a new one, with a GUID of its own.</summary>
        internal static T Import<T>(string fileName) where T : class
        {
            var profile = EngineFile.LoadNew(fileName);
            profile.Values.Remove("GUID");
            return profile as T ?? throw new InvalidDataException("The file " + fileName + " holds no profile of this kind.");
        }
    }

    internal partial class MpsPageRecogProfileFRClass : CascadeProject.IMpsRecogProfile
    {
        object CascadeProject.IMpsRecogProfile.Displayname => Displayname;
        int CascadeProject.IMpsRecogProfile.FeatureLicenseId => Get<int>("FeatureLicenseId");
        object CascadeProject.IMpsRecogProfile.Subtype => Subtype;
        object CascadeProject.IMpsRecogProfile.Type => Type;
    }

    internal partial class MpsZoneRecogProfileFRClass : CascadeProject.IMpsRecogProfile
    {
        /// <summary>A FineReader zone profile reads text: a zone profile of the OCR subtype.</summary>
        public override MemphisFR.MpsRecogType Type => MemphisFR.MpsRecogType.MpsRecogTypeZone;

        public override MemphisFR.MpsRecogSubtype Subtype => MemphisFR.MpsRecogSubtype.MpsRecogSubtypeOcr;

        object CascadeProject.IMpsRecogProfile.Displayname => Displayname;
        int CascadeProject.IMpsRecogProfile.FeatureLicenseId => Get<int>("FeatureLicenseId");
        object CascadeProject.IMpsRecogProfile.Subtype => Subtype;
        object CascadeProject.IMpsRecogProfile.Type => Type;
    }
}
