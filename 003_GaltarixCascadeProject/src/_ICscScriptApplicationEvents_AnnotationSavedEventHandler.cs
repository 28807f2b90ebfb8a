/*
 * Delegate with the same parameters as AnnotationSaved, which receives a document and the index of
 * the annotation.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscScriptApplicationEvents_AnnotationSavedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int AnnIndex);
}
