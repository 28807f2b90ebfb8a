/*
 * Instantiable tsf class dimension with no added members, giving TsfClassDimBase's IDimension
 * behaviour unchanged.
 */
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    internal class TsfClassDim : TsfClassDimBase
    {
        public TsfClassDim() : base() { }
    }
}
