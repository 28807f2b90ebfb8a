/*
 * Concrete etl_job dimension that uses EtlJobBase's behaviour unchanged.
 */
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    internal class EtlJob : EtlJobBase
    {
    }
}
