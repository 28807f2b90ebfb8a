/*
 * Concrete admin audit fact whose behaviour comes entirely from AdminAuditFactBase.
 */
namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    internal class AdminAuditFact : Base.AdminAuditFactBase
    {
        public AdminAuditFact()
            : base()
        {

        }
    }
}
