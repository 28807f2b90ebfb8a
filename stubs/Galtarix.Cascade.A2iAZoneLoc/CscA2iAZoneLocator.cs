// Stand-in for the native engine's A2iA zone locator type library wrapper (Galtarix.Cascade.A2iAZoneLoc), which no
// file of the suite holds: the zone locator read by the A2iA engine, with its zones, sub-fields and zone-to-sub-field
// mappings, and only the members that 102's dialog uses. Positions are in millimetres. The definition is kept as set.
// The zone table that the A2iA configuration tool (Tools\Forms.exe) edits is written and read back as a plain
// tab-separated file (name, page, left, top, width, height a line); reading zones is the A2iA engine's work, which is
// not here, so a zone test reads nothing.
namespace Galtarix.Cascade.A2iAZoneLoc
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.IO;
    using System.Linq;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.StandIn;

    /// <summary>The A2iA reader: the check reader, or the field reader that reads custom sub-fields anywhere.</summary>
    public enum CscA2iAZoneLocReader
    {
        eA2iAZoneLocReaderCorrect = 0,
        eA2iAZoneLocReaderNamed = 1,
        CscA2iAZoneLocReaderCheck = eA2iAZoneLocReaderCorrect,
        CscA2iAZoneLocReaderGaltarixZoneAnywhere = eA2iAZoneLocReaderNamed
    }

    /// <summary>The registration of the page before its zones are read; Papyrus registration runs on the OCR text.</summary>
    public enum CscA2iAZoneLocRegType
    {
        eA2iAZoneLocRegOff = 0,
        eA2iAZoneLocRegAutomatic = 1,
        eA2iAZoneLocRegOCR = 2,
        A2iAZLRegNone = eA2iAZoneLocRegOff,
        CscA2iAZoneLocRegPapyrus = eA2iAZoneLocRegOCR
    }

    /// <summary>The A2iA document type: a check, a deposit ticket, or the field reader's custom document.</summary>
    public enum CscA2iAZoneLocDocType
    {
        eA2iAZoneLocSingleNumbers = 0,
        eA2iAZoneLocSingleTextAndNumbers = 1,
        eA2iAZoneLocCustom = 2
    }

    public enum CscA2iAZoneLocZoneRotation
    {
        A2IAZL_ROTATION_0 = 0,
        A2IAZL_ROTATION_90 = 1,
        A2IAZL_ROTATION_180 = 2,
        A2IAZL_ROTATION_270 = 3
    }

    /// <summary>What a sub-field is: a custom one that zones are mapped to (a new sub-field's class: the Subfields page
    /// adds these and lists them for mapping), one of the check reader's, one the reader predefines, or a classic one
    /// filled from the A2iA output by its output paths (the Custom Subfields page's).</summary>
    public enum CscA2iAZoneLocSubfieldClass
    {
        CscA2iAZoneLocSubfieldClassCustom = 0,
        CscA2iAZoneLocSubfieldClassCheck = 1,
        CscA2iAZoneLocSubfieldClassPredefined = 2,
        CscA2iAZoneLocSubfieldClassic = 3
    }

    public enum CscA2iAZoneLocSubfieldResultType
    {
        Best = 0,
        All = 1
    }

    [ComImport, Guid("5B0E7D41-2C7A-4E9B-9C61-0A2E5D3F7B11"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscA2iAZoneLocator : Project.ICscExtractionMethod
    {
        string GUID { get; }
        int ClassId { get; set; }
        CscA2iAZoneLocZones Zones { get; }
        CscA2iAZoneLocSubfields Subfields { get; }
        CscA2iAZoneLocMappings Mappings { get; }
        CscA2iAZoneLocReader Reader { get; set; }
        CscA2iAZoneLocRegType Registration { get; set; }
        bool RegistrationLocalMatch { get; set; }
        CscA2iAZoneLocDocType A2iADocumentType { get; set; }
        bool SkipBackside { get; set; }
        string A2iATableFileName { get; }
        string A2iATableImageFileName { get; set; }
        int A2iATableImageCompressedSize { get; }
        string A2iANewZoneName { get; }
        void SetA2iATableImageCompressedSize(XDoc.CscXDocument pXDoc);
        void A2iAFlush();
        bool A2iADiff(ref string pErrorMessage);
        void LocateTest(XDoc.CscXDocument pXDoc, CscA2iAZoneLocZone pZone, ref string pValue, ref double pConfidence, ref string pInitial);
    }

    [ComImport, Guid("5B0E7D42-2C7A-4E9B-9C61-0A2E5D3F7B11"), CoClass(typeof(CscA2iAZoneLocatorClass))]
    public interface CscA2iAZoneLocator : ICscA2iAZoneLocator
    {
    }

    public class CscA2iAZoneLocatorClass : ExtractionMethod, CscA2iAZoneLocator
    {
        public CscA2iAZoneLocatorClass() : base("CscA2iAZoneLocator")
        {
        }

        public virtual string GUID { get; } = Guid.NewGuid().ToString("B").ToUpperInvariant();
        public virtual int ClassId { get; set; }
        public virtual CscA2iAZoneLocZones Zones { get; } = new CscA2iAZoneLocZonesClass();
        public virtual CscA2iAZoneLocSubfields Subfields { get; } = new CscA2iAZoneLocSubfieldsClass();
        public virtual CscA2iAZoneLocMappings Mappings { get; } = new CscA2iAZoneLocMappingsClass();
        public virtual CscA2iAZoneLocReader Reader { get; set; }
        public virtual CscA2iAZoneLocRegType Registration { get; set; }
        public virtual bool RegistrationLocalMatch { get; set; }
        public virtual CscA2iAZoneLocDocType A2iADocumentType { get; set; }
        public virtual bool SkipBackside { get; set; }
        public virtual string A2iATableImageFileName { get; set; } = string.Empty;
        public virtual int A2iATableImageCompressedSize { get; private set; }

        /// <summary>The marker in the names of the zones that the configuration tool added to the table.</summary>
        public virtual string A2iANewZoneName => "#A2iANew#";

        /// <summary>The locator's zone table, in the temporary folder.</summary>
        public virtual string A2iATableFileName => Path.Combine(Path.GetTempPath(), "A2iAZoneLoc" + GUID.Trim('{', '}') + ".tbl");

        /// <summary>The size of the table's page image file (the page copy that the locator was given).</summary>
        public virtual void SetA2iATableImageCompressedSize(XDoc.CscXDocument pXDoc)
        {
            A2iATableImageCompressedSize = File.Exists(A2iATableImageFileName) ? (int)new FileInfo(A2iATableImageFileName).Length : 0;
        }

        /// <summary>Writes the zones to the table file.</summary>
        public virtual void A2iAFlush()
        {
            var lines = new List<string>();
            for (int i = 0; i < Zones.Count; i++)
            {
                var zone = Zones[i];
                lines.Add(string.Join("\t", zone.Name, zone.PageNr.ToString(CultureInfo.InvariantCulture), Number(zone.Left), Number(zone.Top), Number(zone.Width), Number(zone.Height)));
            }
            File.WriteAllLines(A2iATableFileName, lines);
        }

        /// <summary>Takes the table file's zones back: a zone of the same name gets the row's page and position, a row of
        /// a new name becomes a zone named with the new-zone marker (its id is given by the caller).</summary>
        public virtual bool A2iADiff(ref string pErrorMessage)
        {
            string[] lines;
            try
            {
                lines = File.ReadAllLines(A2iATableFileName);
            }
            catch (Exception ex)
            {
                pErrorMessage = ex.Message;
                return false;
            }
            foreach (string line in lines.Where(l => l.Length > 0))
            {
                string[] cells = line.Split('\t');
                if (cells.Length != 6)
                {
                    pErrorMessage = "Invalid zone table row: " + line;
                    return false;
                }
                CscA2iAZoneLocZone zone;
                if (Zones.ItemExistsByName(cells[0]))
                {
                    zone = Zones.ItemByName(cells[0]);
                }
                else
                {
                    zone = new CscA2iAZoneLocZoneClass { Name = cells[0] + A2iANewZoneName };
                    Zones.Append(zone);
                }
                zone.PageNr = int.Parse(cells[1], CultureInfo.InvariantCulture);
                zone.Left = double.Parse(cells[2], CultureInfo.InvariantCulture);
                zone.Top = double.Parse(cells[3], CultureInfo.InvariantCulture);
                zone.Width = double.Parse(cells[4], CultureInfo.InvariantCulture);
                zone.Height = double.Parse(cells[5], CultureInfo.InvariantCulture);
            }
            return true;
        }

        /// <summary>Reading a zone is the A2iA engine's work: no value, no confidence.</summary>
        public virtual void LocateTest(XDoc.CscXDocument pXDoc, CscA2iAZoneLocZone pZone, ref string pValue, ref double pConfidence, ref string pInitial)
        {
            pValue = string.Empty;
            pConfidence = 0;
            pInitial = string.Empty;
        }

        private static string Number(double value) => value.ToString(CultureInfo.InvariantCulture);
    }

    [ComImport, Guid("5B0E7D43-2C7A-4E9B-9C61-0A2E5D3F7B11"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscA2iAZoneLocZone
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
        CscA2iAZoneLocZoneRotation Rotation { get; set; }
        bool PerformBR { get; set; }
        bool ABFLeft { get; set; }
        bool ABFTop { get; set; }
        bool ABFRight { get; set; }
        bool ABFBottom { get; set; }
    }

    [ComImport, Guid("5B0E7D44-2C7A-4E9B-9C61-0A2E5D3F7B11"), CoClass(typeof(CscA2iAZoneLocZoneClass))]
    public interface CscA2iAZoneLocZone : ICscA2iAZoneLocZone
    {
    }

    public class CscA2iAZoneLocZoneClass : CscA2iAZoneLocZone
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
        public virtual CscA2iAZoneLocZoneRotation Rotation { get; set; }
        public virtual bool PerformBR { get; set; }
        public virtual bool ABFLeft { get; set; }
        public virtual bool ABFTop { get; set; }
        public virtual bool ABFRight { get; set; }
        public virtual bool ABFBottom { get; set; }
    }

    [ComImport, Guid("5B0E7D45-2C7A-4E9B-9C61-0A2E5D3F7B11"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscA2iAZoneLocZones
    {
        int Count { get; }
        CscA2iAZoneLocZone this[int Index] { get; }
        CscA2iAZoneLocZone ItemById(int Id);
        CscA2iAZoneLocZone ItemByName(string Name);
        bool ItemExistsById(int Id);
        bool ItemExistsByName(string Name);
        int GetNextId();
        int Append(CscA2iAZoneLocZone pZone);
        void RemoveById(int Id);
    }

    public class CscA2iAZoneLocZonesClass : CscA2iAZoneLocZones
    {
        private readonly List<CscA2iAZoneLocZone> zones = new List<CscA2iAZoneLocZone>();

        public virtual int Count => zones.Count;
        public virtual CscA2iAZoneLocZone this[int Index] => zones[Index];
        public virtual CscA2iAZoneLocZone ItemById(int Id) => zones.First(z => z.Id == Id);
        public virtual CscA2iAZoneLocZone ItemByName(string Name) => zones.First(z => z.Name == Name);
        public virtual bool ItemExistsById(int Id) => zones.Any(z => z.Id == Id);
        public virtual bool ItemExistsByName(string Name) => zones.Any(z => z.Name == Name);
        public virtual int GetNextId() => zones.Count == 0 ? 0 : zones.Max(z => z.Id) + 1;

        public virtual int Append(CscA2iAZoneLocZone pZone)
        {
            zones.Add(pZone);
            return zones.Count - 1;
        }

        public virtual void RemoveById(int Id) => zones.RemoveAll(z => z.Id == Id);
    }

    [ComImport, Guid("5B0E7D46-2C7A-4E9B-9C61-0A2E5D3F7B11"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscA2iAZoneLocSubfield
    {
        int Id { get; set; }
        string Name { get; set; }
        CscA2iAZoneLocSubfieldClass Class { get; set; }
        string PredefinedName { get; set; }
        CscA2iAZoneLocSubfieldResultType ResultType { get; set; }
        string Delimiter { get; set; }
        /// <summary>The A2iA output path of the custom sub-field's location and of its confidence.</summary>
        string LocationMapping { get; set; }
        string ConfidenceMapping { get; set; }
        /// <summary>The text mappings: an A2iA output path, and a regular expression prefix, match and replacement.</summary>
        int TextMappingCount { get; }
        string TextMappingOutputPath(int Index);
        string TextMappingRegexPrefix(int Index);
        string TextMappingRegexMatch(int Index);
        string TextMappingRegexReplace(int Index);
        void AddTextMapping(string OutputPath, string RegexPrefix, string RegexMatch, string RegexReplace);
        void RemoveTextMapping(int Index);
        /// <summary>The error of the text mapping's regular expressions, empty when they are valid.</summary>
        string TextMappingRegexValidate(int Index);
    }

    [ComImport, Guid("5B0E7D47-2C7A-4E9B-9C61-0A2E5D3F7B11"), CoClass(typeof(CscA2iAZoneLocSubfieldObject))]
    public interface CscA2iAZoneLocSubfield : ICscA2iAZoneLocSubfield
    {
    }

    /// <summary>The sub-field's class (CscA2iAZoneLocSubfieldClass names the sub-field kinds in this library).</summary>
    public class CscA2iAZoneLocSubfieldObject : CscA2iAZoneLocSubfield
    {
        private readonly List<string[]> textMappings = new List<string[]>();

        public virtual int Id { get; set; } = -1;
        public virtual string Name { get; set; } = string.Empty;
        public virtual CscA2iAZoneLocSubfieldClass Class { get; set; }
        public virtual string PredefinedName { get; set; } = string.Empty;
        public virtual CscA2iAZoneLocSubfieldResultType ResultType { get; set; }
        public virtual string Delimiter { get; set; } = " ";
        public virtual string LocationMapping { get; set; } = string.Empty;
        public virtual string ConfidenceMapping { get; set; } = string.Empty;
        public virtual int TextMappingCount => textMappings.Count;
        public virtual string TextMappingOutputPath(int Index) => textMappings[Index][0];
        public virtual string TextMappingRegexPrefix(int Index) => textMappings[Index][1];
        public virtual string TextMappingRegexMatch(int Index) => textMappings[Index][2];
        public virtual string TextMappingRegexReplace(int Index) => textMappings[Index][3];

        public virtual void AddTextMapping(string OutputPath, string RegexPrefix, string RegexMatch, string RegexReplace)
        {
            textMappings.Add(new[] { OutputPath, RegexPrefix, RegexMatch, RegexReplace });
        }

        public virtual void RemoveTextMapping(int Index) => textMappings.RemoveAt(Index);

        public virtual string TextMappingRegexValidate(int Index)
        {
            foreach (string pattern in new[] { TextMappingRegexPrefix(Index), TextMappingRegexMatch(Index) })
            {
                try
                {
                    new System.Text.RegularExpressions.Regex(pattern ?? string.Empty);
                }
                catch (ArgumentException ex)
                {
                    return ex.Message;
                }
            }
            return string.Empty;
        }
    }

    [ComImport, Guid("5B0E7D48-2C7A-4E9B-9C61-0A2E5D3F7B11"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscA2iAZoneLocSubfields
    {
        int Count { get; }
        CscA2iAZoneLocSubfield this[int Index] { get; }
        CscA2iAZoneLocSubfield ItemById(int Id);
        bool ItemExistsById(int Id);
        bool ItemExistsByName(string Name);
        int GetNextId();
        int Append(CscA2iAZoneLocSubfield pSubfield);
        void Remove(int Index);
        void RemoveById(int Id);
    }

    public class CscA2iAZoneLocSubfieldsClass : CscA2iAZoneLocSubfields
    {
        private readonly List<CscA2iAZoneLocSubfield> subfields = new List<CscA2iAZoneLocSubfield>();

        public virtual int Count => subfields.Count;
        public virtual CscA2iAZoneLocSubfield this[int Index] => subfields[Index];
        public virtual CscA2iAZoneLocSubfield ItemById(int Id) => subfields.First(s => s.Id == Id);
        public virtual bool ItemExistsById(int Id) => subfields.Any(s => s.Id == Id);
        public virtual bool ItemExistsByName(string Name) => subfields.Any(s => s.Name == Name);
        public virtual int GetNextId() => subfields.Count == 0 ? 0 : subfields.Max(s => s.Id) + 1;

        public virtual int Append(CscA2iAZoneLocSubfield pSubfield)
        {
            subfields.Add(pSubfield);
            return subfields.Count - 1;
        }

        public virtual void Remove(int Index) => subfields.RemoveAt(Index);
        public virtual void RemoveById(int Id) => subfields.RemoveAll(s => s.Id == Id);
    }

    /// <summary>Maps a zone to the sub-field that receives its text.</summary>
    [ComImport, Guid("5B0E7D49-2C7A-4E9B-9C61-0A2E5D3F7B11"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscA2iAZoneLocMapping
    {
        int ZoneId { get; set; }
        int SubfieldId { get; set; }
    }

    [ComImport, Guid("5B0E7D4A-2C7A-4E9B-9C61-0A2E5D3F7B11"), CoClass(typeof(CscA2iAZoneLocMappingClass))]
    public interface CscA2iAZoneLocMapping : ICscA2iAZoneLocMapping
    {
    }

    public class CscA2iAZoneLocMappingClass : CscA2iAZoneLocMapping
    {
        public virtual int ZoneId { get; set; } = -1;
        public virtual int SubfieldId { get; set; } = -1;
    }

    [ComImport, Guid("5B0E7D4B-2C7A-4E9B-9C61-0A2E5D3F7B11"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscA2iAZoneLocMappings
    {
        int Count { get; }
        CscA2iAZoneLocMapping this[int Index] { get; }
        CscA2iAZoneLocMapping ItemByZoneId(int ZoneId);
        bool ItemExistsByZoneId(int ZoneId);
        int Append(CscA2iAZoneLocMapping pMapping);
        void Remove(int Index);
    }

    public class CscA2iAZoneLocMappingsClass : CscA2iAZoneLocMappings
    {
        private readonly List<CscA2iAZoneLocMapping> mappings = new List<CscA2iAZoneLocMapping>();

        public virtual int Count => mappings.Count;
        public virtual CscA2iAZoneLocMapping this[int Index] => mappings[Index];
        public virtual CscA2iAZoneLocMapping ItemByZoneId(int ZoneId) => mappings.First(m => m.ZoneId == ZoneId);
        public virtual bool ItemExistsByZoneId(int ZoneId) => mappings.Any(m => m.ZoneId == ZoneId);

        public virtual int Append(CscA2iAZoneLocMapping pMapping)
        {
            mappings.Add(pMapping);
            return mappings.Count - 1;
        }

        public virtual void Remove(int Index) => mappings.RemoveAt(Index);
    }
}
