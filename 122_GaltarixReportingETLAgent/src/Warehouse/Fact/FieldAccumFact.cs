/*
 * Concrete field accumulation fact; all behaviour is inherited from FieldAccumFactBase.
 */
namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    internal class FieldAccumFact : Base.FieldAccumFactBase
    {
        public FieldAccumFact()
            : base()
        {

        }
    }
}
