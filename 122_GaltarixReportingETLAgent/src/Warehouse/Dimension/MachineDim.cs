/*
 * Instantiable machine dimension that adds no members and hands construction directly to
 * MachineDimBase.
 */
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    internal class MachineDim : MachineDimBase
    {
        public MachineDim() : base() { }
    }
}
