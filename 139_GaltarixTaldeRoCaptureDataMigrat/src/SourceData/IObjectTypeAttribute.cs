/*
 * Declares combinable scenario flags, and an interface reporting which scenarios an attribute
 * covers.
 */
using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    [Flags]
    internal enum SerializationScenario
    {
        Document        = 0b_0001,
        FolderStructure = 0b_0010,
        FolderHierarchy = 0b_0100,
        /// <summary>
        /// -1 sets every bit, so All includes each flag.
        /// </summary>
        All = -1
    }

    internal interface IObjectTypeAttribute
    {
        SerializationScenario Models { get; }
    }
}
