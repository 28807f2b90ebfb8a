// Stand-in for Microsoft's ADO Extensions (ADOX) COM library, which is Windows-only: the catalog that creates an
// Access database through the Jet OLE DB provider. Neither is to be had here, so creating a database is refused.
namespace ADOX
{
    using System;
    using System.Runtime.InteropServices;

    [ComImport, Guid("3C19B4D4-25D2-4C37-97A5-ED268F21636E"), CoClass(typeof(CatalogClass))]
    public interface Catalog
    {
        object Create(string ConnectString);
    }

    public class CatalogClass : Catalog
    {
        public virtual object Create(string ConnectString)
        {
            throw new NotSupportedException("ADOX and the Jet OLE DB provider are not available: no Access database can be created");
        }
    }
}
