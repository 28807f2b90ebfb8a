using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    #pragma warning disable 1591
    /// <summary>
    /// Has no slowly-changing logic and uses AdminValueDimBase unchanged.
    /// </summary>
    internal class AdminValueDim : AdminValueDimBase
    {
        // This dimension is only internal, SCD is not needed.
    }
    #pragma warning restore 1591
}
