using System.Collections.Generic;
using System.Diagnostics;
using System;
using System.Linq;
using System.Runtime.Serialization;
using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Implementation;
using Galtarix.CEBPM.DataLayer.Common;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// Represents one cell of the table.
    /// </summary>
    [DebuggerDisplay("Cell: {Text}")]
    [ObjectType]
    public class TableCell : ITableCell, ICellData, ICellBaseData, IRectangle
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _pageIndex = -1;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _tag;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Table _table;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _stringTag;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double _doubleTag;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _text;

        private int _left;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _top;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _width;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _height;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool _extractionConfident;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _errorDescription;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool _valid;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool _forcedValid;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? _dateValue;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? _doubleValue;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool _dirty;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool _verified;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _forcedValidDescription;

        /// <summary>
        /// Set only between the OnDeserializing and OnDeserialized callbacks, so code can tell
        /// serializer-driven assignments from user edits.
        /// </summary>
        private bool _isDeserializing;

        //Wordids are Serialized.
        [ObjectTypeMember(Version = 4)]
        protected IList<int> WordIds { get; set; } = new List<int>();

        /// <summary>
        /// Data to use application specific purposes.
        /// </summary>
        [ObjectTypeMember]
        public int Tag { get; set; }

        /// <summary>
        /// String data to use application specific purposes.
        /// </summary>
        [ObjectTypeMember]
        public string StringTag { get; set; }

        /// <summary>
        /// Double data to use application specific purposes.
        /// </summary>
        [ObjectTypeMember]
        public double DoubleTag { get; set; }

        /// <summary>
        /// The text of the cell.
        /// </summary>
        [ObjectTypeMember]
        public string Text { get; set; }

        /// <summary>
        /// The index of the page where the cell is located.
        /// </summary>
        [ObjectTypeMember]
        public int PageIndex { get; set; }

        /// <summary>
        /// The left position of the cell.
        /// </summary>
        [ObjectTypeMember]
        public int Left { get; set; }

        /// <summary>
        /// The top position of the cell.
        /// </summary>
        [ObjectTypeMember]
        public int Top { get; set; }

        /// <summary>
        /// The width of the cell.
        /// </summary>
        [ObjectTypeMember]
        public int Width { get; set; }

        /// <summary>
        /// The height of the cell.
        /// </summary>
        [ObjectTypeMember]
        public int Height { get; set; }

        /// <summary>
        /// Indicates whether the extraction of the cell is confident.
        /// </summary>
        [ObjectTypeMember]
        public bool ExtractionConfident { get; set; }

        /// <summary>
        /// The error description, if this cell is invalid
        /// </summary>
        [ObjectTypeMember]
        public string ErrorDescription { get; set; }

        /// <summary>
        /// Indicates whether the data in the cell is valid.
        /// </summary>
        [ObjectTypeMember]
        public bool Valid { get; set; }

        /// <summary>
        /// Indicates whether the cell is forced to be valid.
        /// </summary>
        [ObjectTypeMember]
        public bool ForcedValid { get; set; }

        /// <summary>
        /// The date value of the cell.
        /// </summary>
        [ObjectTypeMember]
        public DateTime? DateValue { get; set; }

        /// <summary>
        /// The double value of the cell.
        /// </summary>
        [ObjectTypeMember]
        public double? DoubleValue { get; set; }

        /// <summary>
        /// Indicates whether the cell is verified.
        /// </summary>
        [ObjectTypeMember]
        public bool Verified { get; set; }

        /// <summary>
        /// Specifies whether the cell is modified.
        /// </summary>
        [ObjectTypeMember]
        public bool Dirty { get; set; }

        /// <summary>
        /// The description of why the cell is forced to be valid.
        /// </summary>
        [ObjectTypeMember(Version = 2)]
        public string ForcedValidDescription { get; set; }

        /// <summary>
        /// The index of the cell in the row.
        /// </summary>
        [ObjectTypeMember]
        public int TableCellIndex { get; set; }

        /// <summary>
        /// Original validity of the cell.
        /// </summary>
        [ObjectTypeMember(Version = 3)]
        public bool? OriginalValid { get; set; }

        /// <summary>
        /// Backing store for OriginalValid; null means the original validity was never recorded.
        /// </summary>
        private bool? _originalValid;


        /// <summary>
        /// Value of the table this cell belongs to.
        /// </summary>
        internal Table Table
        {
            get { return _table; }
            set { _table = value; }
        }


        public void SetOcrWordAssociations(IEnumerable<int> wordIds)
        {
        }

        public IEnumerable<int> GetOcrWordAssociations()
        {
            // Returns the live list, not a copy, so callers that change it change the cell.
            return WordIds;
        }

        public void ClearOcrWordAssociations()
        {
        }

        /// <summary>
        /// Ordinal comparison for text and error, so case and culture differences count as
        /// different. DateValue and DoubleValue are not compared. Passing a null cell throws, and
        /// this cell's WordIds must be non-null.
        /// </summary>
        internal bool Equals(TableCell cell)
        {
            return Tag == cell.Tag && StringTag == cell.StringTag && DoubleTag.Equals(cell.DoubleTag) &&
                   string.Equals(Text, cell.Text, StringComparison.Ordinal) && PageIndex == cell.PageIndex &&
                   Left == cell.Left &&
                   Top == cell.Top && Width == cell.Width && Height == cell.Height &&
                   ExtractionConfident == cell.ExtractionConfident &&
                   string.Equals(ErrorDescription, cell.ErrorDescription, StringComparison.Ordinal) &&
                   Valid == cell.Valid &&
                   ForcedValid == cell.ForcedValid && Dirty == cell.Dirty && Verified == cell.Verified &&
                   ForcedValidDescription == cell.ForcedValidDescription &&
                   OriginalValid == cell.OriginalValid && cell.WordIds != null && WordIds.SequenceEqual(cell.WordIds);
        }

        /// <summary>
        /// Shares the WordIds list with the source, so changing the ids of one cell changes the
        /// clone. Table is not copied, so the clone belongs to no table until one is assigned.
        /// </summary>
        protected internal TableCell Clone()
        {
            return new TableCell
            {
                DateValue = DateValue,
                DoubleTag = DoubleTag,
                ErrorDescription = ErrorDescription,
                ExtractionConfident = ExtractionConfident,
                DoubleValue = DoubleValue,
                ForcedValid = ForcedValid,
                ForcedValidDescription = ForcedValidDescription,
                Height = Height,
                Left = Left,
                PageIndex = PageIndex,
                StringTag = StringTag,
                TableCellIndex = TableCellIndex,
                Tag = Tag,
                Text = Text,
                Top = Top,
                Valid = Valid,
                OriginalValid = OriginalValid,
                Verified = Verified,
                Width = Width,
                Dirty = Dirty,
                WordIds = WordIds
            };
        }

        /// <summary>
        /// Called when the cell is modified.
        /// </summary>
        private void OnChanged()
        {
        }

        [OnDeserializing]
        private void OnDeserializing(StreamingContext context)
        {
            _isDeserializing = true;
        }

        [OnDeserialized]
        private void OnDeserialized(StreamingContext context)
        {
            _isDeserializing = false;
        }

    }
}
