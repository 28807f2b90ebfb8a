/*
 * Defines two delegate types, hidden from COM, whose handlers each receive an int service number.
 */
using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project {
    [ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_OpenedEventHandler(int ServiceNumber);
    [ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_ClosedEventHandler(int ServiceNumber);
}
