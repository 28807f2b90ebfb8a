/*
 * A warehouse step run through Execute, which returns an int.
 */
namespace Galtarix.Reporting.ETLAgent.Warehouse
{
    interface IETLTask
    {
        int Execute();
    }
}
