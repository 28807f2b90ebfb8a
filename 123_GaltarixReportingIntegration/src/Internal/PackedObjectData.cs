/*
 * Pairs a function name and app id with an object payload; unlike PackedData it is not marked
 * Serializable.
 */
namespace Galtarix.Reporting.Integration.Internal
{
    class PackedObjectData
    {
        public PackedObjectData()
        {
            FunctionName = null;
            AppId = null;
            Obj = null;
        }

        public string FunctionName { get; set; }
        public string AppId { get; set; }
        public object Obj { get; set; }
    }
}
