// Stand-in for the native document engine: the engine objects that the suite's code releases with
// Marshal.ReleaseComObject come back as COM objects, as the engine's do: the project's global columns (019's batch
// mapping), its page classifiers for document separation and each of them (110's separation learning), a page of a
// document's CDoc (110's layout learning), a copy of a document (129's document import) and a database found by its
// name (120's database page). libole32.so (stubs/ole32) puts a COM object of its own in front of the stand-in object
// (GaltarixComWrap), so that Mono makes a COM wrapper of it, which the release accepts; calls through the wrapper reach
// the stand-in object, and an object that comes back in is the stand-in object again (GaltarixComTarget, in
// EngineObject.Unwrap). The engine counts the page classifiers from 1.
using System;
using System.Runtime.InteropServices;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal static class ComFront
    {
        [DllImport("ole32")]
        private static extern IntPtr GaltarixComWrap(IntPtr unknown);

        [DllImport("ole32")]
        internal static extern IntPtr GaltarixComTarget(IntPtr pointer);

        /// <summary>The stand-in object as a COM object of the given interface (null for null).</summary>
        internal static T Of<T>(object value) where T : class
        {
            if (value == null || Marshal.IsComObject(value)) return (T)value;
            IntPtr front = GaltarixComWrap(Marshal.GetIUnknownForObject(value));
            // As for a created object (EngineFactory): the stand-in's COM interface stays valid until the front lets it go.
            GC.SuppressFinalize(value);
            try
            {
                return (T)Marshal.GetObjectForIUnknown(front);
            }
            finally
            {
                Marshal.Release(front);
            }
        }
    }

    internal partial class CscProjectClass
    {
        public override CscGlobalColumns GlobalColumns => ComFront.Of<CscGlobalColumns>(base.GlobalColumns);

        public override CscSubTreeClassifiers TDSPageClassifiers => ComFront.Of<CscSubTreeClassifiers>(base.TDSPageClassifiers);
    }

    internal partial class CscSubTreeClassifiersClass
    {
        protected override int IndexBase => 1;

        public override ICscView ItemByIndex(int Index) => ComFront.Of<ICscView>(base.ItemByIndex(Index));
    }

    internal partial class CscCDocPagesClass
    {
        public override ICscCDocPage ItemByIndex(int Index) => ComFront.Of<ICscCDocPage>(base.ItemByIndex(Index));
    }

    internal partial class CscXDocumentClass
    {
        public override CscXDocument Clone() => ComFront.Of<CscXDocument>(base.Clone());
    }

    internal partial class CscDatabasesClass
    {
        public override CscDatabase ItemByName(string Name) => ComFront.Of<CscDatabase>(base.ItemByName(Name));
    }
}
