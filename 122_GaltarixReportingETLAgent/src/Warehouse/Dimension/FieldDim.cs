using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    #pragma warning disable 1591
    /// <summary>
    /// Has no slowly-changing logic of its own and relies fully on FieldDimBase.
    /// </summary>
    internal class FieldDim : FieldDimBase
    {
        // This dimension is only internal, SCD is not needed.
    }
    #pragma warning restore 1591
}
