using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// 替代品信息
    /// </summary>
    [ObjectType]
    public class Alternative : CellBaseData, IAlternative
    {
        /// <summary>
        /// 所在页面的索引
        /// </summary>
        [ObjectTypeMember]
        public int PageIndex { get; set; }

        /// <summary>
        /// 确信的程度(0 - 1)
        /// </summary>
        [ObjectTypeMember]
        public double Confidence { get; set; }

        /// <summary>
        /// Explicitly create copy of this object
        /// </summary>
        internal Alternative Clone()
        {
            // The copy is shallow; the inherited fields are values or an immutable string, so
            // nothing else is shared.
            return MemberwiseClone() as Alternative;
        }
    }
}
