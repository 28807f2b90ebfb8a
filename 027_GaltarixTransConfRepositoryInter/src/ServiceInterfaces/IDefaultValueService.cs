using System.Collections.Generic;

namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// In Production Validation there is a way to set default values for fields. This service provides data
    /// for that particular aspect of Validation.
    /// </summary>
    public interface IDefaultValueService
    {
        /// <summary>
        /// Returns a dictionary of default value to be used in a document type (This applies for Production Validation, not
        /// webvalidation of document takes place) where the Dictionary Key refers to the field key value and the 
        /// Dictionary Value refers to the default value that needs to be set for a field field key.
        /// </summary>
        IDictionary<string, string> GetDefaultValues(DocumentTypeIdentity documentTypeIdentity);
    }
}
