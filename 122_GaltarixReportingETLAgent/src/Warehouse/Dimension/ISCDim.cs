/*
 * A dimension that keeps a string-keyed registry of ISCDim entries, loads the registry or one
 * entry through a provider, and pushes updates. It also compares entries with IsNewerThan and
 * exposes a last change date.
 */
using System;
using System.Collections.Generic;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    interface ISCDim
    {
        IDictionary<string, ISCDim> GetSCDRegistry();

        void            LoadSCDRegistry(Galtarix.Reporting.ETLAgent.DataAccess.IDBMSProvider provider);
        void            UpdateSCD(Galtarix.Reporting.ETLAgent.DataAccess.IDBMSProvider provider);
        void            LoadMe(Galtarix.Reporting.ETLAgent.DataAccess.IDBMSProvider provider, string key);
        bool            IsNewerThan(ISCDim scDim);
        DateTime        GetLastChangeDt();
    }
}
