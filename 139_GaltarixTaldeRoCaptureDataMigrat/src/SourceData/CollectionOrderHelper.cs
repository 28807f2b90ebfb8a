/*
 * Stores the order of a list as a semicolon-separated id string and puts a list back into that
 * order by matching element ids.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    internal static class CollectionOrderHelper
    {
        internal static void RestoreCollectionOrder<T>(this IList<T> collection, string order, Func<T, string> getElementId)
        {
            RestoreCollectionOrder(collection, GetDatabaseStringIds(order), getElementId);
        }

        internal static void RestoreCollectionOrder<T>(IList<T> collection, IEnumerable<string> orderedIds, Func<T, string> getElementId)
        {
            var ordered = orderedIds.ToList();
            // An empty or null order string leaves the collection unchanged, and so does a count
            // mismatch.
            if (ordered.Any())
            {
                //Bad situation:
                // - it could cause base mismatch issue
                // - or it could bring some issues into further code
                if (collection.Count != ordered.Count)
                {
                    return;
                }

                // Duplicate element ids make ToDictionary throw, and an ordered id missing from
                // the collection throws KeyNotFoundException. Example: elements with ids 1, 2, 3
                // and order 3;1;2; become 3, 1, 2.
                var map = collection.ToDictionary(getElementId, e => e);

                for (var i = 0; i < ordered.Count; i++)
                {
                    collection[i] = map[ordered[i]];
                }
            }
        }

        internal static string SerializeCollectionOrder<T>(IEnumerable<T> collection)
        {
            var sb = new StringBuilder();
            foreach (var id in collection)
            {
                // Every id is followed by a semicolon, including the last, as in 3;1;2;.
                // GetDatabaseStringIds drops the empty trailing entry when splitting.
                sb.AppendFormat("{0};", id);
            }

            return sb.ToString();
        }

        internal static IEnumerable<string> GetDatabaseStringIds(string order)
        {
            return string.IsNullOrEmpty(order) ? Enumerable.Empty<string>() : order.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries);
        }

        internal static IList<int> GetDatabaseIntIds(this string order)
        {
            // int.Parse throws FormatException on any entry that is not an integer.
            return GetDatabaseStringIds(order).Select(int.Parse).ToList();
        }
    }
}
