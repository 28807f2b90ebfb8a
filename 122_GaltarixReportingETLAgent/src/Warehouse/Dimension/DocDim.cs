/*
 * Declares DocDim as a subclass of DocDimBase that adds no members of its own.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    class DocDim : DocDimBase
    {
    }
}
