/*
 * Concrete fact type whose constructor only calls the FieldAggregateFactBase constructor and adds
 * no members of its own.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    class FieldAggregateFact : FieldAggregateFactBase
    {
        public FieldAggregateFact()
            : base()
        {
 
        }
    }
}
