// Stand-in for Microsoft's Jet and Replication Objects (JRO) COM library, which is Windows-only: the Jet engine
// that compacts an Access database. Neither it nor the Jet OLE DB provider is to be had here, so compacting is refused.
namespace JRO
{
    using System;
    using System.Runtime.InteropServices;

    [ComImport, Guid("AF0891C7-D78B-4B09-AD37-6C98A6A496D4"), CoClass(typeof(JetEngineClass))]
    public interface JetEngine
    {
        void CompactDatabase(string SourceConnection, string Destconnection);
    }

    public class JetEngineClass : JetEngine
    {
        public virtual void CompactDatabase(string SourceConnection, string Destconnection)
        {
            throw new NotSupportedException("JRO and the Jet OLE DB provider are not available: no Access database can be compacted");
        }
    }
}
