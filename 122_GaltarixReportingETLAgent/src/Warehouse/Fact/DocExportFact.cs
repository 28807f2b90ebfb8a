namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    /// <summary>
    /// Concrete document export fact type; all behaviour is inherited.
    /// </summary>
    internal class DocExportFact : Base.DocExportFactBase
    {
    }
}
