/*
 * Internal wrapping service for capture documents: creates an online learning folder capped by
 * maxSamples, validates document text and source files against a TotalAgility document type, and
 * reads the validation execution context.
 */
using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Capture.Validation;
using System.Collections.Generic;
using System.ServiceModel;
using DocumentTypeIdentity = Agility.Sdk.Model.Capture.DocumentTypeIdentity;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    internal interface ICaptureDocumentService : IWrappingService
    {
        string CreateOnlineLearningFolder(string sessionId, int maxSamples);
        /// <summary>
        /// TotalAgilityValidationService fills sourceFileBinaries by reading each listed path fully
        /// into memory before this call.
        /// </summary>
        string ValidateDocumentData(string sessionId, DocumentTypeIdentity documentTypeIdentity, string text, List<byte[]> sourceFileBinaries);

        ValidationExecutionContext GetValidationExecutionContext(string sessionId);
    }
}
