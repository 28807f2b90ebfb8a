using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using Galtarix.CEBPM.DataLayer.Api;


namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// Represents the state of one column of the table.
    /// </summary>
    [ObjectType]
    public class TableColumn : ITableColumn, IMultipageData
    {
        /// <summary>
        /// Version 2 means page rectangles are absent from payloads of the first version.
        /// </summary>
        [ObjectTypeMember(Version = 2)]
        private readonly System.Collections.ObjectModel.Collection<PageRectangle> _pageRectangles = new System.Collections.ObjectModel.Collection<PageRectangle>();

        /// <summary>
        /// Cretes a new instance of the <see cref="TableColumn"/> class.
        /// </summary>
        public TableColumn()
        {
        }

        /// <summary>
        /// Creates and initializes a new instance of the <see cref="TableColumn"/> class.
        /// </summary>
        /// <param name="gcid">The GCID of the column</param>
        /// <param name="name">The name of the column</param>
        /// <param name="type">Field type</param>
        /// <param name="defaultValue">The default value of the column</param>
        /// <param name="index">The index of the column</param>
        public TableColumn(string gcid, string name, FieldType type, string defaultValue, int index) :
            this(gcid, name, type, defaultValue, index, false)
        {
        }

        /// <summary>
        /// Creates and initializes a new instance of the <see cref="TableColumn"/> class.
        /// </summary>
        /// <param name="gcid">The GCID of the column</param>
        /// <param name="name">The name of the column</param>
        /// <param name="type">Field type</param>
        /// <param name="defaultValue">The default value of the column</param>
        /// <param name="index">The index of the column</param>
        /// <param name="alwaysValid">Indicates if the cell value is always valid</param>
        public TableColumn(string gcid, string name, FieldType type, string defaultValue, int index, bool alwaysValid) :
            this(gcid, name, type, defaultValue, index, null, alwaysValid)
        {

        }
        /// <summary>
        /// Creates and initializes a new instance of the <see cref="TableColumn"/> class.
        /// </summary>
        /// <param name="gcid">The GCID of the column</param>
        /// <param name="name">The name of the column</param>
        /// <param name="type">Field type</param>
        /// <param name="defaultValue">The default value of the column</param>
        /// <param name="index">The index of the column</param>
        /// <param name="table">The table that the column into</param>
        public TableColumn(string gcid, string name, FieldType type, string defaultValue, int index, Table table) :
            this(gcid, name, type, defaultValue, index, table, false)
        {
        }

        /// <summary>
        /// Creates and initializes a new instance of the <see cref="TableColumn"/> class.
        /// </summary>
        /// <param name="gcid">The GCID of the column</param>
        /// <param name="name">The name of the column</param>
        /// <param name="type">Field type</param>
        /// <param name="defaultValue">The default value of the column</param>
        /// <param name="index">The index of the column</param>
        /// <param name="table">The table that the column into</param>
        /// <param name="alwaysValid">Indicates if the cell value is always valid</param>
        public TableColumn(string gcid, string name, FieldType type, string defaultValue, int index, Table table, bool alwaysValid) : this()
        {
            Gcid = gcid;
            Name = name;
            ColumnType = type;
            // An empty default value is stored as null, so later code only needs a null check to
            // detect "no default".
            DefaultValue = string.IsNullOrEmpty(defaultValue) ? null : defaultValue;
            TableColumnIndex = index;
            AlwaysValid = alwaysValid;
        }

        /// <summary>
        /// Gets the GCID of the table column. 
        /// </summary>
        [ObjectTypeMember]
        public string Gcid { get; set; }

        /// <summary>
        /// Gets the name of the table column.
        /// </summary>
        [ObjectTypeMember]
        public string Name { get; set; }

        /// <summary>
        /// Gets or sets the tag of the table column.
        /// </summary>
        [ObjectTypeMember]
        public int Tag { get; set; }

        /// <summary>
        /// Gets the sum of the values in the column.
        /// </summary>
        [ObjectTypeMember]
        public int Sum { get; set; }

        /// <summary>
        /// Gets the sum of the values in the column if it is a Double column.
        /// </summary>
        [ObjectTypeMember]
        public int DoubleSum { get; set; }

        /// <summary>
        /// Gets the default value of the column.
        /// </summary>
        [ObjectTypeMember]
        public string DefaultValue { get; set; }
        /// <summary>
        /// Value type of this column values.
        /// </summary>
        [ObjectTypeMember]
        public FieldType ColumnType { get; set; }

        /// <summary>
        /// Gets the index of the table column.
        /// </summary>
        [ObjectTypeMember]
        public int TableColumnIndex { get; set; }

        /// <summary>
        /// Indicates if the column cells are always valid
        /// </summary>
        [ObjectTypeMember]
        public bool AlwaysValid { get; set; }
        /// <summary>
        /// Gets or sets the first page where the field was found.
        /// </summary>
        [ObjectTypeMember(Version = 2)]
        public int StartPage { get; set; }

        /// <summary>
        /// Gets or sets the last page where the field was found.
        /// </summary>
        [ObjectTypeMember(Version = 2)]
        public int EndPage { get; set; }

        /// <summary>
        /// Gets the page rectangles of a multipage field.
        /// </summary>
        public Galtarix.CEBPM.DataLayer.Api.IReadOnlyCollection<IPageRectangle> PageRectangles
        {
            get { return new ReadOnlyCollection<IPageRectangle>(_pageRectangles); }
        }

        /// <summary>
        /// Indicates the column is ignored. This property is used for RRT. 
        /// </summary>
        [ObjectTypeMember(Version = 3)]
        public bool Ignored { get; set; }

        /// <summary>
        /// Filters out column when generating analytics on database level.
        /// </summary>
        [ObjectTypeMember(Version = 4)] 
        public bool ExcludeFromAnalytics { get; set; }

        /// <summary>
        /// Obfuscated the value of the column when generating analytics on database level.
        /// </summary>
        [ObjectTypeMember(Version = 4)] 
        public bool MaskValueInAnalytics { get; set; }

        /// <summary>
        /// Indicates that all changes of values in this column should be passed on.
        /// </summary>
        [ObjectTypeMember(Version = 5)] 
        public bool AllFieldChanges { get; set; }

        /// <summary>
        /// Creates a copy of the column, including its settings and cloned page rectangles.
        /// </summary>
        internal TableColumn Clone()
        {
            var instance = new TableColumn
            {
                AlwaysValid = AlwaysValid,
                DefaultValue = DefaultValue,
                DoubleSum = DoubleSum,
                EndPage = EndPage,
                Gcid = Gcid,
                ColumnType = ColumnType,
                Name = Name,
                StartPage = StartPage,
                Sum = Sum,
                TableColumnIndex = TableColumnIndex,
                Tag = Tag,
                ExcludeFromAnalytics = ExcludeFromAnalytics,
                MaskValueInAnalytics = MaskValueInAnalytics,
                Ignored = Ignored,
                AllFieldChanges = AllFieldChanges
            };

            foreach (var rect in _pageRectangles)
            {
                instance._pageRectangles.Add(rect.Clone());
            }
            return instance;
        }
    }
}
