/*
 * Describes a document type by id, name, version and name template. A new instance starts from a
 * default id and name and version 1, so it has an identity even before any data is assigned.
 * Clone, ToString and Equals all work from the same members.
 */
using Galtarix.CEBPM.DataLayer.Api;
using System.Globalization;
using Galtarix.CEBPM.DataLayer.Implementation;
using Galtarix.CEBPM.DataLayer.Properties;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{ 
    [ObjectType(Models = SerializationScenario.Document | SerializationScenario.FolderHierarchy)]
    public class DocumentTypeEntity : IDocumentType
    {
        private string _id;
        private string _name;
        private double _version;
        private string _nameTemplate;

        /// <summary>
        /// Called when new instance is created for example by deserialization particular <see cref="DocumentType"/>
        /// </summary>
        public DocumentTypeEntity()
        {
            // Any later property assignment overwrites these defaults; NameTemplate is left null.
            _id = Resources.DefaultDocumentTypeId;
            _name = Resources.DefaultDocumentTypeName;
            _version = 1;
        }

        [ObjectTypeMember]
        public virtual string Id
        {
            get { return _id; }

            set { _id = value; }
        }

        [ObjectTypeMember]
        public virtual string Name
        {
            get { return _name; }

            set { _name = value; }
        }

        [ObjectTypeMember]
        public virtual double Version
        {
            get { return _version; }

            set { _version = value; }
        }

        [ObjectTypeMember(Version = 3)]
        public virtual string NameTemplate
        {
            get { return _nameTemplate; }
            set { _nameTemplate = value; }
        }

        /// <summary>
        /// Returns a clone of this instance
        /// </summary>
        /// <returns></returns>
        public DocumentTypeEntity Clone()
        {
            // Shallow copy; all four fields are immutable strings or a double, so the clone is
            // independent of the original.
            return MemberwiseClone() as DocumentTypeEntity;
        }

        /// <summary>
        /// See base class
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // Invariant culture keeps the decimal point fixed: Name "Invoice" with Version 1.5
            // gives "Invoice, ver. 1.5" whatever the machine locale is.
            return string.Format(CultureInfo.InvariantCulture, "{0}, ver. {1}", Name, Version);
        }

        /// <summary>
        /// Compares the three strings ordinally and Version with double.Equals, which also treats
        /// two NaN values as equal; the argument must not be null.
        /// </summary>
        internal bool Equals(DocumentTypeEntity entity)
        {
            return
                this.Id == entity.Id
                && this.Name == entity.Name
                && this.Version.Equals(entity.Version)
                && this.NameTemplate == entity.NameTemplate;
        }
    }
}
