/*
 * Lets a dimension build a composite key and return it as an object.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    interface IComposedKeyDim
    {
        object ComposeKey();
    }
}
