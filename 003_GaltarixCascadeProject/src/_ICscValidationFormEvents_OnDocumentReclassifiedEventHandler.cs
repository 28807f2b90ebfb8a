using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
    /// <summary>
    ///_ICscValidationFormEvents_OnDocumentReclassifiedEventHandler
    ///</summary>
    [ComVisible(false)]
    public delegate void _ICscValidationFormEvents_OnDocumentReclassifiedEventHandler();

}
