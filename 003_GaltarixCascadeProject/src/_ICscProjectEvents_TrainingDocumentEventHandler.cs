/*
 * Delegate with the same parameters as TrainingDocument. Progress counts come in, and the cancel
 * flag goes back by reference.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_TrainingDocumentEventHandler(int DocCount, int MaxCount, [MarshalAs(UnmanagedType.BStr)] string StateMsg, ref bool bCancel);
}
