// Stand-in for the native engine's vendor locator type library wrapper (Galtarix.Cascade.VendorLocator), which no file
// of the suite holds: the locator that identifies a document's vendor in a vendor database from the results of its
// input locators (tax ID, company code, purchase order number, banking details, own address), with only the members
// that callers use: for each item its input locator (FL/SL), database column (Col), formatter, threshold, bonus and
// penalty, and the databases. The settings are kept as set; matching the vendor database is the native engine's work,
// so the locator finds nothing.
namespace Galtarix.Cascade.VendorLocator
{
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    [ComImport, Guid("3C5B8E21-7D4A-3B90-A6F1-92E0D47C5B18"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscVendorLocator : ICscExtractionMethod
    {
        string BD_Col_BankingDetails1 { get; set; }
        string BD_Col_BankingDetails2 { get; set; }
        string BD_Col_BankingDetails3 { get; set; }
        string BD_Col_BankingDetails4 { get; set; }
        string BD_FL_BankingDetails1 { get; set; }
        string BD_FL_BankingDetails2 { get; set; }
        string BD_FL_BankingDetails3 { get; set; }
        string BD_FL_BankingDetails4 { get; set; }
        string BD_Formatter_BankingDetails1 { get; set; }
        string BD_Formatter_BankingDetails2 { get; set; }
        string BD_Formatter_BankingDetails3 { get; set; }
        string BD_Formatter_BankingDetails4 { get; set; }
        string DBL_Col_City { get; set; }
        string DBL_Col_CompanyCode { get; set; }
        string DBL_Col_Name1 { get; set; }
        string DBL_Col_Name2 { get; set; }
        string DBL_Col_Street { get; set; }
        string DBL_Col_TaxID { get; set; }
        string DBL_Col_VendorID { get; set; }
        string DBL_Col_ZIPCode { get; set; }
        string DBL_Vendor { get; set; }
        string DB_OA_OwnAddress { get; set; }
        string DB_OA_VendorId { get; set; }
        string Formatter_CompanyCode { get; set; }
        string Formatter_PO_Number { get; set; }
        string Formatter_TaxId { get; set; }
        double InBonus_BankingDetails1 { get; set; }
        double InBonus_BankingDetails2 { get; set; }
        double InBonus_BankingDetails3 { get; set; }
        double InBonus_BankingDetails4 { get; set; }
        double InBonus_CompanyCode { get; set; }
        double InBonus_PO_Number { get; set; }
        double InBonus_TaxId { get; set; }
        double InBonus_VendorDetect { get; set; }
        string InLoc_FL_TaxId { get; set; }
        string InLoc_SL_CompanyCode { get; set; }
        double InPenalty_CompanyCode { get; set; }
        double InPenalty_PO_Number { get; set; }
        double InPenalty_TaxId { get; set; }
        double InPenalty_VendorDetect { get; set; }
        double InThreshold_BankingDetails1 { get; set; }
        double InThreshold_BankingDetails2 { get; set; }
        double InThreshold_BankingDetails3 { get; set; }
        double InThreshold_BankingDetails4 { get; set; }
        double InThreshold_CompanyCode { get; set; }
        double InThreshold_PO_Number { get; set; }
        double InThreshold_TaxId { get; set; }
        string PO_Col_CompanyCode { get; set; }
        string PO_Col_PONumber { get; set; }
        string PO_Col_VendorId { get; set; }
        string PO_Database { get; set; }
        string PO_FL_Number { get; set; }
        string VendorDetect { get; set; }
    }

    [ComImport, Guid("A48D2F67-0E95-3C1B-8B74-5F26C9E3A0D1"), CoClass(typeof(CscVendorLocatorClass))]
    public interface CscVendorLocator : ICscVendorLocator
    {
    }

    public class CscVendorLocatorClass : ExtractionMethod, CscVendorLocator
    {
        public CscVendorLocatorClass() : base("CscVendorLocator")
        {
        }

        public virtual string BD_Col_BankingDetails1 { get; set; } = string.Empty;
        public virtual string BD_Col_BankingDetails2 { get; set; } = string.Empty;
        public virtual string BD_Col_BankingDetails3 { get; set; } = string.Empty;
        public virtual string BD_Col_BankingDetails4 { get; set; } = string.Empty;
        public virtual string BD_FL_BankingDetails1 { get; set; } = string.Empty;
        public virtual string BD_FL_BankingDetails2 { get; set; } = string.Empty;
        public virtual string BD_FL_BankingDetails3 { get; set; } = string.Empty;
        public virtual string BD_FL_BankingDetails4 { get; set; } = string.Empty;
        public virtual string BD_Formatter_BankingDetails1 { get; set; } = string.Empty;
        public virtual string BD_Formatter_BankingDetails2 { get; set; } = string.Empty;
        public virtual string BD_Formatter_BankingDetails3 { get; set; } = string.Empty;
        public virtual string BD_Formatter_BankingDetails4 { get; set; } = string.Empty;
        public virtual string DBL_Col_City { get; set; } = string.Empty;
        public virtual string DBL_Col_CompanyCode { get; set; } = string.Empty;
        public virtual string DBL_Col_Name1 { get; set; } = string.Empty;
        public virtual string DBL_Col_Name2 { get; set; } = string.Empty;
        public virtual string DBL_Col_Street { get; set; } = string.Empty;
        public virtual string DBL_Col_TaxID { get; set; } = string.Empty;
        public virtual string DBL_Col_VendorID { get; set; } = string.Empty;
        public virtual string DBL_Col_ZIPCode { get; set; } = string.Empty;
        public virtual string DBL_Vendor { get; set; } = string.Empty;
        public virtual string DB_OA_OwnAddress { get; set; } = string.Empty;
        public virtual string DB_OA_VendorId { get; set; } = string.Empty;
        public virtual string Formatter_CompanyCode { get; set; } = string.Empty;
        public virtual string Formatter_PO_Number { get; set; } = string.Empty;
        public virtual string Formatter_TaxId { get; set; } = string.Empty;
        public virtual double InBonus_BankingDetails1 { get; set; }
        public virtual double InBonus_BankingDetails2 { get; set; }
        public virtual double InBonus_BankingDetails3 { get; set; }
        public virtual double InBonus_BankingDetails4 { get; set; }
        public virtual double InBonus_CompanyCode { get; set; }
        public virtual double InBonus_PO_Number { get; set; }
        public virtual double InBonus_TaxId { get; set; }
        public virtual double InBonus_VendorDetect { get; set; }
        public virtual string InLoc_FL_TaxId { get; set; } = string.Empty;
        public virtual string InLoc_SL_CompanyCode { get; set; } = string.Empty;
        public virtual double InPenalty_CompanyCode { get; set; }
        public virtual double InPenalty_PO_Number { get; set; }
        public virtual double InPenalty_TaxId { get; set; }
        public virtual double InPenalty_VendorDetect { get; set; }
        public virtual double InThreshold_BankingDetails1 { get; set; }
        public virtual double InThreshold_BankingDetails2 { get; set; }
        public virtual double InThreshold_BankingDetails3 { get; set; }
        public virtual double InThreshold_BankingDetails4 { get; set; }
        public virtual double InThreshold_CompanyCode { get; set; }
        public virtual double InThreshold_PO_Number { get; set; }
        public virtual double InThreshold_TaxId { get; set; }
        public virtual string PO_Col_CompanyCode { get; set; } = string.Empty;
        public virtual string PO_Col_PONumber { get; set; } = string.Empty;
        public virtual string PO_Col_VendorId { get; set; } = string.Empty;
        public virtual string PO_Database { get; set; } = string.Empty;
        public virtual string PO_FL_Number { get; set; } = string.Empty;
        public virtual string VendorDetect { get; set; } = string.Empty;
    }
}
