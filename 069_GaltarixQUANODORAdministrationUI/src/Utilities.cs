using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;

namespace Galtarix.QUANODOR.AdministrationUI
{
    /// <summary>
    /// Helpers that the database dialogs share.
    /// </summary>
    public static class Utilities
    {
        /// <summary>
        /// The state of a database as its icon in the database list shows it.
        /// </summary>
        public enum eDBStateForIcon
        {
            Activated,
            Deactivated,
            Error,
            Busy,
            ReviewSettingsActive,
            ReviewSettingsDeactive
        }

        public static void RemoveSpaceAndTabFromString(ref string text)
        {
            text = text.Replace(Constants.SPACE.ToString(), string.Empty).Replace(Constants.TAB.ToString(), string.Empty);
        }

        /// <summary>
        /// Whether the database is active; notImported tells that it was never imported.
        /// </summary>
        public static bool GetDatabaseIsActive(IKSMSConfiguration server, string databaseName, out bool notImported)
        {
            DatabaseProperties properties = server.GetDatabaseProperties(databaseName);
            notImported = properties.LastImportTime == System.DateTime.MinValue;
            return properties.DatabaseIsActive;
        }

        /// <summary>
        /// Shows the records in the grid, one column per caption whose mask is set (all columns
        /// where there is no mask); with firstLineContainsCaption the first record is the caption
        /// line and is not shown.
        /// </summary>
        public static void FillPreviewRecordsTable(ref List<string> captions, ref List<bool> columnMask, ref List<List<string>> records, ref DataGridView grid, bool firstLineContainsCaption)
        {
            grid.Rows.Clear();
            grid.Columns.Clear();
            if (records == null || records.Count == 0)
            {
                return;
            }
            var columns = new List<int>();
            bool captioned = captions != null && captions.Count > 0;
            int columnCount = captioned ? captions.Count : records[0].Count;
            for (int i = 0; i < columnCount; i++)
            {
                if (columnMask == null || i >= columnMask.Count || columnMask[i])
                {
                    columns.Add(i);
                    grid.Columns.Add("Column" + i, captioned ? captions[i] : MainAdministrationDialog_lng.Field + i);
                }
            }
            for (int row = firstLineContainsCaption ? 1 : 0; row < records.Count && columns.Count > 0; row++)
            {
                List<string> record = records[row];
                grid.Rows.Add(columns.Select(i => (object)(i < record.Count ? record[i] : string.Empty)).ToArray());
            }
        }
    }
}
