/*
 * Object kinds with explicit numeric codes that do not follow declaration order.
 */
namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
    internal enum ObjType
    {
        Folder = 2,
        Document = 1,
        Page = 3
    }
}
