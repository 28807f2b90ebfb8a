using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// Barcode data.
    /// </summary>
    [ObjectType]
    public class Barcode : CellBaseData, IBarcode
    {
        /// <summary>
        /// Barcode orientation.
        /// </summary>
        [ObjectTypeMember]
        public BarcodeOrientation Orientation { get; set; }

        /// <summary>
        /// Barcode type.
        /// </summary>
        [ObjectTypeMember]
        public BarcodeType BarcodeType { get; set; }

    }
}
