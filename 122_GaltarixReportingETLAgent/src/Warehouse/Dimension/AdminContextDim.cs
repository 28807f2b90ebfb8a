/*
 * Concrete admin_context_dim record that takes its columns, SQL and schema from
 * AdminContextDimBase unchanged.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    class AdminContextDim : AdminContextDimBase
    {
        public AdminContextDim()
            : base()
        {
        }

    }
}
