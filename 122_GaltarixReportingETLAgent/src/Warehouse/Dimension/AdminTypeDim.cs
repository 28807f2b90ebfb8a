/*
 * Concrete admin type dimension with no members of its own; all behaviour comes from
 * AdminTypeDimBase.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    internal class AdminTypeDim : AdminTypeDimBase
    {
        public AdminTypeDim()
            : base()
        {

        }
    }
}
