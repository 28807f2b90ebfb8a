/*
 * Database entry of type Warehouse whose ToString returns a display name read from AppResources
 * once in the constructor, so any list showing it displays that name.
 */
using Galtarix.Reporting.Configuration.Server.Properties;

namespace Galtarix.Reporting.Configuration.Server
{
    public class clsWarehouseDB : clsDatabase
    {
        private string _name;

        public clsWarehouseDB()
            : base(clsDatabase.TypeDB.Warehouse)
        {
            _name = AppResources.DisplayNameWarehouseDB;
        }

        public override string ToString()
        {
            return _name;
        }
    }
}
