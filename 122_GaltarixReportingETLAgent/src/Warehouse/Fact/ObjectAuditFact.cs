namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    /// <summary>
    /// Concrete object audit fact type; all behaviour is inherited.
    /// </summary>
    internal class ObjectAuditFact : Base.ObjectAuditFactBase
    {
    }
}
