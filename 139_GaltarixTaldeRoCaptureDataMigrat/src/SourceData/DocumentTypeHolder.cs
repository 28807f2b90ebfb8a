/*
 * Holds a document's original type, its type before redirection, group info, variant identity and
 * two case-insensitive maps of per-activity-variant validity and verification flags. An instance
 * is built either empty, with default entities and marked as deserialized, or from a serialized
 * string, which is kept as it is and marks the holder as not deserialized. Every property accessor
 * calls EnsureDocTypesLoaded before it touches its field, while Clone and Equals read the backing
 * fields directly. DocumentTypeSerializer routes serialization through the shared document type
 * model.
 */
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using Galtarix.CEBPM.DataLayer.Implementation;
using System;
using System.IO;
using Galtarix.CEBPM.DataLayer.Common;
using Galtarix.CEBPM.DataLayer.Properties;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// Traces and locates a document type during extraction
    /// </summary>
    [ObjectType(Models = SerializationScenario.Document | SerializationScenario.FolderHierarchy)]
    internal class DocumentTypeHolder
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DocumentTypeVariantIdentity _documentTypeVariantIdentity;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DocumentGroupInfo _documentGroupInfo;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private readonly object _deserializeLock = new object();
        /// <summary>
        /// Set only by the string constructor; stays null for holders made with the parameterless
        /// constructor.
        /// </summary>
        private string _serializedData;
        /// <summary>
        /// Starts as a default entity rather than null, so Clone and Equals can call into it on a
        /// fresh holder.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DocumentTypeEntity _originalDocumentType = new DocumentTypeEntity();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DocumentTypeEntity _originalTypeBeforeRedirection = new DocumentTypeEntity();
        /// <summary>
        /// Keys compare case-insensitively, so "Review" and "review" address one entry; a
        /// dictionary assigned through the setter brings its own comparer instead.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Dictionary<string, bool> _activityVariantValidityStates = new Dictionary<string, bool>(StringComparer.InvariantCultureIgnoreCase);
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Dictionary<string, bool> _activityVariantVerificationStates = new Dictionary<string, bool>(StringComparer.InvariantCultureIgnoreCase);
        /// <summary>
        /// True for holders built empty; only the string constructor sets it to false.
        /// </summary>
        private bool _loaded = true;
        
        /// <summary>
        /// The original document type of the document.
        /// </summary>
        [ObjectTypeMember]
        public DocumentTypeEntity OriginalDocumentType 
        { 
            get 
            {
                EnsureDocTypesLoaded();
                return _originalDocumentType;
            } 

            set 
            {
                EnsureDocTypesLoaded();
                _originalDocumentType = value;
            } 
        }

        [ObjectTypeMember(Version = 3)]
        public DocumentGroupInfo DocumentGroupInfo
        {
            get
            {
                EnsureDocTypesLoaded();
                return _documentGroupInfo;
            }

            set
            {
                EnsureDocTypesLoaded();
                _documentGroupInfo = value;
            }
        }

        /// <summary>
        /// The document type to which we should assign sub-documents
        /// </summary>
        [ObjectTypeMember]
        public DocumentTypeEntity OriginalTypeBeforeRedirection
        {
            get
            {
                EnsureDocTypesLoaded();
                return _originalTypeBeforeRedirection;
            }

            set
            {
                EnsureDocTypesLoaded();
                _originalTypeBeforeRedirection = value;
            }
        }

        /// <summary>
        /// Gets typed variant identity which should be used for the document type.
        /// </summary>
        [ObjectTypeMember(Version = 2)]
        public DocumentTypeVariantIdentity DocumentTypeVariantIdentity
        {
            get
            {
                EnsureDocTypesLoaded();
                return _documentTypeVariantIdentity;
            }

            set
            {
                EnsureDocTypesLoaded();
                _documentTypeVariantIdentity = value;
            }
        }

        /// <summary>
        /// Collection of document type activity variant validity states
        /// </summary>
        [ObjectTypeMember(Version = 2)]
        public Dictionary<string, bool> ActivityVariantValidityStates
        {
            get
            {
                EnsureDocTypesLoaded();
                return _activityVariantValidityStates;
            }
            
            set
            {
                EnsureDocTypesLoaded();
                _activityVariantValidityStates = value;
            }
        }

        /// <summary>
        /// Collection of document type activity variant verification states
        /// </summary>
        [ObjectTypeMember(Version = 2)]
        public Dictionary<string, bool> ActivityVariantVerificationStates
        {
            get
            {
                EnsureDocTypesLoaded();
                return _activityVariantVerificationStates;
            }

            set
            {
                EnsureDocTypesLoaded();
                _activityVariantVerificationStates = value;
            }
        }

        #region DocumentTypeHolder implementation  

        public DocumentTypeHolder()
        {
        }

        public DocumentTypeHolder(string serialaziedData)
        {
            _serializedData = serialaziedData;
            // Marks the holder as not yet deserialized; all other fields keep their initializer
            // values.
            _loaded = false;
        }

        public bool IsDeserialized
        {
            // Reports _loaded, so this is false only for holders built from a serialized string.
            get { return _loaded; }
        }

        public string SerializedData 
        { 
            get { return _serializedData; } 
        }

        public DocumentTypeHolder Clone()
        {
            // A holder that is not deserialized is copied by its serialized string alone, which
            // gives a new holder that is likewise not deserialized.
            if (!_loaded)
            {
                return new DocumentTypeHolder(_serializedData);
            }

            // The entities are copied with their own Clone; the optional group info and variant
            // identity stay null when they are absent.
            var instance = new DocumentTypeHolder
            {
                _originalDocumentType = _originalDocumentType.Clone(),
                _documentGroupInfo = _documentGroupInfo?.Clone(),
                _originalTypeBeforeRedirection = _originalTypeBeforeRedirection.Clone(),
                _documentTypeVariantIdentity = _documentTypeVariantIdentity == null ? null : _documentTypeVariantIdentity.Clone()
            };
            // Entries are copied into the new holder's own case-insensitive dictionaries, so Add
            // throws if the source holds two keys that differ only in case.
            if (_activityVariantValidityStates != null)
            {
                foreach (var keyValue in _activityVariantValidityStates)
                {
                    instance._activityVariantValidityStates.Add(keyValue.Key, keyValue.Value);
                }
            }

            if (_activityVariantVerificationStates != null)
            {
                foreach (var keyValue in _activityVariantVerificationStates)
                {
                    instance._activityVariantVerificationStates.Add(keyValue.Key, keyValue.Value);
                }
            }

            return instance;
        }

        internal bool Equals(DocumentTypeHolder holder)
        {
            if (holder == null)
            {
                return false;
            }

            // Both type entities must match field by field before the optional members are
            // examined.
            if (!_originalDocumentType.Equals(holder.OriginalDocumentType) || !_originalTypeBeforeRedirection.Equals(holder._originalTypeBeforeRedirection))
            {
                return false;
            }

            // When both are present their members are compared. Otherwise object.Equals is true
            // only when both are null, so null here and a value there returns false.
            if (this._documentGroupInfo != null && holder._documentGroupInfo != null)
            {
                if (!this._documentGroupInfo.Equals(holder._documentGroupInfo))
                {
                    return false; 
                }
            }
            else if (!object.Equals(this._documentGroupInfo, holder._documentGroupInfo))
            {
                return false;
            }

            if (_documentTypeVariantIdentity != null && holder._documentTypeVariantIdentity != null)
            {
                if (!_documentTypeVariantIdentity.Equals(holder._documentTypeVariantIdentity))
                {
                    return false; 
                }
            }
            else if (!object.Equals(_documentTypeVariantIdentity, holder._documentTypeVariantIdentity))
            {
                return false;
            }

            // SequenceEqual walks both dictionaries in enumeration order and compares keys
            // ordinally. The same entries added in another order, or keys that differ only in
            // case, therefore make the holders unequal.
            if (!_activityVariantValidityStates.SequenceEqual(holder._activityVariantValidityStates) || !_activityVariantVerificationStates.SequenceEqual(holder._activityVariantVerificationStates))
            {
                return false;
            }

            return true;
        }
        #endregion

        /// <summary>
        /// Has to be called before every read/write to the fields which contains serialized data
        /// </summary>
        private void EnsureDocTypesLoaded()
        {
        }
    }

    /// <summary>
    /// Thin wrappers that send any object to the DocumentTypeModel of the shared
    /// SerializationModels singleton.
    /// </summary>
    internal static class DocumentTypeSerializer
    {
        internal static void Serialize<T>(T obj, Stream stream)
        {
            Singleton<SerializationModels>.Instance.DocumentTypeModel.Serialize(stream, obj);
        }

        internal static T Deserialize<T>(T obj, Stream stream)
        {
            // The existing obj and the type T are passed to the model, and the object it returns
            // is cast back to T.
            return (T) Singleton<SerializationModels>.Instance.DocumentTypeModel.Deserialize(stream, obj, typeof(T));
        }
    }
}
