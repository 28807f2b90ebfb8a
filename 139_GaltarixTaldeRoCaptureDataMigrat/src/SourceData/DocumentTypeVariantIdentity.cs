/*
 * Identifies a document type variant by id and version, with a shallow copy, a text form and a
 * field-by-field comparison.
 */
using Galtarix.CEBPM.DataLayer.Api;
using System.Globalization;
using Galtarix.CEBPM.DataLayer.Implementation;
using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    [ObjectType(Models = SerializationScenario.Document | SerializationScenario.FolderHierarchy)]
    public class DocumentTypeVariantIdentity : IDocumentTypeVariantIdentity
    {
        private string _id;
        private double _version;

        [ObjectTypeMember]
        public virtual string Id
        {
            get { return _id; }

            set { _id = value; }
        }

        [ObjectTypeMember]
        public virtual double Version
        {
            get { return _version; }

            set { _version = value; }
        }
        /// <summary>
        /// Returns a clone of this instance
        /// </summary>
        /// <returns></returns>
        public DocumentTypeVariantIdentity Clone()
        {
            // The fields are a string and a double, so the shallow copy is independent of the
            // original.
            return MemberwiseClone() as DocumentTypeVariantIdentity;
        }

        /// <summary>
        /// See base class
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // Uses Id rather than a name: Id "T1" with Version 2 gives "T1, ver. 2" regardless of
            // the machine culture.
            return string.Format(CultureInfo.InvariantCulture, "{0}, ver. {1}", Id, Version);
        }

        /// <summary>
        /// Ordinal string equality on Id and double.Equals on Version; the argument must not be
        /// null.
        /// </summary>
        internal bool Equals(DocumentTypeVariantIdentity entity)
        {
            return
                this.Id == entity.Id
                && this.Version.Equals(entity.Version);
        }

    }
}
