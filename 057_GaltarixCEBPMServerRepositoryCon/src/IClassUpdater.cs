/*
 * Declares a single Perform step that receives a ClassDiffer to act on.
 */
namespace Galtarix.CEBPM.Server.Repository.Connector
{
    internal interface IClassUpdater
    {
        void Perform(ClassDiffer differ);
    }
}
