/*
 * SetValue returns the lookup itself, so setting a value and calling LookupInt can be chained.
 */
using System;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup
{
    interface ILookupValue
    {
        int     LookupInt();
        ILookupValue    SetValue(Object o);
    }
}
