using System;
using System.Collections.Generic;
using System.Linq;
using Agility.Sdk.Model.Assets;
using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Capture.Formatting;
using Galtarix.TransConf.Repository.Interface;

namespace Galtarix.CEBPM.Server.Repository.Connector.Capture
{
    /// <summary>
    /// Conversion class for project data. Use this class for converting data between the
    /// Agility.Sdk.Model.Capture namespace and the Galtarix.TransConf.Repository.Interface namespace.
    /// </summary>
    static class Converter
    {
        /// <summary>
        /// Convert a <see cref="DocumentTypeIdentity">DocumentTypeIdentity</see> that uses the
        /// TransConf Repository Interface to an instance that uses TotalAgility.
        /// </summary>
        /// <param name="documentTypeIdentity">A document type identity instance that uses the
        /// TransConf Repository Interface to be converted to TotalAgility.</param>
        /// <returns>An instance of a document type identity using the TotalAgility format to
        /// uniquely identify a document type.</returns>
        public static Agility.Sdk.Model.Capture.DocumentTypeIdentity ConvertToTotalAgilityDocumentType(
            Galtarix.TransConf.Repository.Interface.DocumentTypeIdentity documentTypeIdentity)
        {
            // Name and Version are copied unchanged. Only the Id is reformatted.
            return new Agility.Sdk.Model.Capture.DocumentTypeIdentity
            {
                Name = documentTypeIdentity.Name,
                Id = GetTotalAgilityFormattedGuid(documentTypeIdentity.Id),
                Version = (double)documentTypeIdentity.Version
            };
        }

        /// <summary>
        /// The files are read in list order, so the result order matches the paths. The whole of
        /// every file is held in memory at once.
        /// </summary>
        public static List<byte[]> ToBinaries(this List<string> pathList)
        {
            return pathList.Select(System.IO.File.ReadAllBytes).ToList();
        }

        /// <summary>
        /// The id must parse as a Guid, or a FormatException is thrown. The result is 32 upper-case
        /// hex digits with no hyphens or braces, so "1b4e28ba-2fa1-11d2-883f-0016d3cca427" becomes
        /// "1B4E28BA2FA111D2883F0016D3CCA427".
        /// </summary>
        private static string GetTotalAgilityFormattedGuid(string documentTypeId)
        {
            return new Guid(documentTypeId).ToString("N").ToUpper();
        }
    }

}
