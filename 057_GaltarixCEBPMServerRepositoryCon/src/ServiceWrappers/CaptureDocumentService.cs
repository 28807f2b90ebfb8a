/*
 * Forwards three capture document calls to the TotalAgility SDK capture document service: creating
 * an online learning folder, validating document data and fetching a validation execution context.
 * Each call runs inside a TotalAgilitySdkEndpointReplacer.Use scope built from the location that
 * SetServiceLocation stored, and that value is null until SetServiceLocation is called. Unlike the
 * other wrappers, this class can also be built with an endpoint behavior.
 */
using System.Collections.Generic;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using Agility.Sdk.Model.Capture;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    internal class CaptureDocumentService : TotalAgility.Sdk.CaptureDocumentService, ServiceInterfaces.ICaptureDocumentService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;


        /// <summary>
        /// Hands both the binding and the endpoint behavior to the SDK base constructor.
        /// </summary>
        public CaptureDocumentService(Binding binding, IEndpointBehavior endpointBehavior) : base(binding, endpointBehavior) { }
        public CaptureDocumentService(Binding binding) : base(binding) { }
        public CaptureDocumentService() : base() { }

        public string CreateOnlineLearningFolder(string sessionId, int maxSamples)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                // maxSamples is forwarded without a range check; the folder id string comes back
                // from the base.
                return base.CreateOnlineLearningFolder(sessionId, maxSamples);
            }
        }

        /// <summary>
        /// The list of source file byte arrays is passed by reference to the base, neither
        /// enumerated nor checked here.
        /// </summary>
        public string ValidateDocumentData(string sessionId, DocumentTypeIdentity documentTypeIdentity, string text, List<byte[]> sourceFileBinaries)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.ValidateDocumentData(sessionId, documentTypeIdentity, text, sourceFileBinaries);
            }
        }

        public Agility.Sdk.Model.Capture.Validation.ValidationExecutionContext GetValidationExecutionContext(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetValidationExecutionContext(sessionId);
            }
        }

        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
