/*
 * Estimates the average size, in kilobytes, of the hierarchies queued for insertion.
 * CalculateAverageHierarchySize walks every chunk, counts its hierarchies and adds up each
 * hierarchy's folders, documents, binary data objects and folder-hierarchy entries through dc. dc
 * charges one constant size per item plus each item's own variable size.
 */
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel;
using Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader;
using System.Collections.Generic;

namespace Galtarix.TaldeRo.CaptureDataMigration.Execution
{
    public static class ExecParametersCalculator
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger();

        internal static long CalculateAverageHierarchySize(IEnumerable<HierarchyToInsert[]> chunks)
        {
            long sz = 0;
            int hierNum = 0;
            foreach (var chunk in chunks)
            {
                hierNum += chunk.Length;
                foreach(var chunkHierarchy in chunk)
                {
                    sz += dc(chunkHierarchy.Folders);
                    sz += dc(chunkHierarchy.Documents);
                    sz += dc(chunkHierarchy.BinaryDataObjects);
                    sz += dc(chunkHierarchy.FolderHierarchy);
                }
            }

            if (hierNum == 0)
            {
                return 0;
            }

            // Integer division truncates: 10,240,000 bytes over 5 hierarchies gives 2,048,000
            // bytes, then 2000 KB.
            return sz / hierNum /1024;
        }

        internal static long dc<T>(IReadOnlyCollection<T> coll) where T : ISize
        {
            if (coll == null)
            {
                return 0;
            }

            long totalSize = 0;
            long constSz = 0;
            // optimization
            foreach (var x in coll)
            {
                // The constant size comes from the first item that reports a nonzero one and is
                // then charged for every item, so all items of one collection are treated as
                // sharing it.
                if (constSz == 0)
                {
                    constSz = x.GetConstantSizeInBytes();
                }

                totalSize += x.GetVariableSizeInBytes();
            }

            return totalSize + constSz * coll.Count;
        }

    }
}
