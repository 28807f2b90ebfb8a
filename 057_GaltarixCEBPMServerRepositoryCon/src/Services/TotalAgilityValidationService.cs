/*
 * Validates document data on TotalAgility under a session id fixed at construction.
 * ValidateDocumentData converts the TransConf document type identity, reads every listed source
 * file into memory, and maps validation faults either to repository exceptions or to an
 * empty-string result.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using Agility.Sdk.Model.Users;
using Agility.Server.Common.ErrorHandling;
using Galtarix.CEBPM.Server.Repository.Connector.Capture;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    internal class TotalAgilityValidationService : ITotalAgilityValidationService
    {
        private readonly ICaptureDocumentService _captureDocumentService;
        private readonly string _sessionId;

        public TotalAgilityValidationService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig)
        {
            // Without a session the service cannot be built: NotLoggedIn is thrown and no service
            // client is created.
            if (projectBuilderSession == null)
                throw ErrorHandler.CreateRepositoryException(RepositoryError.NotLoggedIn);

            _captureDocumentService = TotalAgilityServiceFactory.GetDocumentService(endpointConfig);
            _sessionId = projectBuilderSession.SessionId;
        }

        public string ValidateDocumentData(DocumentTypeIdentity documentTypeIdentity, string text, List<string> sourceFilePathList)
        {
            // This runs outside the try, so a malformed id makes Guid parsing throw unmapped. For
            // example, the id 1b4e28ba-2fa1-11d2-883f-0016d3cca427 becomes
            // 1B4E28BA2FA111D2883F0016D3CCA427, and the version is cast to double.
            Agility.Sdk.Model.Capture.DocumentTypeIdentity totalAgilityDocIdentity = Converter.ConvertToTotalAgilityDocumentType(documentTypeIdentity);

            try
            {
                return _captureDocumentService.ValidateDocumentData(_sessionId, totalAgilityDocIdentity, text,
                    sourceFilePathList.ToBinaries());
            }
            catch (FaultException ex)
            {
                // A failed data validation check becomes InputTableCheckFailed, while a missing
                // input table yields an empty string instead of an error.
                if (ErrorHandler.Compare(ex, ErrorCode.TD_DATA_VALIDATION_FAILED))
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.InputTableCheckFailed, ex);

                if (ErrorHandler.Compare(ex, ErrorCode.TD_DOCMSG_VALIDATION_INPUT_TABLE_MISSING))
                    return "";

                throw ErrorHandler.CreateRepositoryException(RepositoryError.General, ex);
            }
            catch (ActionNotSupportedException)
            {
                // An endpoint that does not support this action also yields an empty string.
                return "";
            }
        }

        public short GetValidationExecutionContext()
        {
            // Only the Component value of the returned context is passed on.
            return _captureDocumentService.GetValidationExecutionContext(_sessionId).Component;
        }
    }
}
