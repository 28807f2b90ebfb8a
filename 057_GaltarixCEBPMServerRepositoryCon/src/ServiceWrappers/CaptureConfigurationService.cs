/*
 * Forwards capture configuration calls to the TotalAgility SDK capture configuration service.
 * These cover online learning samples, document and classification groups, field formatters and
 * document type XML. Every forwarding method opens a TotalAgilitySdkEndpointReplacer.Use scope
 * with the instance's stored location, calls the matching base member with the same arguments, and
 * lets the scope dispose on return or exception. The location is shared instance state set only
 * through SetServiceLocation and is null before that call. The wrapper keeps no lock state, sample
 * state or caching of its own, so any ordering between the lock, unlock, save and sample calls is
 * left to the SDK.
 */
using System.Diagnostics.CodeAnalysis;
using System.ServiceModel.Channels;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    /// <summary>
    /// Only tells coverage tools to skip this class; it changes nothing at run time.
    /// </summary>
    [ExcludeFromCodeCoverage]
    internal class CaptureConfigurationService : TotalAgility.Sdk.CaptureConfigurationService, ServiceInterfaces.ICaptureConfigurationService, ServiceInterfaces.IWrappingService
    {
        /// <summary>
        /// Read by each method at call time, not captured when the object is built.
        /// </summary>
        private string _serviceLocation;

        /// <summary>
        /// Passes the binding to the SDK base; the service location still has to come from
        /// SetServiceLocation.
        /// </summary>
        public CaptureConfigurationService(Binding binding) : base(binding) { }

        /// <summary>
        /// Uses the base's parameterless constructor; no location is set here either.
        /// </summary>
        public CaptureConfigurationService()
        {
        }

        /// <summary>
        /// Returns whatever byte array the base call yields for the folder id, without inspecting
        /// it.
        /// </summary>
        public byte[] GetNewSamples(string sessionId, string onlineLearningFolderId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetNewSamples(sessionId, onlineLearningFolderId);
            }
        }

        /// <summary>
        /// The int from the base reaches the caller unchanged, zero included; no range check is
        /// added.
        /// </summary>
        public int AvailableNewSamples(string sessionId, string onlineLearningFolderId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.AvailableNewSamples(sessionId, onlineLearningFolderId);
            }
        }

        /// <summary>
        /// restart, maxSize and maxDocs go through unvalidated, so zero or negative limits reach
        /// the SDK exactly as given.
        /// </summary>
        public byte[] GetNewSampleChunk(string sessionId, string onlineLearningFolderId, bool restart, int maxSize, int maxDocs)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetNewSampleChunk(sessionId, onlineLearningFolderId, restart, maxSize, maxDocs);
            }
        }

        /// <summary>
        /// Returns the base's int result directly.
        /// </summary>
        public int ResetNewSamples(string sessionId, string onlineLearningFolderId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.ResetNewSamples(sessionId, onlineLearningFolderId);
            }
        }

        /// <summary>
        /// Like ResetNewSamples, this relays only the base's int result and does no bookkeeping
        /// here.
        /// </summary>
        public int DeleteDownloadedNewSamples(string sessionId, string onlineLearningFolderId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.DeleteDownloadedNewSamples(sessionId, onlineLearningFolderId);
            }
        }

        /// <summary>
        /// maxNewSamples is forwarded with no bounds check.
        /// </summary>
        public void UpdateMaxNewSamples(string sessionId, string onlineLearningFolderId, int maxNewSamples)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.UpdateMaxNewSamples(sessionId, onlineLearningFolderId, maxNewSamples);
            }
        }

        /// <summary>
        /// The short i is forwarded unchanged alongside the group.
        /// </summary>
        public void SaveDocumentGroup(string sessionId, Agility.Sdk.Model.Capture.DocumentGroup docGroup, short i)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.SaveDocumentGroup(sessionId, docGroup, i);
            }
        }

        /// <summary>
        /// Any exception from the base propagates after the scope is disposed.
        /// </summary>
        public Agility.Sdk.Model.Capture.DocumentGroup GetDocumentGroup(string sessionId, Agility.Sdk.Model.Capture.DocumentGroupIdentity documentGroupIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetDocumentGroup(sessionId, documentGroupIdentity);
            }
        }

        /// <summary>
        /// The filter passes through untouched; an empty collection or null is whatever the base
        /// returns.
        /// </summary>
        public Agility.Sdk.Model.Capture.DocumentGroupSummaryCollection GetDocumentGroups(string sessionId, Agility.Sdk.Model.Capture.DocumentGroupFilter documentGroupFilter)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetDocumentGroups(sessionId, documentGroupFilter);
            }
        }

        /// <summary>
        /// The plain and forced unlock variants differ only in which base member they call; the
        /// wrapper treats both alike.
        /// </summary>
        public void UnlockDocumentGroup(string sessionId, Agility.Sdk.Model.Capture.DocumentGroupIdentity documentGroupIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.UnlockDocumentGroup(sessionId, documentGroupIdentity);
            }
        }

        public Agility.Sdk.Model.Capture.ClassificationGroup GetClassificationGroup(string sessionId, Agility.Sdk.Model.Capture.ClassificationGroupIdentity clsGroupIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetClassificationGroup(sessionId, clsGroupIdentity);
            }
        }

        /// <summary>
        /// Goes to the base's forced unlock member, not UnlockDocumentGroup.
        /// </summary>
        public void ForceUnlockDocumentGroup(string sessionId, Agility.Sdk.Model.Capture.DocumentGroupIdentity documentGroupIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.ForceUnlockDocumentGroup(sessionId, documentGroupIdentity);
            }
        }
		
		/// <summary>
		/// The bool b is passed straight through to the base.
		/// </summary>
		public void DeleteDocumentGroup(string sessionId, Agility.Sdk.Model.Capture.DocumentGroupIdentity documentGroupIdentity, bool b)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.DeleteDocumentGroup(sessionId, documentGroupIdentity, b);
            }
        }

        /// <summary>
        /// Like SaveDocumentGroup, the short i is forwarded as given.
        /// </summary>
        public void SaveClassificationGroup(string sessionId, Agility.Sdk.Model.Capture.ClassificationGroup classificationGroup, short i)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.SaveClassificationGroup(sessionId, classificationGroup, i);
            }
        }

        /// <summary>
        /// Pairs with ForceUnlockClassificationGroup below; neither keeps any local record of lock
        /// state.
        /// </summary>
        public void UnlockClassificationGroup(string sessionId, Agility.Sdk.Model.Capture.ClassificationGroupIdentity classificationGroupIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.UnlockClassificationGroup(sessionId, classificationGroupIdentity);
            }
        }

        public void ForceUnlockClassificationGroup(string sessionId, Agility.Sdk.Model.Capture.ClassificationGroupIdentity classificationGroupIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.ForceUnlockClassificationGroup(sessionId, classificationGroupIdentity);
            }
        }

        /// <summary>
        /// Returns the identity the base assigns to the new formatter.
        /// </summary>
        public Agility.Sdk.Model.Capture.Formatting.FormatterIdentity AddFieldFormatter(string sessionId, Agility.Sdk.Model.Capture.Formatting.FieldFormatter fieldFormatter)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.AddFieldFormatter(sessionId, fieldFormatter);
            }
        }

        public Agility.Sdk.Model.Capture.Formatting.FieldFormatter GetFieldFormatter(string sessionId, Agility.Sdk.Model.Capture.Formatting.FormatterIdentity formatterIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetFieldFormatter(sessionId, formatterIdentity);
            }
        }

        /// <summary>
        /// cateogryIdentity is handed to the base as the category identity.
        /// </summary>
        public Agility.Sdk.Model.Capture.Formatting.FormatterSummaryCollection GetFieldFormatters(string sessionId, Agility.Sdk.Model.Categories.CategoryIdentity cateogryIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetFieldFormatters(sessionId, cateogryIdentity);
            }
        }

        /// <summary>
        /// Returns the document type as the base's XML string; this wrapper does not parse it.
        /// </summary>
        public string GetDocumentTypeAsXml(string sessionId, Agility.Sdk.Model.Capture.DocumentTypeIdentity documentTypeIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetDocumentTypeAsXml(sessionId, documentTypeIdentity);
            }
        }

        /// <summary>
        /// No validation; the value is used by every method above from their next call on.
        /// </summary>
        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
