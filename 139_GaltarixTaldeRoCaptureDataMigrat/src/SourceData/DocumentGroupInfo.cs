/*
 * Holds a document group's identity, version and category as serializable properties, with a
 * field-by-field copy and comparison.
 */
using Galtarix.CEBPM.DataLayer.Api;
using System;
using Galtarix.CEBPM.DataLayer.Implementation;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    [ObjectType(Models = SerializationScenario.Document | SerializationScenario.FolderHierarchy)]
    public class DocumentGroupInfo
    {
        [ObjectTypeMember]
        public string Id { get; set; }
        [ObjectTypeMember]
        public string Name { get; set; }
        [ObjectTypeMember]
        public double Version { get; set; }
        [ObjectTypeMember]
        public string CategoryId { get; set; }
        [ObjectTypeMember]
        public string CategoryName { get; set; }

        /// <summary>
        /// Returns a clone of this instance
        /// </summary>
        /// <returns></returns>
        public DocumentGroupInfo Clone()
        {
            // Shallow copy; the fields are strings and a double, so the copy shares nothing
            // mutable with the original.
            return MemberwiseClone() as DocumentGroupInfo;
        }

        /// <summary>
        /// Expects a non-null argument; the strings compare ordinally with ==, and double.Equals
        /// makes two NaN versions count as equal.
        /// </summary>
        internal bool Equals(DocumentGroupInfo entity)
        {
            return
                this.Id == entity.Id
                && this.Name == entity.Name
                && this.Version.Equals(entity.Version)
                && this.CategoryId == entity.CategoryId
                && this.CategoryName == entity.CategoryName;
        }
    }
}
