/*
 * Instantiable form type dimension that adds no members, so it carries only FormTypeDimBase's
 * IDimension behaviour.
 */
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    internal class FormTypeDim : FormTypeDimBase
    {
        public FormTypeDim() : base() { }
    }
}
