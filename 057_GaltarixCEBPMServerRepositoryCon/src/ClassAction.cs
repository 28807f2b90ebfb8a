/*
 * Rename, Move and Remove start at 1, so the default value 0 names none of them.
 */
namespace Galtarix.CEBPM.Server.Repository.Connector
{
    enum ClassAction
    {
        Rename = 1,
        Move = 2,
        Remove = 3
    }
}
