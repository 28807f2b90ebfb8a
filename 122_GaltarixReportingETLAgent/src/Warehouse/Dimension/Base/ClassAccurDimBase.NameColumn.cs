using System;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    /// <summary>
    /// The classification accuracy dimension is keyed by its three flags and has no name column.
    /// </summary>
    internal abstract partial class ClassAccurDimBase
    {
        public string GetNameColumnValue()
        {
            throw new NotImplementedException();
        }

        public string GetNameColumnName()
        {
            throw new NotImplementedException();
        }

        public void SetNameColumnValue(string s)
        {
            throw new NotImplementedException();
        }
    }
}
