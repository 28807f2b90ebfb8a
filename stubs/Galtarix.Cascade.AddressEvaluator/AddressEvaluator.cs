// Stand-in for the native engine's address evaluator, the object behind 056's wrapper (Galtarix.Cascade.AddrEvaluator,
// whose CscAddressEvaluatorClass the native engine creates), with only the members that callers use. The database
// settings (file, delimiters, caption line, case), the column names and types, the locators of the zip code, city,
// street, text and numeric columns, the thresholds and the substitution pairs are kept as set; importing the database
// reads its file line by line and reports each line (OnImportDatabase, which may cancel). Searching the imported
// addresses is the native engine's work.
namespace Galtarix.Cascade.AddressEvaluator
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using Galtarix.Cascade.AddrEvaluator;
    using Galtarix.Cascade.StandIn;

    public class CscAddressEvaluatorStandIn : ExtractionMethod, CscAddressEvaluator
    {
        private readonly Dictionary<int, CSCDBFieldFormat> columnTypes = new Dictionary<int, CSCDBFieldFormat>();
        private readonly List<KeyValuePair<string, string>> substitutionPairs = new List<KeyValuePair<string, string>>();
        private string[] textFields = new string[0];
        private string[] numericFields = new string[0];
        private string[] fieldNames = new string[0];

        public CscAddressEvaluatorStandIn() : base("CscAddressEvaluator")
        {
        }

        public event _ICscAddressEvaluatorEvents_OnImportDatabaseEventHandler OnImportDatabase;

        public override bool CanEvaluate => true;
        public virtual int GetFeatureLicenseID() => 0;
        public virtual string DatabaseName { get; set; } = string.Empty;
        public virtual string DelimiterChars { get; set; } = ";";
        public virtual bool FirstLineIsCaption { get; set; }
        public virtual bool IgnoreCase { get; set; }
        public virtual double MinimumThresholdForNumericField { get; set; } = 0.8;
        public virtual double MinimumThresholdForOtherTextField { get; set; } = 0.8;

        public virtual string ZipCode { get; set; } = string.Empty;
        public virtual string CityName { get; set; } = string.Empty;
        public virtual string StreetNumber { get; set; } = string.Empty;
        public virtual int NumberOfDBFields => fieldNames.Length;
        public virtual string[] TextFields => textFields;
        public virtual string[] NumericFields => numericFields;
        public virtual string[] FieldNames => fieldNames;
        public virtual int SubstitutionPairCount => substitutionPairs.Count;

        public virtual void set_TextFields(ref string[] Texts) => textFields = (string[])Texts.Clone();
        public virtual void set_NumericFields(ref string[] Numbers) => numericFields = (string[])Numbers.Clone();
        public virtual void set_FieldNames(ref string[] FieldNames) => fieldNames = (string[])FieldNames.Clone();
        public virtual void MapColumn(CSCDBFieldFormat eFieldType, int ID) => columnTypes[ID] = eFieldType;

        /// <summary>A column's type; other text where none was mapped.</summary>
        public virtual void GetMappedColumnID(int ID, out CSCDBFieldFormat eFieldType)
        {
            if (!columnTypes.TryGetValue(ID, out eFieldType)) eFieldType = CSCDBFieldFormat.TEXT;
        }

        public virtual void GetSubstitutionPair(int index, ref string pSearchText, out string pReplaceText)
        {
            pSearchText = substitutionPairs[index].Key;
            pReplaceText = substitutionPairs[index].Value;
        }

        public virtual void UpdateSubstitutionPair(int index, string SearchText, string ReplaceText) => substitutionPairs[index] = new KeyValuePair<string, string>(SearchText, ReplaceText);
        public virtual void RemoveSubstitutionPair(int index) => substitutionPairs.RemoveAt(index);
        public virtual void AddSubstitutionPair(string SearchText, string ReplaceText) => substitutionPairs.Add(new KeyValuePair<string, string>(SearchText, ReplaceText));

        /// <summary>Reads the database file a line at a time (its caption line left out where it has one), reporting each.</summary>
        public virtual void ImportDatabase(string strDBName)
        {
            int index = 0;
            for (int lines = File.ReadLines(strDBName).Skip(FirstLineIsCaption ? 1 : 0).Count(); index < lines;)
            {
                bool cancel = false;
                OnImportDatabase?.Invoke(index++, ref cancel);
                if (cancel) return;
            }
        }
    }
}
