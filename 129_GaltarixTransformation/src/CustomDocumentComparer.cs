/*
 * Orders documents by one column, either through the column's own sort definition or by comparing
 * property values read from each document. When both values are null, position decides instead:
 * sequence number within a folder, root-level documents first, and otherwise the folders' sequence
 * numbers from the dataset's folder table. The result is negated for descending order.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    public class CustomDocumentComparer : IComparer<IDocument>, IComparer
    {
        private readonly ColumnDefinition _sortColumn;
        private readonly bool _ascending;

        public int Compare(IDocument doc1, IDocument doc2)
        {
            // int.MaxValue marks that no custom sort definition produced a result; any other value
            // from the first branch is kept unchanged.
            int retVal = int.MaxValue;
            object val1 = null;
            object val2 = null;

            if (_sortColumn?.SortDefinition == null)
            {
                val1 = Document.GetDocumentPropertyValue(doc1, _sortColumn, true);
                val2 = Document.GetDocumentPropertyValue(doc2, _sortColumn, true);
            }
            else
            {
                retVal = _sortColumn.SortDefinition.Compare(doc1, doc2);
            }

            if (val1 == null && val2 == null && _sortColumn?.SortDefinition == null)
            {
                if (doc1.ParentFolderID == doc2.ParentFolderID)
                {
                    // In the same folder the difference of sequence numbers decides, e.g. 7 and 4
                    // give 3, so doc1 sorts after doc2.
                    retVal = (int)(doc1.SequenceNumber - doc2.SequenceNumber);
                }
                else
                {
                    // A ParentFolderID of -1 sorts before any folder, so a document with -1
                    // compared against one in folder 3 gives -1.
                    if (doc1.ParentFolderID == -1 && doc2.ParentFolderID > -1) retVal = -1;
                    else if (doc1.ParentFolderID > -1 && doc2.ParentFolderID == -1) retVal = 1;
                    else
                    {
                        // Needs doc1 to be a Document whose DataRow belongs to a DataSet holding
                        // the folder table; for any other IDocument the cast throws.
                        var foldersTbl = ((Document)doc1).DocDataRow.Table.DataSet.Tables[Constants.TableName_Folder];
                        var seq = BackendShared.GetFolderSequneceNumber(doc1.ParentFolderID, foldersTbl);
                        var seq2 = BackendShared.GetFolderSequneceNumber(doc2.ParentFolderID, foldersTbl);
                        retVal = (int)(seq - seq2);
                    }
                }
            }
            else if (retVal != int.MaxValue)
            {
                // custom sort
            }
            else if (val2 == null)
            {
                // A null value therefore sorts before any non-null one in ascending order.
                retVal = 1;
            }
            else if (val1 == null)
            {
                retVal = -1;
            }
            else
            {
                // Culture-aware comparison; the values must implement IComparable or Comparer
                // throws ArgumentException.
                Comparer c = new Comparer(CultureInfo.CurrentCulture);
                retVal = c.Compare(val1, val2);
            }

            if (!_ascending)
                retVal *= -1;

            return retVal;
        }

        public int Compare(object doc1, object doc2)
        {
            // Arguments that are not IDocument throw InvalidCastException here.
            return Compare((IDocument)doc1, (IDocument)doc2);
        }

        public CustomDocumentComparer(ColumnDefinition mode, bool ascending)
        {
            _sortColumn = mode;
            _ascending = ascending;
        }


        private static object FormatValue(object value, ColumnDetail.ColumnType type)
        {
            if (value == null)
                return null;
            var objRes = value;
            switch (type)
            {
                case ColumnDetail.ColumnType.Default:
                    objRes = value;
                    break;
                case ColumnDetail.ColumnType.Number:
                    // Numbers and dates that fail to parse become their type's maximum value, so
                    // they sort after all parsed values.
                    objRes = double.TryParse(value.ToString(), out var number) ? number : double.MaxValue;
                    break;
                case ColumnDetail.ColumnType.Date:
                    objRes = DateTime.TryParse(value.ToString(), out var date) ? date : DateTime.MaxValue;
                    break;
                case ColumnDetail.ColumnType.Percent:
                    var lst = new List<char>();
                    bool isParsed = true;
                    // Scanning from the end, only the rightmost comma or dot becomes the decimal
                    // point, while other separators and percent signs are dropped; "1.234,5%"
                    // gives 1234.5.
                    foreach (var chr in value.ToString().Reverse())
                    {
                        switch (chr)
                        {
                            case ',':
                            case '.':
                                if (isParsed)
                                {
                                    lst.Add(CultureInfo.InvariantCulture.NumberFormat.NumberDecimalSeparator[0]);
                                    isParsed = false;
                                }
                                break;
                            case '%': break;
                            default:
                                lst.Add(chr);
                                break;
                        }
                    }

                    lst.Reverse();
                    // An empty result becomes double.MaxValue, and any leftover character that
                    // NumberStyles.Any does not allow makes double.Parse throw FormatException.
                    objRes = lst.Count > 0 ? double.Parse(new string(lst.ToArray()), NumberStyles.Any,
                        CultureInfo.InvariantCulture.NumberFormat) : double.MaxValue;
                    break;
            }

            return objRes;
        }
    }
}
