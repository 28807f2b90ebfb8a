/*
 * Declares a concrete subclass of BatchEditFactBase that adds no members of its own.
 */
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    class BatchEditFact : BatchEditFactBase
    {
    }
}
