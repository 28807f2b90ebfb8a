// Stand-in for Microsoft's ADO Extensions (ADOX) COM library, which is Windows-only: the catalog that creates an
// Access database through the Jet OLE DB provider. Neither is to be had here, so creating a database is refused.
namespace ADOX
{
    using System;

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
