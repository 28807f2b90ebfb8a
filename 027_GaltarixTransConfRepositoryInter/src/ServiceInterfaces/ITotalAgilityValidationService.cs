using Galtarix.TransConf.Repository.Interface;
using System.Collections.Generic;

namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// Validation calls on the server; both members are marked do-not-use.
    /// </summary>
    public interface ITotalAgilityValidationService
    {
        /// <summary> 
        /// Do not use
        /// </summary>
        string ValidateDocumentData(DocumentTypeIdentity documentTypeIdentity, string text, List<string> sourceFilePathList);
        
        /// <summary> 
        /// Do not use
        /// </summary>
        short GetValidationExecutionContext();
    }
}
