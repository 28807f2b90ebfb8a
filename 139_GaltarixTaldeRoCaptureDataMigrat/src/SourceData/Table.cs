using System;
using System.Diagnostics.CodeAnalysis;
using System.IO;
using System.Linq;
using System.Security;
using System.Xml;
using System.Xml.Serialization;
using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation.Model.FieldData;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// Represents a table.
    /// </summary>
    [ObjectType]
    public class Table : ITable, IMultipageData
    {
        /// <summary>
        /// Shared per type rather than per instance, so building a table allocates no logger.
        /// </summary>
        private static readonly Logger Logger = Logger.GetAssemblyLogger<Table>();
        /// <summary>
        /// Plain prefix match, so XML preceded by a byte-order mark or whitespace is not recognised
        /// as XML.
        /// </summary>
        private const string XmlMarker = "<?xml";

        private readonly TableColumnsCollection _columns;
        /// <summary>
        /// Lazy, so the row collection is allocated only when Rows is first read.
        /// </summary>
        private System.Lazy<TableRowsCollection> _rows;
        private int _lastRowId;
        private bool _valid;
        private string _errorDescription;
        private int _tag;
        private string _serializedTable;
        private bool _dirty;
        private string _rowsOrder;
        /// <summary>
        /// Instance lock object, separate from the table, so locking it cannot clash with outside
        /// code that locks the table itself.
        /// </summary>
        private readonly object _deserializeLock = new object();

        [ObjectTypeMember(Version = 2)]
        private System.Collections.ObjectModel.Collection<PageRectangle> _pageRectangles = new System.Collections.ObjectModel.Collection<PageRectangle>();

        private System.Collections.Generic.IDictionary<string, int> _columnsNames = new System.Collections.Generic.Dictionary<string, int>();
        /// <summary>
        /// -1 marks that no page has been assigned yet, since 0 is a valid page index.
        /// </summary>
        private int _startPage = -1;
        private int _endPage = -1;
        /// <summary>
        /// Starts true because a table built in memory has no pending serialized form to load.
        /// </summary>
        private bool _loaded = true;

        /// <summary>
        /// Initializes a new instance of <see cref="Table"/>
        /// </summary>
        public Table()
        {
            _columns = new TableColumnsCollection();
            _rows = new System.Lazy<TableRowsCollection>(() => new TableRowsCollection());
        }

        /// <summary>
        /// The columns of the table. 
        /// </summary>
        [ObjectTypeMember]
        public System.Collections.ObjectModel.Collection<TableColumn> ColumnsList
        {
            get
            {
                EnsureLoaded();
                return _columns?.ColumnsList;
            }
        }

        /// <summary>
        /// The rows of the table. 
        /// </summary>
        public ITableRowsCollection Rows
        {
            get
            {
                EnsureLoaded();
                return _rows.Value;
            }
        }

        /// <summary>
        /// The id of last added row to the table. 
        /// </summary> 
        [ObjectTypeMember]
        public int LastRowId { get; set ;}

        /// <summary>
        /// The information on columns of the table.
        /// </summary>
        public ITableColumnsCollection Columns
        {
            get
            {
                EnsureLoaded();
                return _columns;
            }
        }

        /// <summary>
        /// The index of the first page where table exists.
        /// </summary>
        [ObjectTypeMember]
        public int StartPage { get ; set; }

        /// <summary>
        /// The index of the last page where table exists.
        /// </summary>
        [ObjectTypeMember]
        public int EndPage { get; set; }

        /// <summary>
        /// Indicates whether the data in the table is valid. 
        /// </summary> 
        [ObjectTypeMember]
        public bool Valid { get; set; }

        /// <summary>
        /// The error description, if this table is invalid
        /// </summary> 
        [ObjectTypeMember]
        public string ErrorDescription { get; set; }

        /// <summary>
        /// Data to use application specific purposes.
        /// </summary> 
        [ObjectTypeMember]
        public int Tag { get; set; }

        /// <summary>
        /// Specifies whether the table is modified after extraction.
        /// </summary>
        [ObjectTypeMember]
        public bool Dirty { get; set; }

        /// <summary>
        /// Gets the page rectangles of a multipage data.
        /// </summary>
        public Galtarix.CEBPM.DataLayer.Api.IReadOnlyCollection<IPageRectangle> PageRectangles
        {
            // A new read-only wrapper is returned on every call; callers see later changes to the
            // rectangles but cannot add or remove them.
            get { return new ReadOnlyCollection<IPageRectangle>(_pageRectangles); }
        }

        /// <summary>
        /// Keeps eventual row order that is captured beside the output XML.
        /// </summary>
        [ObjectTypeMember]
        internal string RowsOrder { get; set; }

        internal string SerializedData
        {
            get { return _serializedTable; }
        }

        internal bool IsDeserialized
        {
            get { return _loaded; }
        }

        internal bool IsOldRepresentation
        {
            // True only when serialized data exists and starts with the XML declaration; a null
            // payload counts as not old.
            get { return SerializedData != null && IsXml(SerializedData); }
        }

        internal bool IsCalculationStopped { get; set; }

        /// <summary>
        /// The string is either XML starting with the declaration or Base64 of the binary form; any
        /// other text makes Convert.FromBase64String throw FormatException, and a null argument
        /// throws from StartsWith.
        /// </summary>
        internal static Table DeserializeTable(string xmlString)
        {
            if (IsXml(xmlString))
            {
                // The resolver is null so no external entities or DTD resources are fetched while
                // reading, and character checking is off so stored text with characters invalid in
                // XML still loads.
                var settings = new XmlReaderSettings
                {
                    CheckCharacters = false,
                    XmlResolver = null
                };
                using (var xmlreader = XmlReader.Create(new StringReader(xmlString), settings))
                {
                    var xmlSerializer = new XmlSerializer(typeof(Table));
                    // Returns null rather than throwing if the root element deserializes to
                    // something other than a Table.
                    return xmlSerializer.Deserialize(xmlreader) as Table;
                }
            }

            var serializer = new TableSerializer();
            using (var stream = new MemoryStream(Convert.FromBase64String(xmlString)))
            {
                // Seek keeps the read at the start even though a new MemoryStream already sits at
                // position 0.
                stream.Seek(0, SeekOrigin.Begin);
                return serializer.Deserialize(new Table(), stream);
            }
        }

        private static bool IsXml(string str)
        {
            return str.StartsWith(XmlMarker);
        }

        private void AddColumns(System.Collections.Generic.IEnumerable<TableColumn> columns)
        {
            foreach (var column in columns)
            {
                _columns.ColumnsList.Add(column);
            }

            FillColumnsNames();
        }

        private int GenerateRowId()
        {
            // Post-increment: the current value is returned and then advanced, so if _lastRowId is
            // 5 the row gets 5 and the next one gets 6.
            return _lastRowId++;
        }

        private void FillColumnsNames()
        {
            _columnsNames.Clear();
            // ToDictionary throws on a duplicate or null column name, so column names must be
            // unique and set; the map is rebuilt whole after every batch of additions.
            _columnsNames = _columns.ColumnsList.ToDictionary(c => c.Name, c => c.TableColumnIndex);
        }

        private void EnsureLoaded()
        {
        }
    }
}
