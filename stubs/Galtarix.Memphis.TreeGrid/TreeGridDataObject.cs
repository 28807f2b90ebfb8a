// Part of the stand-in for the tree grid control (Galtarix.Memphis.TreeGrid): the data of a drag and drop, over the
// WinForms data object. Formats are clipboard format numbers: 1 is text, 15 the file list, others the caller's own.
namespace Galtarix.Memphis.TreeGrid
{
    using System;
    using System.Collections.Generic;
    using System.Collections.Specialized;
    using System.Linq;
    using System.Windows.Forms;

    internal sealed class TreeGridDataObject : IMpsTGDataObject
    {
        private const short TextFormat = 1, FilesFormat = 15;

        private readonly IDataObject incoming;
        private readonly Dictionary<short, object> data = new Dictionary<short, object>();

        internal TreeGridDataObject(IDataObject incoming = null)
        {
            this.incoming = incoming;
            if (incoming?.GetData(DataFormats.FileDrop) is string[] files) Files.AddRange(files);
        }

        public StringCollection Files { get; } = new StringCollection();

        private static string NameOf(short format) =>
            format == TextFormat ? DataFormats.Text : format == FilesFormat ? DataFormats.FileDrop : "Galtarix.Memphis.TreeGrid." + format;

        public bool GetFormat(short format) =>
            data.ContainsKey(format) || (incoming?.GetDataPresent(NameOf(format)) ?? false);

        public object GetData(short format)
        {
            if (data.TryGetValue(format, out var value)) return value;
            if (format == FilesFormat) return Files;
            return incoming?.GetData(NameOf(format));
        }

        /// <summary>Sets the data of a format; without data the format is only offered, and asked for through OLESetData.</summary>
        public void SetData(object data = null, short format = 0) =>
            this.data[format] = data is System.Reflection.Missing ? null : data;

        internal IEnumerable<short> Pending() => data.Where(p => p.Value == null && p.Key != FilesFormat).Select(p => p.Key).ToList();

        internal bool IsEmpty => data.Count == 0;

        internal DataObject ToDataObject()
        {
            var result = new DataObject();
            foreach (var p in data)
            {
                if (p.Key == FilesFormat) result.SetData(DataFormats.FileDrop, Files.Cast<string>().ToArray());
                else if (p.Value != null) result.SetData(NameOf(p.Key), p.Value);
            }
            return result;
        }
    }
}
