/*
 * Holds the per-chunk lookup tables that the source readers share, along with small record types
 * for repository objects, their extensions and binary references. Roots is keyed by root folder
 * id. AllHierarchyObjects maps a root or descendant id to the entry of the root it belongs to.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader
{
    
    internal partial class ChunkHierarchiesInfo
    {
        public Dictionary<Guid, RootHierarchyObject> Roots;
        public Dictionary<Guid, RootHierarchyObject> AllHierarchyObjects;

        /// <summary>
        /// Source ids to destination internal id map.
        /// </summary>
        public Dictionary<Guid, long> IdMapping;
        public Dictionary<Guid, BinaryRefs> BinaryReferences;
        public Dictionary<Guid, List<Guid>> FilesReferences;

        /// <summary>
        /// With no type, every known id is returned. With a type, an id is returned when its root
        /// entry has at least one descendant of that type, so the object's own Type is not checked.
        /// </summary>
        public IEnumerable<Guid> GetObjectIds(ObjType? type = null)
        {
            return type is null ?
                AllHierarchyObjects.Keys :
                AllHierarchyObjects.Where(o => o.Value.Descendants.Any(i => i.Type == type))
                                   .Select(o => o.Key);
        }
    }

    internal class Extension
    {
        public string Name;
        public string TextValue;
        public Guid? FileId;
    }

    internal class RepositoryObject
    {
        public Guid OriginalId;
        public long InternalId;
        public ObjType Type;
        public List<Extension> Extensions = new List<Extension>();
        public List<string> DocumentsOrder = new List<string>();
    }

    internal class BinaryRefs
    {
        public RepositoryObject Parent;
        public ObjType Type;
        public Guid? SourceId; //reference to document or page Id
        public Dictionary<string,Guid> BinaryExtensions = new Dictionary<string, Guid>();
        public Dictionary<Guid , PageBinaryRefs> PagesBinaries = new Dictionary<Guid, PageBinaryRefs>();
    }
}
