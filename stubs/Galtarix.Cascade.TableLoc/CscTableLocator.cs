// Stand-in for the native engine's table locator type library wrapper (Galtarix.Cascade.TableLoc), which no
// file of the suite holds: the table locator (a trainable locator with knowledge bases) and its settings, with only
// the members that callers use. The
// settings are kept as set; locating a table is the native engine's work, so TestLocate finds no table.
namespace Galtarix.Cascade.TableLoc
{
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.XDoc;
    using Galtarix.Cascade.StandIn;

    public enum CscTableMode
    {
        eManual = 0,
        eSemiAutomatic = 1,
        eAutomatic = 2,
        TableModeDef = eManual
    }

    [ComImport, Guid("C2B9E157-4100-320E-827D-C42825B7C254"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscTableLocator : ICscTrainableExtractionMethod
    {
        CscTableDefSettings TableDefSettings { get; }
        bool EnableTraining { get; set; }
        int Algorithm { get; set; }
        bool SearchOrderNumbers { get; set; }
        string OrderNumberLocatorName { get; set; }
        double OrderNumberThreshold { get; set; }
        string AmountsLocatorName { get; set; }
        string LimLocatorName { get; set; }
        CscSearchItems SearchItems { get; }
        XDoc.CscXDocTable TestLocate(XDoc.CscXDocument pXDoc, XDoc.CscXDocTableLineItemTemplate pMasterItem, CscTableModel pTableModel);
    }

    [ComImport, Guid("C10D33C8-1CD3-3C43-A81F-71D44A17D0B9"), CoClass(typeof(CscTableLocatorClass))]
    public interface CscTableLocator : ICscTableLocator
    {
    }

    public class CscTableLocatorClass : TrainableExtractionMethod, CscTableLocator
    {
        /// <summary>Named "Tables", the name that the designer creates it by and the evaluators' dialogs know it by.</summary>
        public CscTableLocatorClass() : base("Tables")
        {
        }

        public virtual CscTableDefSettings TableDefSettings { get; } = new CscTableDefSettingsClass();
        public virtual bool EnableTraining { get; set; }
        public virtual int Algorithm { get; set; }
        public virtual bool SearchOrderNumbers { get; set; }
        public virtual string OrderNumberLocatorName { get; set; } = string.Empty;
        public virtual double OrderNumberThreshold { get; set; }
        public virtual string AmountsLocatorName { get; set; } = string.Empty;
        public virtual string LimLocatorName { get; set; } = string.Empty;
        public virtual CscSearchItems SearchItems { get; } = new CscSearchItemsClass();
        public override CscExtractionFieldType RequiredFieldType => CscExtractionFieldType.CscFieldTypeTable;
        public override bool SupportTraining(int SubFieldIndex) => EnableTraining;

        /// <summary>No table is located without the native engine.</summary>
        public virtual XDoc.CscXDocTable TestLocate(XDoc.CscXDocument pXDoc, XDoc.CscXDocTableLineItemTemplate pMasterItem, CscTableModel pTableModel) => null;
    }

    /// <summary>The table model the locator fills, its mode and the design table drawn in the locator dialog.</summary>
    [ComImport, Guid("4D74FDA8-40B1-31AD-92BB-160E3C0D2B4B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscTableDefSettings
    {
        string TableModelName { get; set; }
        CscTableMode Mode { get; set; }
        CscDesignTable DesignTable { get; }
    }

    public class CscTableDefSettingsClass : CscTableDefSettings
    {
        public virtual string TableModelName { get; set; } = string.Empty;
        public virtual CscTableMode Mode { get; set; }
        public virtual CscDesignTable DesignTable { get; } = new CscDesignTableClass();
    }

    [ComImport, Guid("33877713-86BD-3FA5-B681-8E6089BCF45C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscDesignTable
    {
        /// <summary>The line item template of the design table; the engine fills it from a sample document.</summary>
        XDoc.CscXDocTableLineItemTemplate MasterItem { get; set; }
    }

    public class CscDesignTableClass : CscDesignTable
    {
        public virtual XDoc.CscXDocTableLineItemTemplate MasterItem { get; set; }
    }

    [ComImport, Guid("F51A8769-9FAD-3FDC-B7E8-B84B9370058B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscSearchItem
    {
        string LocatorName { get; set; }
    }

    public class CscSearchItemClass : CscSearchItem
    {
        public virtual string LocatorName { get; set; } = string.Empty;
    }

    [ComImport, Guid("C7D7AED8-77E3-3E09-8E36-2120B03C84EC"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscSearchItems
    {
        int Count { get; }
        CscSearchItem ItemByIndex(int Index);
    }

    public class CscSearchItemsClass : CscSearchItems
    {
        private readonly List<CscSearchItem> items = new List<CscSearchItem>();

        public virtual int Count => items.Count;
        public virtual CscSearchItem ItemByIndex(int Index) => items[Index];
    }
}
