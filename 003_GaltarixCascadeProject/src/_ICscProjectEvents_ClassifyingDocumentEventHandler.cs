/*
 * Delegate with the same parameters as ClassifyingDocument. Progress counts come in, and the
 * cancel flag goes back by reference.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_ClassifyingDocumentEventHandler(int DocCount, int MaxCount, [MarshalAs(UnmanagedType.BStr)] string StateMsg, ref bool bCancel);
}
