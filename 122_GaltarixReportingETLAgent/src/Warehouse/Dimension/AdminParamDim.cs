/*
 * Concrete admin_param_dim record; all columns, SQL and schemas come unchanged from
 * AdminParamDimBase.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    class AdminParamDim : AdminParamDimBase
    {
        public AdminParamDim()
            : base()
        {
        }

    }
}
