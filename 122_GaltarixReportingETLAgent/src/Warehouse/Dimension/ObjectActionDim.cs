/*
 * Concrete object_action_dim record that uses ObjectActionDimBase for all columns, SQL and schemas
 * unchanged.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    class ObjectActionDim : ObjectActionDimBase
    {
        public ObjectActionDim()
            : base()
        {
        }
    }
}
