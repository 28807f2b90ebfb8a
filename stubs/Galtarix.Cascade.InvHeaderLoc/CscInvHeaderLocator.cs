// Stand-in for the native engine's invoice header locator type library wrapper (Galtarix.Cascade.InvHeaderLoc),
// which no file of the suite holds: the locator that finds an invoice's header fields through format locators (their
// names, whether they run and their thresholds), the formatters of amounts and dates, the countries (geo ids) and
// currencies it knows, and the keyword lists of its header fields; with only the members that callers use, kept as
// set. Locating is the native engine's work: the stand-in finds nothing.
namespace Galtarix.Cascade.InvHeaderLoc
{
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    [ComImport, Guid("5D0E2B61-7C84-4A57-9B5E-2F7D1C3A6E01"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscInvHeaderLocator : ICscExtractionMethod
    {
        string AmountsLocatorName { get; set; }
        bool AmountsLocatorActive { get; set; }
        double AmountsLocatorThreshold { get; set; }
        string DatesLocatorName { get; set; }
        bool DatesLocatorActive { get; set; }
        double DatesLocatorThreshold { get; set; }
        string NumbersLocatorName { get; set; }
        bool InvoiceNumbersLocatorActive { get; set; }
        double InvoiceNumbersLocatorThreshold { get; set; }
        string OrderNumbersLocatorName { get; set; }
        bool OrderNumbersLocatorActive { get; set; }
        double OrderNumbersLocatorThreshold { get; set; }
        string AmountFormatterName { get; set; }
        string DateFormatterName { get; set; }
        bool SortAmountsByPage { get; set; }
        int GetCurrencyCount();
        CscInvHeaderLocCurrency GetCurrency(int Index);
        void AddCurrency(string Abbreviation, string Result);
        void RemoveCurrency(int Index);
        int GetGeoIDCount();
        int GetGeoID(int Index);
        void AddGeoID(int GeoID);
        void RemoveGeoIDByID(int GeoID);
        CscInvHeaderLocKeywords InvoiceNumberKeywords { get; }
        CscInvHeaderLocKeywords InvoiceDateKeywords { get; }
        CscInvHeaderLocKeywords OrderNumberKeywords { get; }
        CscInvHeaderLocKeywords OrderDateKeywords { get; }
        CscInvHeaderLocKeywords NetAmountKeywords { get; }
        CscInvHeaderLocKeywords TotalKeywords { get; }
        CscInvHeaderLocKeywords TaxKeywords { get; }
    }

    [ComImport, Guid("5D0E2B61-7C84-4A57-9B5E-2F7D1C3A6E02"), CoClass(typeof(CscInvHeaderLocatorClass))]
    public interface CscInvHeaderLocator : ICscInvHeaderLocator
    {
    }

    public class CscInvHeaderLocatorClass : ExtractionMethod, CscInvHeaderLocator
    {
        private readonly List<CscInvHeaderLocCurrency> currencies = new List<CscInvHeaderLocCurrency>();
        private readonly List<int> geoIds = new List<int>();

        public CscInvHeaderLocatorClass() : base("CscInvHeaderLocator")
        {
        }

        public virtual string AmountsLocatorName { get; set; } = string.Empty;
        public virtual bool AmountsLocatorActive { get; set; }
        public virtual double AmountsLocatorThreshold { get; set; }
        public virtual string DatesLocatorName { get; set; } = string.Empty;
        public virtual bool DatesLocatorActive { get; set; }
        public virtual double DatesLocatorThreshold { get; set; }
        public virtual string NumbersLocatorName { get; set; } = string.Empty;
        public virtual bool InvoiceNumbersLocatorActive { get; set; }
        public virtual double InvoiceNumbersLocatorThreshold { get; set; }
        public virtual string OrderNumbersLocatorName { get; set; } = string.Empty;
        public virtual bool OrderNumbersLocatorActive { get; set; }
        public virtual double OrderNumbersLocatorThreshold { get; set; }
        public virtual string AmountFormatterName { get; set; } = string.Empty;
        public virtual string DateFormatterName { get; set; } = string.Empty;
        public virtual bool SortAmountsByPage { get; set; }
        public override int GetInputLocatorCount(int SubFieldIndex) => 0;

        /// <summary>The locator type's icon, which its dialog shows: the system's application icon here.</summary>
        public override nint this[bool Valid] => System.Drawing.SystemIcons.Application.Handle;

        public virtual int GetCurrencyCount() => currencies.Count;
        public virtual CscInvHeaderLocCurrency GetCurrency(int Index) => currencies[Index];

        public virtual void AddCurrency(string Abbreviation, string Result)
        {
            currencies.Add(new CscInvHeaderLocCurrencyClass { Abbreviation = Abbreviation, Result = Result });
        }

        public virtual void RemoveCurrency(int Index) => currencies.RemoveAt(Index);
        public virtual int GetGeoIDCount() => geoIds.Count;
        public virtual int GetGeoID(int Index) => geoIds[Index];

        /// <summary>Adds a country once.</summary>
        public virtual void AddGeoID(int GeoID)
        {
            if (!geoIds.Contains(GeoID)) geoIds.Add(GeoID);
        }

        public virtual void RemoveGeoIDByID(int GeoID) => geoIds.Remove(GeoID);

        // The keyword lists of the header fields (the fields whose results the dialog highlights).
        public virtual CscInvHeaderLocKeywords InvoiceNumberKeywords { get; } = new CscInvHeaderLocKeywordsClass();
        public virtual CscInvHeaderLocKeywords InvoiceDateKeywords { get; } = new CscInvHeaderLocKeywordsClass();
        public virtual CscInvHeaderLocKeywords OrderNumberKeywords { get; } = new CscInvHeaderLocKeywordsClass();
        public virtual CscInvHeaderLocKeywords OrderDateKeywords { get; } = new CscInvHeaderLocKeywordsClass();
        public virtual CscInvHeaderLocKeywords NetAmountKeywords { get; } = new CscInvHeaderLocKeywordsClass();
        public virtual CscInvHeaderLocKeywords TotalKeywords { get; } = new CscInvHeaderLocKeywordsClass();
        public virtual CscInvHeaderLocKeywords TaxKeywords { get; } = new CscInvHeaderLocKeywordsClass();
    }

    /// <summary>A currency the locator knows: the abbreviation it reads and the result it gives for it.</summary>
    [ComImport, Guid("5D0E2B61-7C84-4A57-9B5E-2F7D1C3A6E03"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscInvHeaderLocCurrency
    {
        string Abbreviation { get; set; }
        string Result { get; set; }
    }

    public class CscInvHeaderLocCurrencyClass : CscInvHeaderLocCurrency
    {
        public virtual string Abbreviation { get; set; } = string.Empty;
        public virtual string Result { get; set; } = string.Empty;
    }

    /// <summary>A keyword of a header field: its text, its weight (0 to 1) and the dictionary of that name, if any.</summary>
    [ComImport, Guid("5D0E2B61-7C84-4A57-9B5E-2F7D1C3A6E04"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscInvHeaderLocKeyword
    {
        string Keyword { get; set; }
        double Weight { get; set; }
        string Dictionary { get; set; }
    }

    public class CscInvHeaderLocKeywordClass : CscInvHeaderLocKeyword
    {
        public virtual string Keyword { get; set; } = string.Empty;
        public virtual double Weight { get; set; }
        public virtual string Dictionary { get; set; } = string.Empty;
    }

    [ComImport, Guid("5D0E2B61-7C84-4A57-9B5E-2F7D1C3A6E05"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscInvHeaderLocKeywords
    {
        int Count { get; }
        CscInvHeaderLocKeyword ItemByIndex(int Index);
        void Add(string Keyword, double Weight);
        void Remove(int Index);
    }

    /// <summary>A list of keywords, in the order they were added.</summary>
    [ComImport, Guid("5D0E2B61-7C84-4A57-9B5E-2F7D1C3A6E06"), CoClass(typeof(CscInvHeaderLocKeywordsClass))]
    public interface CscInvHeaderLocKeywords : ICscInvHeaderLocKeywords
    {
    }

    public class CscInvHeaderLocKeywordsClass : CscInvHeaderLocKeywords
    {
        private readonly List<CscInvHeaderLocKeyword> keywords = new List<CscInvHeaderLocKeyword>();

        public virtual int Count => keywords.Count;
        public virtual CscInvHeaderLocKeyword ItemByIndex(int Index) => keywords[Index];
        public virtual void Add(string Keyword, double Weight) => keywords.Add(new CscInvHeaderLocKeywordClass { Keyword = Keyword, Weight = Weight });
        public virtual void Remove(int Index) => keywords.RemoveAt(Index);
    }
}
