using Galtarix.CEBPM.DataLayer.Common.Diagnostics;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// Element of `Classification`, as mapping type in the database
    /// </summary>
    [ObjectType(Models = SerializationScenario.Document | SerializationScenario.FolderHierarchy)]
    public class ClassificationResult
    {
        /// <summary>
        /// Define confidence level for the classification
        /// </summary>
        [ObjectTypeMember]
        public double Confidence { get; set; }

        /// <summary>
        /// Type of the classification result
        /// </summary>
        [ObjectTypeMember]
        public int ResultType { get; set; }

        /// <summary>
        /// Identifier of the classified document type
        /// </summary>
        [ObjectTypeMember]
        public string DocumentTypeId { get; set; }

        /// <summary>
        /// Explicitly create copy of this object
        /// </summary>
        internal ClassificationResult Clone()
        {
            // The copy is shallow. That is enough here because every member is a value or an
            // immutable string.
            return MemberwiseClone() as ClassificationResult;
        }
    }
}
