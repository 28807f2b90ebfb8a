// Stand-in for the native engine's advanced zone locator type library wrapper (Galtarix.Cascade.AdvZoneLoc),
// which no file of the suite holds: the advanced zone locator with its zones, sub-fields, mappings, anchor zones
// and blank-out regions, with only the members that callers use. Positions are in millimetres. The definition
// is kept as set; registering zones on a document, recognizing them and caching their images is the native
// engine's work, so the test calls read and register nothing and the finders and cached images are Nothing. Locating
// gives each sub-field the document's words in its zones, at the zones' place (see EvaluateSubFields).
namespace Galtarix.Cascade.AdvZoneLoc
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    public enum CscAdvZoneLocZoneRotation
    {
        adlzR0 = 0,
        adlzR90 = 1,
        adlzR180 = 2,
        adlzR270 = 3
    }

    public enum CscAdvZoneLocSubfieldResultType
    {
        cscResultTypeBest = 0,
        cscResultTypeAll = 1
    }

    [Flags]
    public enum CscRegMode
    {
        cscRegNone = 0,
        cscRegImage = 1,
        cscRegLines = 2,
        cscRegOCR = 4,
        cscRegAnchors = 8
    }

    /// <summary>The registration modes under the name the background removal reads (regNone: no registration).</summary>
    public enum RegMode
    {
        regNone = CscRegMode.cscRegNone
    }

    public enum CscRegModes
    {
        REGModeNONE = 0
    }

    public enum CscAdvZoneAnchorRegMode
    {
        ALRM_Anchors = CscRegMode.cscRegAnchors
    }

    public enum CscAdvZoneLocRegModeEnum
    {
        CSCAdvZoneLocRegModeManualDual = CscRegMode.cscRegImage | CscRegMode.cscRegAnchors
    }

    public enum CscRegMetaType
    {
        cscRegNone = 0,
        cscRegStandard = 1,
        cscRegAdvanced = 2
    }

    public enum CscCacheImageType
    {
        cscCacheImageOriginal = 0,
        cscCacheImageOriginalSmall = 1,
        cscCacheImageOriginalSmallRotated = 2
    }

    public enum CscAdvZoneLocReferencePointType
    {
        cscAdvZoneLocReferencePointTL = 0,
        cscAdvZoneLocReferencePointTR = 1,
        cscAdvZoneLocReferencePointBL = 2,
        cscAdvZoneLocReferencePointBR = 3
    }

    public enum CscAdvZoneLocAnchorType
    {
        ALAT_None = 0,
        ALAT_CornerUpperLeft = 1,
        ALAT_CornerUpperRight = 2,
        ALAT_CornerLowerLeft = 3,
        ALAT_CornerLowerRight = 4,
        ALAT_TUpper = 5,
        ALAT_TLower = 6,
        ALAT_TLeft = 7,
        ALAT_TRight = 8,
        ALAT_Cross = 9,
        ALAT_HorizontalLine = 10,
        ALAT_VerticalLine = 11,
        ALAT_Box = 12,
        ALAT_Blob = 13,
        ALAT_Text = 50,
        ALAT_Locator = 51,
        CscHorzSolidLine = ALAT_HorizontalLine,
        CscVertSolidLine = ALAT_VerticalLine,
        CscHorzDashedLine = 22,
        CscVertDashedLine = 23,
        CscBoxedLine = 24,
        CscLTLongStroke = 25,
        CscRTLongStroke = 26,
        CscLTShortStroke = 27,
        CscRTShortStroke = 28,
        CscLTRTShortSlash = 29,
        CscRTLTShortSlash = 30,
        CscUnknownAnchorType = ALAT_None,
        CscSolidBlackBox = ALAT_Box,
        CSC_AdvZoneLoc_Anchor_BLOB = ALAT_Blob,
        cscALZLockedWordZone = ALAT_Text,
        ADVZLOC_AT_NONE = ALAT_None,
        ADVZLOC_AT_CORNER_UPPER_LEFT = ALAT_CornerUpperLeft,
        ADVZLOC_AT_CORNER_UPPER_RIGHT = ALAT_CornerUpperRight,
        ADVZLOC_AT_CORNER_LOWER_LEFT = ALAT_CornerLowerLeft,
        ADVZLOC_AT_CORNER_LOWER_RIGHT = ALAT_CornerLowerRight,
        ADVZLOC_AT_TUPPER = ALAT_TUpper,
        ADVZLOC_AT_TLOWER = ALAT_TLower,
        ADVZLOC_AT_TLEFT = ALAT_TLeft,
        ADVZLOC_AT_TRIGHT = ALAT_TRight,
        ADVZLOC_AT_CROSS = ALAT_Cross,
        ADVZLOC_AT_HORIZONTAL_LINE = ALAT_HorizontalLine,
        ADVZLOC_AT_VERTICAL_LINE = ALAT_VerticalLine,
        ADVZLOC_AT_BOX = ALAT_Box,
        ADVZLOC_AT_BLOB = ALAT_Blob,
        ADVZLOC_AT_TEXT = ALAT_Text
    }

    [ComImport, Guid("7E24C9DF-E615-3B26-BE17-7A8A445CF3F1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAdvZoneLocator : ICscExtractionMethod
    {
        string GUID { get; }
        int ClassId { get; set; }
        CscAdvZoneLocZones Zones { get; }
        CscAdvZoneLocSubfields Subfields { get; }
        CscAdvZoneLocMappings Mappings { get; }
        CscAdvZoneLocAnchorZones AnchorZones { get; }
        CscAdvZoneLocAnchorMappings AnchorMappings { get; }
        int RegModes { get; set; }
        int RegMetaMode { get; set; }
        double RegMinConfImage { get; set; }
        double RegMinConfLines { get; set; }
        double RegMinConfOCR { get; set; }
        double RegMinConfAnchor { get; set; }
        bool RegLocalImage { get; set; }
        bool RegLocalVectors { get; set; }
        bool RegLocalInvalidates { get; set; }
        double RegLocalImageMaxDistHor { get; set; }
        double RegLocalImageMaxDistVer { get; set; }
        double RegLocalImageMaxErrors { get; set; }
        bool InvalidateAnchorZone(int AnchorZoneId);
        void TestRegistration(XDoc.CscXDocument pXDoc, bool bShowDebugInfo);
        void TestSingleZoneRegistration(XDoc.CscXDocument pXDoc, CscAdvZoneLocZone pZone, bool bCacheImages, bool bBackgroundRemoval, bool bImagePreprocessing, bool bAutomaticBorderFitting, bool bBlankOutRegions);
        void TestSingleZone(XDoc.CscXDocument pXDoc, Image.CscImage pImage, CscAdvZoneLocZone pZone, ref string pResultText, ref double pResultConfidence, ref string pResultExplain);
        void GetRegistrationResult(int ZoneId, ref int pLeft, ref int pTop, ref int pWidth, ref int pHeight);
        object GetCachedImage(int ZoneId, CscCacheImageType ImageType);
        object GetAutoRegistrationMatchResult(Image.CscImage pImage, XDoc.CscXDocument pXDoc, int PageIndex);
        object GetTextFinder(int AnchorZoneId);
        object GetPatternFinder(int AnchorZoneId);
        object GetBoxFinder(int AnchorZoneId);
        object GetBlobFinder(int AnchorZoneId);
        object GetLocatorAlternativesFinder(int AnchorZoneId);
    }

    [ComImport, Guid("20CEE98B-599D-398B-9AF9-CF4C58FAA9C6"), CoClass(typeof(CscAdvZoneLocatorClass))]
    public interface CscAdvZoneLocator : ICscAdvZoneLocator
    {
    }

    public class CscAdvZoneLocatorClass : ExtractionMethod, CscAdvZoneLocator
    {
        /// <summary>Named "Zone", the name that the designer knows it by (its zone locators, dlgLocZone).</summary>
        public CscAdvZoneLocatorClass() : base("Zone")
        {
        }

        public virtual string GUID { get; } = Guid.NewGuid().ToString("B").ToUpperInvariant();
        public virtual CscAdvZoneLocZones Zones { get; } = new CscAdvZoneLocZonesClass();
        public virtual CscAdvZoneLocSubfields Subfields { get; } = new CscAdvZoneLocSubfieldsClass();
        public virtual CscAdvZoneLocMappings Mappings { get; } = new CscAdvZoneLocMappingsClass();
        public virtual CscAdvZoneLocAnchorZones AnchorZones { get; } = new CscAdvZoneLocAnchorZonesClass();
        public virtual CscAdvZoneLocAnchorMappings AnchorMappings { get; } = new CscAdvZoneLocAnchorMappingsClass();
        public virtual int RegModes { get; set; }
        public virtual int RegMetaMode { get; set; }
        public virtual double RegMinConfImage { get; set; }
        public virtual double RegMinConfLines { get; set; }
        public virtual double RegMinConfOCR { get; set; }
        public virtual double RegMinConfAnchor { get; set; }
        public virtual bool RegLocalImage { get; set; }
        public virtual bool RegLocalVectors { get; set; }
        public virtual bool RegLocalInvalidates { get; set; }
        public virtual double RegLocalImageMaxDistHor { get; set; }
        public virtual double RegLocalImageMaxDistVer { get; set; }
        public virtual double RegLocalImageMaxErrors { get; set; }
        public override int GetInputLocatorCount(int SubFieldIndex) => 0;

        /// <summary>The sub-fields' names, which the locator definition takes when the dialog assigns the locator again.</summary>
        public override IList<string> SubFieldNames => Enumerable.Range(0, Subfields.Count).Select(i => Subfields[i].Name).ToList();

        /// <summary>The locator type's icon, which its dialog shows: the system's application icon here.</summary>
        public override nint this[bool Valid] => System.Drawing.SystemIcons.Application.Handle;

        /// <summary>Marks the anchor zone invalid; false when there is no anchor zone of that id.</summary>
        public virtual bool InvalidateAnchorZone(int AnchorZoneId)
        {
            if (!AnchorZones.ItemExistsById(AnchorZoneId)) return false;
            AnchorZones.ItemById(AnchorZoneId).SetInvalid();
            return true;
        }

        public virtual void TestRegistration(XDoc.CscXDocument pXDoc, bool bShowDebugInfo)
        {
        }

        public virtual void TestSingleZoneRegistration(XDoc.CscXDocument pXDoc, CscAdvZoneLocZone pZone, bool bCacheImages, bool bBackgroundRemoval, bool bImagePreprocessing, bool bAutomaticBorderFitting, bool bBlankOutRegions)
        {
        }

        public virtual void TestSingleZone(XDoc.CscXDocument pXDoc, Image.CscImage pImage, CscAdvZoneLocZone pZone, ref string pResultText, ref double pResultConfidence, ref string pResultExplain)
        {
            pResultText = string.Empty;
            pResultConfidence = 0;
            pResultExplain = string.Empty;
        }

        public virtual void GetRegistrationResult(int ZoneId, ref int pLeft, ref int pTop, ref int pWidth, ref int pHeight)
        {
        }

        /// <summary>Each sub-field with the text of the document's words that lie whole in a zone mapped to it (the zone at
        /// its place on its page, unregistered), a zone's words joined by blanks; with several zones, the first zone's text
        /// that is not empty (Best) or all zones' texts joined by the sub-field's delimiter (All). A sub-field with no zone
        /// has none.</summary>
        public override IEnumerable<KeyValuePair<string, XDoc.CscXDocFieldAlternative>> EvaluateSubFields(XDoc.CscXDocument document)
        {
            for (int i = 0; i < Subfields.Count; i++)
            {
                var subfield = Subfields[i];
                var readings = Enumerable.Range(0, Mappings.Count).Select(m => Mappings[m]).Where(m => m.SubfieldId == subfield.Id && Zones.ItemExistsById(m.ZoneId))
                    .Select(m => Read(document, Zones.ItemById(m.ZoneId))).Where(r => r != null).ToList();
                var best = readings.FirstOrDefault(r => r.Text.Length > 0) ?? readings.FirstOrDefault();
                if (best != null && subfield.ResultType == CscAdvZoneLocSubfieldResultType.cscResultTypeAll)
                    best = Reading(string.Join(subfield.Delimiter, readings.Where(r => r.Text.Length > 0).Select(r => r.Text)), readings[0]);
                yield return new KeyValuePair<string, XDoc.CscXDocFieldAlternative>(subfield.Name, best);
            }
        }

        /// <summary>The words of the document that lie whole in the zone on its page (in pixels at the page's resolution);
        /// null where the document has no such page.</summary>
        private static SubFieldAlternative Read(XDoc.CscXDocument document, CscAdvZoneLocZone zone)
        {
            if (zone.PageNr >= document.CDoc.Pages.Count) return null;
            double dpmm = document.CDoc.Pages.ItemByIndex(zone.PageNr).XRes / 25.4;
            var place = new SubFieldAlternative { PageIndex = zone.PageNr, Left = (int)(zone.Left * dpmm), Top = (int)(zone.Top * dpmm), Width = (int)(zone.Width * dpmm), Height = (int)(zone.Height * dpmm) };
            var words = document.GetWordsInRect(place.PageIndex, place.Left, place.Top, place.Width, place.Height);
            return Reading(string.Join(" ", Enumerable.Range(0, words.Count).Select(w => words.ItemByIndex(w).Text)), place);
        }

        /// <summary>A sub-field's reading: the text at the place of a zone, certain where there is text.</summary>
        private static SubFieldAlternative Reading(string text, SubFieldAlternative place) => new SubFieldAlternative
        {
            Text = text,
            Confidence = text.Length > 0 ? 1 : 0,
            PageIndex = place.PageIndex,
            Left = place.Left,
            Top = place.Top,
            Width = place.Width,
            Height = place.Height,
        };

        public virtual object GetCachedImage(int ZoneId, CscCacheImageType ImageType) => null;
        public virtual object GetAutoRegistrationMatchResult(Image.CscImage pImage, XDoc.CscXDocument pXDoc, int PageIndex) => null;
        public virtual object GetTextFinder(int AnchorZoneId) => null;
        public virtual object GetPatternFinder(int AnchorZoneId) => null;
        public virtual object GetBoxFinder(int AnchorZoneId) => null;
        public virtual object GetBlobFinder(int AnchorZoneId) => null;
        public virtual object GetLocatorAlternativesFinder(int AnchorZoneId) => null;
    }

    [ComImport, Guid("AA3DA92E-A9E5-3A41-B030-55380584EC6A"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAdvZoneLocZone
    {
        int Id { get; set; }
        string Name { get; set; }
        int ParentId { get; set; }
        int GroupId { get; set; }
        int PageNr { get; set; }
        double Left { get; set; }
        double Top { get; set; }
        double Width { get; set; }
        double Height { get; set; }
        CscAdvZoneLocZoneRotation Rotation { get; set; }
        int RecogProfileId { get; set; }
        int CleanupProfileId { get; set; }
        bool PerformBR { get; set; }
        double ABFLeft { get; set; }
        double ABFTop { get; set; }
        double ABFRight { get; set; }
        double ABFBottom { get; set; }
        bool OverrideResultStrings { get; set; }
        string ResultStringChecked { get; set; }
        string ResultStringUnchecked { get; set; }
        string ResultStringUnsure { get; set; }
        bool UsePDFTextIfAvailable { get; set; }
        int ValidAnchorCount { get; set; }
        CscAdvZoneLocBlankoutRegions BlankoutRegions { get; }
        CscAdvZoneLocZone Copy();
    }

    [ComImport, Guid("CD51017B-D8B4-3C2C-B252-54C7A06E4D12"), CoClass(typeof(CscAdvZoneLocZoneClass))]
    public interface CscAdvZoneLocZone : ICscAdvZoneLocZone
    {
    }

    public class CscAdvZoneLocZoneClass : CscAdvZoneLocZone
    {
        public virtual int Id { get; set; } = -1;
        public virtual string Name { get; set; } = string.Empty;
        public virtual int ParentId { get; set; } = -1;
        public virtual int GroupId { get; set; } = -1;
        public virtual int PageNr { get; set; }
        public virtual double Left { get; set; }
        public virtual double Top { get; set; }
        public virtual double Width { get; set; }
        public virtual double Height { get; set; }
        public virtual CscAdvZoneLocZoneRotation Rotation { get; set; }
        public virtual int RecogProfileId { get; set; } = -1;
        public virtual int CleanupProfileId { get; set; } = -1;
        public virtual bool PerformBR { get; set; }
        public virtual double ABFLeft { get; set; }
        public virtual double ABFTop { get; set; }
        public virtual double ABFRight { get; set; }
        public virtual double ABFBottom { get; set; }
        public virtual bool OverrideResultStrings { get; set; }
        public virtual string ResultStringChecked { get; set; } = string.Empty;
        public virtual string ResultStringUnchecked { get; set; } = string.Empty;
        public virtual string ResultStringUnsure { get; set; } = string.Empty;
        public virtual bool UsePDFTextIfAvailable { get; set; }
        public virtual int ValidAnchorCount { get; set; } = -1;
        public virtual CscAdvZoneLocBlankoutRegions BlankoutRegions { get; private set; } = new CscAdvZoneLocBlankoutRegionsClass();

        public virtual CscAdvZoneLocZone Copy()
        {
            var copy = (CscAdvZoneLocZoneClass)MemberwiseClone();
            copy.BlankoutRegions = new CscAdvZoneLocBlankoutRegionsClass();
            for (int i = 0; i < BlankoutRegions.Count; i++) copy.BlankoutRegions.Append(BlankoutRegions[i].Copy());
            return copy;
        }
    }

    [ComImport, Guid("A34E3B65-44C9-33D5-8E70-CD65A6246DFC"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAdvZoneLocZones
    {
        int Count { get; }
        CscAdvZoneLocZone this[int Index] { get; }
        CscAdvZoneLocZone ItemById(int Id);
        bool ItemExistsById(int Id);
        bool ItemExistsByName(string Name);
        int GetNextId();
        int Append(CscAdvZoneLocZone pZone);
        void Remove(int Index);
        int GetRecogProfileIdByIndex(int Index);
        bool IsGroupZoneByIndex(int Index);
        bool IsZoneInPageByIndex(int Index, int PageNr);
        bool UpdateGroupZoneMember(int Index, int GroupZoneId);
        void RemoveById(int Id);
        /// <summary>Puts the zone of the ID at the given position and size.</summary>
        void MoveZoneById(int Id, double Left, double Top, double Width, double Height);
    }

    [ComImport, Guid("DA031869-E910-394C-9707-2B532D597657"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscAdvZoneLocZones : ICscAdvZoneLocZones
    {
    }

    public class CscAdvZoneLocZonesClass : CscAdvZoneLocZones
    {
        private readonly List<CscAdvZoneLocZone> zones = new List<CscAdvZoneLocZone>();

        public virtual int Count => zones.Count;
        public virtual CscAdvZoneLocZone this[int Index] => zones[Index];
        public virtual CscAdvZoneLocZone ItemById(int Id) => zones.First(z => z.Id == Id);
        public virtual bool ItemExistsById(int Id) => zones.Any(z => z.Id == Id);
        public virtual bool ItemExistsByName(string Name) => zones.Any(z => z.Name == Name);
        public virtual int GetNextId() => zones.Count == 0 ? 0 : zones.Max(z => z.Id) + 1;

        public virtual int Append(CscAdvZoneLocZone pZone)
        {
            zones.Add(pZone);
            return zones.Count - 1;
        }

        public virtual void Remove(int Index) => zones.RemoveAt(Index);
        public virtual int GetRecogProfileIdByIndex(int Index) => zones[Index].RecogProfileId;

        /// <summary>A group zone is its own group.</summary>
        public virtual bool IsGroupZoneByIndex(int Index) => zones[Index].GroupId > -1 && zones[Index].GroupId == zones[Index].Id;
        public virtual bool IsZoneInPageByIndex(int Index, int PageNr) => zones[Index].PageNr == PageNr;

        /// <summary>Puts the zone at the index into the group; false when it already belongs to it.</summary>
        public virtual bool UpdateGroupZoneMember(int Index, int GroupZoneId)
        {
            if (zones[Index].GroupId == GroupZoneId) return false;
            zones[Index].GroupId = GroupZoneId;
            return true;
        }

        public virtual void RemoveById(int Id) => zones.RemoveAll(z => z.Id == Id);

        public virtual void MoveZoneById(int Id, double Left, double Top, double Width, double Height)
        {
            var zone = ItemById(Id);
            zone.Left = Left;
            zone.Top = Top;
            zone.Width = Width;
            zone.Height = Height;
        }
    }

    [ComImport, Guid("2686D348-BBBA-3B8D-B8A8-E540BB5F331E"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAdvZoneLocSubfield
    {
        int Id { get; set; }
        string Name { get; set; }
        string Delimiter { get; set; }
        CscAdvZoneLocSubfieldResultType ResultType { get; set; }
        CscAdvZoneLocSubfield Copy();
    }

    [ComImport, Guid("80E2F2A2-A6F6-3069-8A2E-4CED9F7ADF25"), CoClass(typeof(CscAdvZoneLocSubfieldClass))]
    public interface CscAdvZoneLocSubfield : ICscAdvZoneLocSubfield
    {
    }

    public class CscAdvZoneLocSubfieldClass : CscAdvZoneLocSubfield
    {
        public virtual int Id { get; set; } = -1;
        public virtual string Name { get; set; } = string.Empty;
        public virtual string Delimiter { get; set; } = " ";
        public virtual CscAdvZoneLocSubfieldResultType ResultType { get; set; }
        public virtual CscAdvZoneLocSubfield Copy() => (CscAdvZoneLocSubfield)MemberwiseClone();
    }

    [ComImport, Guid("B6AC0901-9262-3833-90BA-A76FAEB6CB46"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscAdvZoneLocSubfields
    {
        int Count { get; }
        CscAdvZoneLocSubfield this[int Index] { get; }
        CscAdvZoneLocSubfield ItemById(int Id);
        bool ItemExistsById(int Id);
        bool ItemExistsByName(string Name);
        int GetNextId();
        int Append(CscAdvZoneLocSubfield pSubfield);
        void RemoveById(int Id);
    }

    public class CscAdvZoneLocSubfieldsClass : CscAdvZoneLocSubfields
    {
        private readonly List<CscAdvZoneLocSubfield> subfields = new List<CscAdvZoneLocSubfield>();

        public virtual int Count => subfields.Count;
        public virtual CscAdvZoneLocSubfield this[int Index] => subfields[Index];
        public virtual CscAdvZoneLocSubfield ItemById(int Id) => subfields.First(s => s.Id == Id);
        public virtual bool ItemExistsById(int Id) => subfields.Any(s => s.Id == Id);
        public virtual bool ItemExistsByName(string Name) => subfields.Any(s => s.Name == Name);
        public virtual int GetNextId() => subfields.Count == 0 ? 0 : subfields.Max(s => s.Id) + 1;

        public virtual int Append(CscAdvZoneLocSubfield pSubfield)
        {
            subfields.Add(pSubfield);
            return subfields.Count - 1;
        }

        public virtual void RemoveById(int Id) => subfields.RemoveAll(s => s.Id == Id);
    }

    /// <summary>Maps a zone to the sub-field that receives its text.</summary>
    [ComImport, Guid("AD779B69-3C88-3C5B-A136-0D957DADFE76"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAdvZoneLocMapping
    {
        int ZoneId { get; set; }
        int SubfieldId { get; set; }
        CscAdvZoneLocMapping Copy();
    }

    [ComImport, Guid("44C8BCDC-DAE6-3116-B412-A5C94F23E113"), CoClass(typeof(CscAdvZoneLocMappingClass))]
    public interface CscAdvZoneLocMapping : ICscAdvZoneLocMapping
    {
    }

    public class CscAdvZoneLocMappingClass : CscAdvZoneLocMapping
    {
        public virtual int ZoneId { get; set; } = -1;
        public virtual int SubfieldId { get; set; } = -1;
        public virtual CscAdvZoneLocMapping Copy() => (CscAdvZoneLocMapping)MemberwiseClone();
    }

    [ComImport, Guid("7837A7B8-ED61-3C89-B598-37E8F13BD0BE"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscAdvZoneLocMappings
    {
        int Count { get; }
        CscAdvZoneLocMapping this[int Index] { get; }
        CscAdvZoneLocMapping ItemByZoneId(int ZoneId);
        bool ItemExistsByZoneId(int ZoneId);
        int Append(CscAdvZoneLocMapping pMapping);
        void Remove(int Index);
    }

    public class CscAdvZoneLocMappingsClass : CscAdvZoneLocMappings
    {
        private readonly List<CscAdvZoneLocMapping> mappings = new List<CscAdvZoneLocMapping>();

        public virtual int Count => mappings.Count;
        public virtual CscAdvZoneLocMapping this[int Index] => mappings[Index];
        public virtual CscAdvZoneLocMapping ItemByZoneId(int ZoneId) => mappings.First(m => m.ZoneId == ZoneId);
        public virtual bool ItemExistsByZoneId(int ZoneId) => mappings.Any(m => m.ZoneId == ZoneId);

        public virtual int Append(CscAdvZoneLocMapping pMapping)
        {
            mappings.Add(pMapping);
            return mappings.Count - 1;
        }

        public virtual void Remove(int Index) => mappings.RemoveAt(Index);
    }

    [ComImport, Guid("B308EA1B-5DCA-378F-8858-04C16AB57C39"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAdvZoneLocAnchorZone
    {
        int Id { get; set; }
        string Name { get; set; }
        CscAdvZoneLocAnchorType AnchorType { get; set; }
        int Page { get; set; }
        double Left { get; set; }
        double Top { get; set; }
        double Width { get; set; }
        double Height { get; set; }
        int RecogProfileId { get; set; }
        double Threshold { get; set; }
        bool UseForRegistration { get; set; }
        bool IsInvalid { get; }
        void SetInvalid();
        /// <summary>The left edge in pixels on a page of the given width and resolution.</summary>
        int GetMappedLeft(int PageWidth, int XRes);
        /// <summary>The top edge in pixels on a page of the given height and resolution.</summary>
        int GetMappedTop(int PageHeight, int YRes);
        int CleanupProfileId { get; set; }
        CscAdvZoneLocReferencePointType ReferencePointType { get; set; }
        string Keyword { get; set; }
        string LocatorName { get; set; }
        bool CanTouchBorder { get; set; }
        int AnchorLeft { get; set; }
        int AnchorTop { get; set; }
        int AnchorWidth { get; set; }
        int AnchorHeight { get; set; }
        int AnchorCenterX { get; set; }
        int AnchorCenterY { get; set; }
        double MinAnchorWidth { get; set; }
        double MinAnchorHeight { get; set; }
        double MaxAnchorWidth { get; set; }
        double MaxAnchorHeight { get; set; }
        void ResetInvalid();
        /// <summary>Relates the anchor zone to the page of the given size (millimetres) at its reference point.</summary>
        void UpdateRefs(double PageWidth, double PageHeight);
    }

    [ComImport, Guid("F76009AB-2235-377B-AFD1-2474CB57EB6F"), CoClass(typeof(CscAdvZoneLocAnchorZoneClass))]
    public interface CscAdvZoneLocAnchorZone : ICscAdvZoneLocAnchorZone
    {
    }

    public class CscAdvZoneLocAnchorZoneClass : CscAdvZoneLocAnchorZone
    {
        public virtual int Id { get; set; } = -1;
        public virtual string Name { get; set; } = string.Empty;
        public virtual CscAdvZoneLocAnchorType AnchorType { get; set; }
        public virtual int Page { get; set; }
        public virtual double Left { get; set; }
        public virtual double Top { get; set; }
        public virtual double Width { get; set; }
        public virtual double Height { get; set; }
        public virtual int RecogProfileId { get; set; } = -1;
        /// <summary>A new anchor zone's match threshold is 0.9, the 90 % that the anchor pages' threshold boxes
        /// (50 to 100 %) start with; a new graphic anchor is given 0.7 by the anchor properties dialog.</summary>
        public virtual double Threshold { get; set; } = 0.9;
        public virtual bool UseForRegistration { get; set; }
        public virtual bool IsInvalid { get; private set; }
        public virtual void SetInvalid() => IsInvalid = true;
        public virtual int GetMappedLeft(int PageWidth, int XRes) => (int)Math.Round(Left * XRes / 25.4);
        public virtual int GetMappedTop(int PageHeight, int YRes) => (int)Math.Round(Top * YRes / 25.4);
        public virtual int CleanupProfileId { get; set; } = -1;
        public virtual CscAdvZoneLocReferencePointType ReferencePointType { get; set; }
        public virtual string Keyword { get; set; } = string.Empty;
        public virtual string LocatorName { get; set; } = string.Empty;
        public virtual bool CanTouchBorder { get; set; }
        public virtual int AnchorLeft { get; set; }
        public virtual int AnchorTop { get; set; }
        public virtual int AnchorWidth { get; set; }
        public virtual int AnchorHeight { get; set; }
        public virtual int AnchorCenterX { get; set; }
        public virtual int AnchorCenterY { get; set; }
        public virtual double MinAnchorWidth { get; set; }
        public virtual double MinAnchorHeight { get; set; }
        public virtual double MaxAnchorWidth { get; set; }
        public virtual double MaxAnchorHeight { get; set; }
        public virtual void ResetInvalid() => IsInvalid = false;

        /// <summary>Registering the anchor on a page is the native engine's work: the zone keeps its position.</summary>
        public virtual void UpdateRefs(double PageWidth, double PageHeight)
        {
        }
    }

    [ComImport, Guid("3B958735-845F-34BF-86A5-90785A2A96E4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAdvZoneLocAnchorZones
    {
        int Count { get; }
        CscAdvZoneLocAnchorZone this[int Index] { get; }
        CscAdvZoneLocAnchorZone ItemById(int Id);
        CscAdvZoneLocAnchorZone ItemByName(string Name);
        bool ItemExistsById(int Id);
        bool ItemExistsByName(string Name);
        int GetNextId();
        int Append(CscAdvZoneLocAnchorZone pAnchorZone);
        void RemoveById(int Id);
    }

    [ComImport, Guid("93688A41-F4FC-3F57-9980-19A9D4BF0C39"), CoClass(typeof(CscAdvZoneLocAnchorZonesClass))]
    public interface CscAdvZoneLocAnchorZones : ICscAdvZoneLocAnchorZones
    {
    }

    public class CscAdvZoneLocAnchorZonesClass : CscAdvZoneLocAnchorZones
    {
        private readonly List<CscAdvZoneLocAnchorZone> anchorZones = new List<CscAdvZoneLocAnchorZone>();

        public virtual int Count => anchorZones.Count;
        public virtual CscAdvZoneLocAnchorZone this[int Index] => anchorZones[Index];
        public virtual CscAdvZoneLocAnchorZone ItemById(int Id) => anchorZones.First(a => a.Id == Id);
        public virtual CscAdvZoneLocAnchorZone ItemByName(string Name) => anchorZones.First(a => a.Name == Name);
        public virtual bool ItemExistsById(int Id) => anchorZones.Any(a => a.Id == Id);
        public virtual bool ItemExistsByName(string Name) => anchorZones.Any(a => a.Name == Name);
        public virtual int GetNextId() => anchorZones.Count == 0 ? 0 : anchorZones.Max(a => a.Id) + 1;

        public virtual int Append(CscAdvZoneLocAnchorZone pAnchorZone)
        {
            anchorZones.Add(pAnchorZone);
            return anchorZones.Count - 1;
        }

        public virtual void RemoveById(int Id) => anchorZones.RemoveAll(a => a.Id == Id);
    }

    /// <summary>Maps an anchor zone to a zone that it registers.</summary>
    [ComImport, Guid("2C68EE5E-BDDD-35CC-9CBC-510C7925CCAC"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAdvZoneLocAnchorMapping
    {
        int AnchorZoneId { get; set; }
        int ZoneId { get; set; }
    }

    [ComImport, Guid("7189061D-D439-3F7B-9A82-F8B8C7F23E14"), CoClass(typeof(CscAdvZoneLocAnchorMappingClass))]
    public interface CscAdvZoneLocAnchorMapping : ICscAdvZoneLocAnchorMapping
    {
    }

    public class CscAdvZoneLocAnchorMappingClass : CscAdvZoneLocAnchorMapping
    {
        public virtual int AnchorZoneId { get; set; } = -1;
        public virtual int ZoneId { get; set; } = -1;
    }

    [ComImport, Guid("E18703DF-8E23-31E0-9F6E-6E9C5F70177F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscAdvZoneLocAnchorMappings
    {
        int Count { get; }
        CscAdvZoneLocAnchorMapping this[int Index] { get; }
        int Append(CscAdvZoneLocAnchorMapping pMapping);
        void Remove(int Index);
    }

    public class CscAdvZoneLocAnchorMappingsClass : CscAdvZoneLocAnchorMappings
    {
        private readonly List<CscAdvZoneLocAnchorMapping> mappings = new List<CscAdvZoneLocAnchorMapping>();

        public virtual int Count => mappings.Count;
        public virtual CscAdvZoneLocAnchorMapping this[int Index] => mappings[Index];

        public virtual int Append(CscAdvZoneLocAnchorMapping pMapping)
        {
            mappings.Add(pMapping);
            return mappings.Count - 1;
        }

        public virtual void Remove(int Index) => mappings.RemoveAt(Index);
    }

    /// <summary>A region of a zone that is whitened before the zone is read.</summary>
    [ComImport, Guid("118CD0F2-263D-32FB-9DAE-6453AABA3439"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscAdvZoneLocBlankoutRegion
    {
        double Left { get; set; }
        double Top { get; set; }
        double Width { get; set; }
        double Height { get; set; }
        CscAdvZoneLocBlankoutRegion Copy();
    }

    [ComImport, Guid("E4D93BEE-8DAF-3FA1-899A-561B10A677BB"), CoClass(typeof(CscAdvZoneLocBlankoutRegionClass))]
    public interface CscAdvZoneLocBlankoutRegion : ICscAdvZoneLocBlankoutRegion
    {
    }

    public class CscAdvZoneLocBlankoutRegionClass : CscAdvZoneLocBlankoutRegion
    {
        public virtual double Left { get; set; }
        public virtual double Top { get; set; }
        public virtual double Width { get; set; }
        public virtual double Height { get; set; }
        public virtual CscAdvZoneLocBlankoutRegion Copy() => (CscAdvZoneLocBlankoutRegion)MemberwiseClone();
    }

    [ComImport, Guid("73626284-702F-3607-B47A-8DC442342E67"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscAdvZoneLocBlankoutRegions
    {
        int Count { get; }
        CscAdvZoneLocBlankoutRegion this[int Index] { get; }
        int Append(CscAdvZoneLocBlankoutRegion pRegion);
        void Remove(int Index);
    }

    public class CscAdvZoneLocBlankoutRegionsClass : CscAdvZoneLocBlankoutRegions
    {
        private readonly List<CscAdvZoneLocBlankoutRegion> regions = new List<CscAdvZoneLocBlankoutRegion>();

        public virtual int Count => regions.Count;
        public virtual CscAdvZoneLocBlankoutRegion this[int Index] => regions[Index];

        public virtual int Append(CscAdvZoneLocBlankoutRegion pRegion)
        {
            regions.Add(pRegion);
            return regions.Count - 1;
        }

        public virtual void Remove(int Index) => regions.RemoveAt(Index);
    }

    /// <summary>Constants of the advanced zone locator library.</summary>
    public static class CscAdvZoneLocConstants
    {
    }
}
