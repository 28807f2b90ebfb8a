/*
 * Concrete batch_field_fact row; every behaviour comes from BatchFieldFactBase.
 */
using Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    class BatchFieldFact : BatchFieldFactBase
    {
        public BatchFieldFact()
            : base()
        {
        }
    }
}
