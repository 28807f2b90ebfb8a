using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Implementation;


namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// Represents the state of one row of the table.
    /// </summary>
    [ObjectType]
    public class TableRow
    {
        private readonly Table _table;

        /// <summary>
        /// -1 means no page has been set yet, since 0 is a valid page index.
        /// </summary>
        private int _startPage = -1;
        private int _endPage = -1;

        private IList<IPageRectangle> _pageRectangles = new List<IPageRectangle>();

        private readonly System.Collections.ObjectModel.Collection<TableCell> _cellsList = new System.Collections.ObjectModel.Collection<TableCell>();

        /// <summary>
        /// Initializes a new instance of <see cref="TableRow"/> class.
        /// </summary>
        public TableRow()
        {
        }

        /// <summary>
        /// Row identifier.
        /// </summary>
        [ObjectTypeMember]
        public int Id { get; set; }

        /// <summary>
        /// Indicates on which page the row was located.
        /// </summary>
        [ObjectTypeMember]
        public int PageIndex { get; set; }

        /// <summary>
        /// Indicates whether the data in the row is valid.
        /// </summary>
        [ObjectTypeMember]
        public bool Valid { get; set; }

        /// <summary>
        /// The error description, if this row is invalid
        /// </summary>
        [ObjectTypeMember]
        public string ErrorDescription { get; set; }

        /// <summary>
        /// The cells of the row. 
        /// </summary> 
        [ObjectTypeMember]
        public System.Collections.ObjectModel.Collection<TableCell> CellsList
        {
            // Each read returns the row's own collection, so cells added through this property are
            // kept on the row.
            get { return _cellsList; }
        }

        /// <summary>
        /// Data to use application specific purposes.
        /// </summary> 
        [ObjectTypeMember]
        public int Tag { get; set; }
    }
}
