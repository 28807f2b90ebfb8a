/*
 * Concrete dimension with no members of its own; everything comes from FieldRecogStatusDimBase.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    internal class FieldRecogStatusDim : FieldRecogStatusDimBase
    {
        public FieldRecogStatusDim()
            : base()
        {

        }
    }
}
