/*
 * Concrete DocClassDim, listed in the registry's cached dimensions; every behaviour comes from
 * DocClassDimBase.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    internal class DocClassDim : DocClassDimBase
    {
        public DocClassDim()
            : base()
        {
        }
    }
}
