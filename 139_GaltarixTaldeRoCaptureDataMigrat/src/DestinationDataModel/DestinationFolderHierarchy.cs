/*
 * Describes a single parent/child link as a pair of long ids, sized through ISize.
 */
namespace Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel
{
    public static class DestinationFolderHierarchy
    {
        public class Row : ISize
        {
            public long ParentId { get; set; }
            public long ChildId { get; set; }

            /// <summary>
            /// Both members are fixed-width, so the object's own size plus two longs gives the
            /// whole estimate.
            /// </summary>
            public long GetConstantSizeInBytes()
            {
                long parentSize = SizeCalc.SizeOf(ParentId);
                long childSize = SizeCalc.SizeOf(ChildId);
                return parentSize + childSize + SizeCalc.SizeOfThis();
            }

            public long GetVariableSizeInBytes()
            {
                // always 0 because all data are not Nullable
                return 0;
            }
        }
    }
}
