/*
 * Mirrors one captured document and its pages into a reporting document created through the
 * Reporting integration. It keeps rejection state, classification, field values, correction and
 * keystroke statistics, and timing in step with the capture objects it is given. Every document
 * and page GUID is passed through Batch.GetGUID before it is stored or compared. Fields are first
 * built by InitFields and then reconciled by UpdateFields, which adds, updates and deletes
 * entries; each table cell becomes its own field named "[table].column.rowId". The field-building
 * methods read the project class through Batch.Project to decide which fields are suppressed from
 * statistics, and the log builders at the end render the current state as separator-joined text.
 */
using System.Collections.Generic;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Reporting.Integration;
using Galtarix.Mailroom.Reporting.Session;
using System;
using System.Globalization;
using System.Linq;

namespace Galtarix.Mailroom.Reporting
{
    /// <summary>
    /// Wraps an IDocument and a parallel list of Page objects. The owning Batch supplies GUID
    /// normalization, the logger, the module type and the project.
    /// </summary>
    class Document
    {
        internal IDocument ReportingDocument { get; set; }
        /// <summary>
        /// Holds the same Page instances as ReportingDocument.Pages, and InitPages, AddPages and
        /// RemovePages change both lists together. GetPage, RejectPage and IsPageRejected search
        /// this list, while ContainsPage searches ReportingDocument.Pages.
        /// </summary>
        private readonly List<Page> _pages = new List<Page>();
        private Batch Batch { get; set; }
        /// <summary>
        /// Set when InitFields finishes. A second InitFields call is refused while it is true, and
        /// UpdateFields logs an error if it is still false in the Validation module.
        /// </summary>
        internal bool IsFieldsInitalized { get; private set; }
        /// <summary>
        /// Set by UpdateFields at the end of each reconcile.
        /// </summary>
        internal bool IsFieldUpdated { get; private set; }
        /// <summary>
        /// Set by UpdateCorrectedFields once correction values have been copied.
        /// </summary>
        internal bool IsCorrected { get; private set; }
        internal bool IsProcessed { get; set; }
        /// <summary>
        /// Names of project class fields whose UseForStatistics is false, rebuilt by
        /// InitSuppressedFields. It stays null until a call is made with Batch.Project set, and a
        /// call without a project keeps whatever list was there before.
        /// </summary>
        private List<string> _suppressedFields;
        internal Document(string guid, string[] pageGUIDs, Batch batch)
        {
            RejectionNote = "";
            IsCorrected = false;
            Batch = batch;
            // The document GUID is normalized the same way as every page GUID, so lookups across
            // the batch compare one form.
            guid = Batch.GetGUID(guid);
            ReportingDocument = Galtarix.Reporting.Integration.Reporting.CreateDocument(guid);
            // The normalized GUIDs are written back into the caller's pageGUIDs array.
            InitPages(pageGUIDs);
        }

        internal Document(CscXDocInfo xDocInfo, Batch batch)
        {
            RejectionNote = "";
            IsCorrected = false;
            Batch = batch;
            string guid = Batch.GetGUID(xDocInfo.GUID);
            ReportingDocument = Galtarix.Reporting.Integration.Reporting.CreateDocument(guid);
            // This constructor also seeds TransformationClass from the capture info's extraction
            // class; the string[] constructor does not set it.
            ReportingDocument.TransformationClass = xDocInfo.ExtractionClass;
            InitPages(xDocInfo);
        }
        internal Page GetPage(string pageGUID)
        {
            // Returns the first page whose normalized GUID matches, or null when none does.
            pageGUID = Batch.GetGUID(pageGUID);
            for (int i = 0; i < _pages.Count; i++)
            {
                if (_pages[i].GUID == pageGUID)
                {
                    return _pages[i];
                }
            }
            return null;
        }
        internal void SetCompleted(bool completed)
        {
            ReportingDocument.IsCompleted = completed;
            if (Batch.Logger.IsDebugEnabled)
            {
                Batch.Logger.Debug("setCompleted: " + CreateLogDocID() + "IsCompleted: " + completed);
            }
        }

        internal void Reject(string rejectionNote)
        {
            // Rejecting the document leaves page flags untouched; IsDocOrPageRejected combines
            // both levels.
            IsRejected = true;
            RejectionNote = rejectionNote;
        }

        internal void Unreject()
        {
            // Only the flag is cleared; RejectionNote keeps the last note.
            IsRejected = false;
        }

        internal void RejectPage(string pageGUID, string rejectionNote)
        {
            pageGUID = Batch.GetGUID(pageGUID);
            // Every page with a matching GUID is rejected, not just the first, and an unknown GUID
            // does nothing.
            foreach (var page in _pages)
            {
                if (page.GUID == pageGUID)
                {
                    page.Reject(rejectionNote);
                }
            }
        }

        internal void UnrejectPage(string pageGUID)
        {
            pageGUID = Batch.GetGUID(pageGUID);
            // Clears the flag on every matching page; an unknown GUID does nothing.
            foreach (var page in _pages)
            {
                if (page.GUID == pageGUID)
                {
                    page.Unreject();
                }
            }
        }

        internal bool IsRejected { get; private set; }

        internal string RejectionNote { get; private set; }

        internal bool IsPageRejected(string pageGUID)
        {
            pageGUID = Batch.GetGUID(pageGUID);
            // Reports the flag of the first matching page; an unknown GUID reads as not rejected.
            for (int i = 0; i < _pages.Count; i++)
            {
                if (_pages[i].GUID == pageGUID)
                {
                    return _pages[i].IsRejected;
                }
            }
            return false;
        }

        internal bool IsDocOrPageRejected()
        {
            // True when the document itself or any page is rejected; with no document rejection
            // and no pages the result is false.
            if (IsRejected)
            {
                return true;
            }
            bool resultFound = false;
            for (int i = 0; i < _pages.Count; i++)
            {
                if (_pages[i].IsRejected)
                {
                    resultFound = true;
                    break;
                }
            }
            return resultFound;
        }

        internal string InitFields(CscXDocument xDoc)
        {
            // A repeat call logs an error and returns an empty string, leaving the existing fields
            // as they are.
            if (IsFieldsInitalized)
            {
                Batch.Logger.Error("Document is already initialized, use force if you are sure that you want to do it again.");
                return string.Empty;
            }

            // Builds _suppressedFields for this document's class. The returned text is the debug
            // summary, or a notice that no project is set.
            string suppressedFieldsString = InitSuppressedFields(xDoc);
            if (Batch.Logger.IsDebugEnabled && suppressedFieldsString.Length > 0)
            {
                Batch.Logger.Debug("initFields: " + suppressedFieldsString);
            }

            // The list is cleared so it is rebuilt from the capture document in its field order.
            ReportingDocument.Fields.Clear();
            for (int i = 0; i < xDoc.Fields.Count; i++)
            {
                CscXDocField xField = xDoc.Fields.get_ItemByIndex(i);
                if (!IsSuppressed(xField.Name))
                {
                    // Plain fields become one reporting field each; table fields are expanded into
                    // one field per cell.
                    if (xField.FieldType != CscExtractionFieldType.cscEFTpTable)
                    {
                        IField field = Galtarix.Reporting.Integration.Reporting.CreateField(xField.Name, xField.Text);
                        // Confidence is scaled to a whole percent and truncated, so 0.876 becomes
                        // 87.
                        field.Confidence = (int)(xField.Confidence * 100);
                        // Counts the characters whose IsRejected is false and stores that count as
                        // ConfidentChars. Five characters with one rejected give 4, and a field
                        // with null Chars gets 0.
                        int rejectedChars = 0;
                        if (xField.Chars != null)
                        {
                            for (int j = 0; j < xField.Chars.Count; j++)
                            {
                                if (!xField.Chars[j].IsRejected)
                                {
                                    rejectedChars++;
                                }
                            }
                        }
                        field.ConfidentChars = rejectedChars;
                        field.IsValid = xField.Valid;
                        field.Value = xField.Text;
                        ReportingDocument.Fields.Add(field);
                    }
                    else
                    {
                        // Cells are visited column by column, each column from top to bottom, and
                        // named by getCellName so UpdateFields can find them again. Cell fields
                        // get a RowId but no confidence.
                        CscXDocTable xTable = xField.Table;
                        for (int col = 0; col < xTable.Columns.Count; col++)
                        {
                            for (int row = 0; row < xTable.Rows.Count; row++)
                            {
                                CscXDocTableCell xCell = xTable.Rows.get_ItemByIndex(row).Cells.get_ItemByIndex(col);
                                string cellName = getCellName(xField, row, col);
                                string cellValue = xCell.Text;
                                IField field = Galtarix.Reporting.Integration.Reporting.CreateField(cellName, cellValue);
                                field.RowId = xTable.Rows.get_ItemByIndex(row).ID;
                                field.IsValid = xCell.Valid;
                                field.Value = xCell.Text;
                                ReportingDocument.Fields.Add(field);
                            }
                        }
                    }
                }
            }

            // The returned text joins the suppressed-field summary with a dump of every reporting
            // field.
            IsFieldsInitalized = true;
            suppressedFieldsString += CreateLogStringForDocWithFields();
            return suppressedFieldsString;
        }

        /// <summary>
        /// Whether a field is left out of the statistics. While no project has built
        /// _suppressedFields it is null, and no field is left out.
        /// </summary>
        private bool IsSuppressed(string fieldName)
        {
            return _suppressedFields != null && _suppressedFields.Contains(fieldName);
        }

        private string InitSuppressedFields(ICscXDocument xDoc)
        {
            // Without a project the method returns a notice and leaves _suppressedFields
            // untouched.
            if (Batch.Project == null)
            {
                return "initSuppressedFields: _batch.Project is not initialized";
            }
            string suppressedFieldsString = string.Empty;
            // A fresh list is built on each call, so a class change drops names taken from the
            // previous class.
            _suppressedFields = new List<string>();
            // An empty extraction class leaves the list empty, so nothing is suppressed.
            if (xDoc.ExtractionClass.Length > 0)
            {
                CscClass xClass = Batch.Project.get_ClassByName(xDoc.ExtractionClass);
                for (int i = 0; i < xClass.Fields.Count; i++)
                {
                    CscFieldDef fieldDef = xClass.Fields.get_ItemByIndex(i);
                    if (!fieldDef.UseForStatistics)
                    {
                        _suppressedFields.Add(fieldDef.Name);
                        // Names are collected into the returned text only with debug logging on;
                        // the list itself is filled either way.
                        if (Batch.Logger.IsDebugEnabled)
                        {
                            suppressedFieldsString += fieldDef.Name + ";";
                        }
                    }
                }
                if (Batch.Logger.IsDebugEnabled && suppressedFieldsString.Length > 0)
                {
                    suppressedFieldsString = "Fields with UseForStatistics=False: " + suppressedFieldsString;
                }
            }
            return suppressedFieldsString;
        }

        internal void UpdateGroupValue(CscXDocument xDoc)
        {
            // The group value is reset first, so a stale value does not survive when there is no
            // project or no rule applies.
            ReportingDocument.GroupValue = "";
            if (Batch.Project == null)
            {
                return;
            }
            if (Batch.Project.UseGroupValueForReporting)
            {
                // With this option the extraction class name itself becomes the group value.
                // Otherwise the class's FieldUsedAsGroupValue names the capture field whose text
                // is used, and an empty name leaves the value empty.
                if (Batch.Project.UseClsResultAsGroupValueForReporting)
                {
                    ReportingDocument.GroupValue = xDoc.ExtractionClass;
                }
                else
                {
                    if (xDoc.ExtractionClass.Length > 0)
                    {
                        CscClass xClass = Batch.Project.get_ClassByName(xDoc.ExtractionClass);
                        string groupValueFieldName = xClass.FieldUsedAsGroupValue;
                        if (groupValueFieldName.Length > 0)
                        {
                            ReportingDocument.GroupValue = xDoc.Fields.get_ItemByName(groupValueFieldName).Text;
                        }
                        if (Batch.Logger.IsDebugEnabled)
                        {
                            Batch.Logger.Debug("Using Field '" + groupValueFieldName + "' for group value.");
                        }
                    }
                }
            }
        }

        internal void UpdateFields(CscXDocument xDoc, string callingMethod, bool trackIsChanged = false)
        {
            // Missing initialization is only logged. The update still runs and creates any fields
            // it needs.
            if (!IsFieldsInitalized && Batch.ModuleType == ModuleType.Validation)
            {
                Batch.Logger.Error("Document element is not initalized, initialization must happen for validation.");
            }
            UpdateGroupValue(xDoc);
            string suppressedFieldsString = InitSuppressedFields(xDoc);
            if (Batch.Logger.IsDebugEnabled && suppressedFieldsString.Length > 0)
            {
                Batch.Logger.Debug("updateFields: " + suppressedFieldsString);
            }
            // One FieldNameEquals instance is reused; its FieldName is set before each Find to
            // choose which reporting field its Match accepts.
            FieldNameEquals fieldNameMatch = new FieldNameEquals("");
            for (int i = 0; i < xDoc.Fields.Count; i++)
            {
                CscXDocField xField = xDoc.Fields.get_ItemByIndex(i);
                if (!IsSuppressed(xField.Name))
                {
                    if (xField.FieldType != CscExtractionFieldType.cscEFTpTable)
                    {
                        fieldNameMatch.FieldName = xField.Name;
                        // Looks up the reporting field by name, and creates and appends it when it
                        // is absent.
                        IField field = ReportingDocument.Fields.ToList().Find(fieldNameMatch.Match);
                        bool isFieldExisting = true;
                        if (field == null)
                        {
                            isFieldExisting = false;
                            if (Batch.Logger.IsDebugEnabled)
                            {
                                Batch.Logger.Debug("updateFields: Field added: " + xField.Name);
                            }
                            field = Galtarix.Reporting.Integration.Reporting.CreateField(xField.Name, xField.Text);
                            ReportingDocument.Fields.Add(field);
                        }
                        // Confidence and ConfidentChars are refreshed only in the Server module;
                        // other modules keep the values set earlier.
                        if (Batch.ModuleType == ModuleType.Server)
                        {
                            field.Confidence = (int)(xField.Confidence * 100);
                            int rejectedChars = 0;
                            if (xField.Chars != null)
                            {
                                for (int j = 0; j < xField.Chars.Count; j++)
                                {
                                    if (!xField.Chars[j].IsRejected)
                                    {
                                        rejectedChars++;
                                    }
                                }
                            }
                            field.ConfidentChars = rejectedChars;
                        }
                        field.IsValid = xField.Valid;
                        // IsChanged compares against the old Value before Value is overwritten
                        // below, and once true it stays true. A field holding "12" updated to "13"
                        // becomes changed and stays changed even if later set back to "12"; a
                        // newly created field starts as unchanged.
                        if (trackIsChanged)
                        {
                            if (isFieldExisting)
                            {
                                field.IsChanged = field.IsChanged || field.Value != xField.Text;
                            }
                            else
                            {
                                field.IsChanged = false;
                            }
                        }
                        // Value is written after the change check, whether or not changes are
                        // tracked.
                        field.Value = xField.Text;
                        
                        }
                    else
                    {
                        // Cells are matched by the same "[table].column.rowId" name that
                        // InitFields built, so a cell whose row gets a new ID is treated as a new
                        // field.
                        CscXDocTable xTable = xField.Table;
                        for (int col = 0; col < xTable.Columns.Count; col++)
                        {
                            for (int row = 0; row < xTable.Rows.Count; row++)
                            {
                                CscXDocTableCell xCell = xTable.Rows.get_ItemByIndex(row).Cells.get_ItemByIndex(col);
                                string cellName = getCellName(xField, row, col);
                                fieldNameMatch.FieldName = cellName;
                                IField field = ReportingDocument.Fields.ToList().Find(fieldNameMatch.Match);
                                bool isFieldExisting = true;
                                if (field == null)
                                {
                                    isFieldExisting = false;
                                    string cellValue = xCell.Text;
                                    field = Galtarix.Reporting.Integration.Reporting.CreateField(cellName, cellValue);
                                    if (Batch.Logger.IsDebugEnabled)
                                    {
                                        Batch.Logger.Debug("updateFields: Cell added: " + cellName);
                                    }
                                    ReportingDocument.Fields.Add(field);
                                }
                                field.RowId = xTable.Rows.get_ItemByIndex(row).ID;
                                field.IsValid = xCell.Valid;
                                if (trackIsChanged)
                                {
                                    if (isFieldExisting)
                                    {
                                        field.IsChanged = field.IsChanged || field.Value != xCell.Text;
                                    }
                                    else
                                    {
                                        field.IsChanged = false;
                                    }
                                }
                                field.Value = xCell.Text;
                                }
                        }
                    }
                }
            }
            // This second pass deletes reporting fields that no longer exist in the capture
            // document. It runs backwards so RemoveAt does not shift entries not yet visited.
            CscXDocFields xFields = xDoc.Fields;
            for (int i = ReportingDocument.Fields.Count - 1; i >= 0; i--)
            {
                IField field = ReportingDocument.Fields[i];
                // Names starting with "[" are table cells; all other fields are checked directly
                // by name.
                if (!field.Name.StartsWith("["))
                {
                    if (!xFields.get_Exists(field.Name))
                    {
                        ReportingDocument.Fields.RemoveAt(i);
                        if (Batch.Logger.IsDebugEnabled)
                        {
                            Batch.Logger.Debug("updateFields: Field deleted: " + field.Name);
                        }
                    }
                }
                else
                {
                    // A cell is kept only while its table exists and its row ID is still among
                    // that table's rows; the column part is used only in the log.
                    string[] info = getCellInfo(field.Name);
                    string tableName = info[0];
                    if (!xFields.get_Exists(tableName))
                    {
                        ReportingDocument.Fields.RemoveAt(i);
                        if (Batch.Logger.IsDebugEnabled)
                        {
                            Batch.Logger.Debug("updateFields: Table deleted: " + tableName);
                        }
                    }
                    else
                    {
                        string rowId = info[2];
                        CscXDocTable xTable = xFields.get_ItemByName(tableName).Table;
                        List<string> docRowsIDs = new List<string>();
                        CscXDocTableRows docRows = xTable.Rows;
                        for (int j = 0; j < docRows.Count; j++)
                        {
                            // Row IDs are formatted with the invariant culture so they compare
                            // with the row part taken from the cell name.
                            docRowsIDs.Add(docRows.get_ItemByIndex(j).ID.ToString(CultureInfo.InvariantCulture));
                        }
                        if (!docRowsIDs.Contains(rowId))
                        {
                            ReportingDocument.Fields.RemoveAt(i);
                            if (Batch.Logger.IsDebugEnabled)
                            {
                                Batch.Logger.Debug("updateFields: Table row(cell) deleted: " + tableName + ";" + rowId + ";" + info[1] + ";");
                            }
                        }
                    }
                }
            }
            // Marks the update and dumps all fields to the debug log under the caller's name.
            IsFieldUpdated = true;
            WriteLogDocumentFields(callingMethod);
        }

        private string getCellName(CscXDocField xField, int row, int col)
        {
            CscXDocTable xTable = xField.Table;
            // For table "Items", column "Amount" and row ID 3 this gives "[Items].Amount.3".
            string cellName = "[" + xField.Name + "]." + xTable.Columns.get_ItemByIndex(col).Name + "." + xTable.Rows.get_ItemByIndex(row).ID;
            return cellName;
        }

        private string[] getCellInfo(string fldName)
        {
            // Splits a cell name on every dot and strips the brackets from the first part, so
            // "[Items].Amount.3" gives Items, Amount and 3. The three parts line up only while
            // table and column names contain no dot.
            string[] arr = fldName.Split('.');
            arr[0] = arr[0].Substring(1, arr[0].Length - 2);
            return arr;
        }

        internal void UpdateClassification(CscXDocument xDoc, string formType = "", string documentClass = "")
        {
            Galtarix.Cascade.XDoc.ICscResult classificationResult = xDoc.ClassificationResult;
            // Without a classification result nothing changes, including Class and FormType.
            if (classificationResult == null)
            {
                return;
            }
            int bestClassificationID;
            // A confident result takes the class name from the extraction class and its ID from
            // the final class. An unconfident one uses the best class ID, and keeps the previous
            // TransformationClass when the project has no class with that ID.
            if (!xDoc.ClassificationUnconfident)
            {
                ReportingDocument.IsConfident = true;
                ReportingDocument.TransformationClass = xDoc.ExtractionClass;
                bestClassificationID = classificationResult.get_FinalClassId(0);
            }
            else
            {
                ReportingDocument.IsConfident = false;
                bestClassificationID = classificationResult.get_BestClassId(0);
                CscClass bestClass = Batch.Project.get_ClassByID(bestClassificationID);
                if (bestClass != null)
                {
                    ReportingDocument.TransformationClass = bestClass.Name;

                }
            }
            // Confidence is that class's score scaled to a truncated whole percent, as in
            // InitFields.
            ReportingDocument.Confidence = (int)(classificationResult.get_Confidence(bestClassificationID) * 100);
            // Class and FormType are overwritten on every call that has a result, so the empty
            // defaults clear earlier values.
            ReportingDocument.Class = documentClass;
            ReportingDocument.FormType = formType;
        }

        internal void UpdateClass(string transformationClass, string formType = "", string documentClass = "")
        {
            // Sets the class names directly without touching confidence; the defaults clear
            // FormType and Class.
            ReportingDocument.TransformationClass = transformationClass;
            ReportingDocument.FormType = formType;
            ReportingDocument.Class = documentClass;
            if (Batch.Logger.IsDebugEnabled)
            {
                string logMsg = CreateLogDocID() +
                           CreateLogStringForClassification(";");
                Batch.Logger.Debug("updateClass: " + logMsg);
            }
        }

        internal void UpdateCorrectedFields(CscXDocument xDoc)
        {
            // Unlike UpdateFields, only fields shown in correction are touched. Table fields are
            // not split into cells, and no field is deleted.
            UpdateGroupValue(xDoc);
            string suppressedFieldsString = InitSuppressedFields(xDoc);
            FieldNameEquals fieldNameMatch = new FieldNameEquals("");
            for (int i = 0; i < xDoc.Fields.Count; i++)
            {
                CscXDocField xField = xDoc.Fields.get_ItemByIndex(i);
                if (xField.ShowInCorrection && !IsSuppressed(xField.Name))
                {
                    fieldNameMatch.FieldName = xField.Name;
                    IField field = ReportingDocument.Fields.ToList().Find(fieldNameMatch.Match);
                    // An absent field is created empty and then filled below.
                    if (field == null)
                    {
                        field = Galtarix.Reporting.Integration.Reporting.CreateField(xField.Name, "");
                        ReportingDocument.Fields.Add(field);
                    }
                    field.IsValid = xField.Valid;
                    field.Value = xField.Text;
                }
            }
            if (Batch.Logger.IsDebugEnabled)
            {
                // The debug text lists every reporting field, not just those updated here.
                suppressedFieldsString += CreateLogStringForCorrectedFields(";");
                if (suppressedFieldsString.Length > 0)
                {
                    suppressedFieldsString = "updateCorrectedFields: " +
                                           CreateLogDocID() + suppressedFieldsString;
                    Batch.Logger.Debug(suppressedFieldsString);
                }
            }
            IsCorrected = true;
        }

        internal void UpdateFieldStatistics(CscXDocInfo xDocInfo)
        {
            FieldNameEquals fieldNameMatch = new FieldNameEquals("");
            // Copies keystroke and character-correction counts from the active session into
            // matching reporting fields, creating any that are missing.
            for (int i = 0; i < xDocInfo.ActiveSessionStatistics.FieldStatistics.Count; i++)
            {
                CscFieldStatistic xFieldStatistic = xDocInfo.ActiveSessionStatistics.FieldStatistics.get_ItemByIndex(i);
                // Unlike IsSuppressed, a null _suppressedFields here skips every statistic.
                // Nothing is copied until a field-building method has run with a project set.
                if (_suppressedFields != null && !_suppressedFields.Contains(xFieldStatistic.FieldName))
                {
                    fieldNameMatch.FieldName = xFieldStatistic.FieldName;
                    IField field = ReportingDocument.Fields.ToList().Find(fieldNameMatch.Match);
                    if (field == null)
                    {
                        field = Galtarix.Reporting.Integration.Reporting.CreateField(xFieldStatistic.FieldName, "");
                        ReportingDocument.Fields.Add(field);
                    }
                    field.KeyStrokes = xFieldStatistic.Keystrokes;
                    // In full-key mode only keystrokes are copied; the four character counts keep
                    // their earlier values.
                    if (!xFieldStatistic.FullKeyMode)
                    {
                        field.CorrectConfidentChars = xFieldStatistic.CorrectConfidentChars;
                        field.CorrectInconfidentChars = xFieldStatistic.CorrectUnconfidentChars;
                        field.IncorrectConfidentChars = xFieldStatistic.IncorrectConfidentChars;
                        field.IncorrectInconfidentChars = xFieldStatistic.IncorrectUnconfidentChars;
                    }
                }
            }
            if (Batch.Logger.IsDebugEnabled)
            {
                string logMessage = CreateLogStringForFieldStatistics(";");
                if (logMessage.Length > 0)
                {
                    logMessage = "updateFieldStatistics: " +
                               CreateLogDocID() + logMessage;
                    Batch.Logger.Debug(logMessage);
                }
            }
        }

        internal void UpdatePerformance(CscXDocInfo xDocInfo)
        {
            // This overload records the active session's keystrokes and time spent; the
            // CscXDocument overload records OCR, classification and extraction times. The flag
            // passed to CreateLogStringForPerformance picks which group is logged.
            ReportingDocument.Performance.KeyStrokes = xDocInfo.ActiveSessionStatistics.Keystrokes;
            ReportingDocument.Performance.TimeSpent = xDocInfo.ActiveSessionStatistics.TimeSpan;
            if (Batch.Logger.IsDebugEnabled)
            {
                string logMsg = "updatePerformance: " + CreateLogDocID() + CreateLogStringForPerformance(";", true);
                Batch.Logger.Debug(logMsg);
            }
        }

        internal void UpdatePerformance(CscXDocument xDoc)
        {
            ReportingDocument.Performance.TimeInOcr = xDoc.TimeOCR;
            ReportingDocument.Performance.TimeInClassification = xDoc.TimeClassification;
            ReportingDocument.Performance.TimeInExtraction = xDoc.TimeExtraction;
            if (Batch.Logger.IsDebugEnabled)
            {
                string logMsg = "updatePerformance: " + CreateLogDocID() + CreateLogStringForPerformance(";", false);
                Batch.Logger.Debug(logMsg);
            }
        }

        internal string RemovePages(string[] pageGUIDs)
        {
            // The log text is built only with debug enabled and is returned for the caller to log;
            // with debug off an empty string comes back.
            string logMessage = Batch.Logger.IsDebugEnabled ? "(removePages)" : string.Empty;
            for (int i = 0; i < pageGUIDs.Length; i++)
            {
                // Each GUID is normalized in place, so the caller's array holds the normalized
                // forms afterwards.
                pageGUIDs[i] = Batch.GetGUID(pageGUIDs[i]);
                // Matches are copied with ToList before removal, so Pages is not changed while it
                // is being enumerated.
                foreach (var page in ReportingDocument.Pages.Where(p => p.Id == pageGUIDs[i]).ToList())
                {
                    ReportingDocument.Pages.Remove(page);
                }
                for (int j = 0; j < _pages.Count; j++)
                {
                    if (_pages[j].GUID == pageGUIDs[i])
                    {
                        _pages.RemoveAt(j);
                        // Stepping j back rechecks the entry that moved into the removed slot, so
                        // every duplicate of the GUID is removed.
                        j--;
                    }
                }
                if (Batch.Logger.IsDebugEnabled)
                {
                    // With debug on, GUIDs a and b give "(removePages)Page[0]=a;Page[1]=b;". The
                    // index is the position in the input, not in the document.
                    logMessage += "Page[" + i.ToString(CultureInfo.InvariantCulture) + "]=" + pageGUIDs[i] + ";";
                }
            }
            return logMessage;
        }

        internal string AddPages(string[] pageGUIDs)
        {
            string logMessage = Batch.Logger.IsDebugEnabled ? "(addPages)" : string.Empty;
            for (int i = 0; i < pageGUIDs.Length; i++)
            {
                // Pages are appended without a duplicate check, so adding a GUID already present
                // puts that page in both lists twice.
                pageGUIDs[i] = Batch.GetGUID(pageGUIDs[i]);
                Page newPage = new Page(pageGUIDs[i]);
                ReportingDocument.Pages.Add(newPage);
                _pages.Add(newPage);
                if (Batch.Logger.IsDebugEnabled)
                {
                    // Each entry here begins with ";", giving "(addPages);Page[0]=a;;Page[1]=b;"
                    // for two GUIDs.
                    logMessage += ";Page[" + i.ToString(CultureInfo.InvariantCulture) + "]=" + pageGUIDs[i] + ";";
                }
            }
            return logMessage;
        }

        internal bool ContainsPage(string pageGUID)
        {
            pageGUID = Batch.GetGUID(pageGUID);
            // Checks ReportingDocument.Pages rather than _pages; both hold the same pages as long
            // as they are changed together.
            for (int i = 0; i < ReportingDocument.Pages.Count; i++)
            {
                if (ReportingDocument.Pages[i].Id == pageGUID)
                {
                    return true;
                }
            }
            return false;
        }

        private void InitPages(string[] pageGUIDs)
        {
            // Both lists are cleared so the document starts from the given pages alone.
            ReportingDocument.Pages.Clear();
            _pages.Clear();
            for (int i = 0; i < pageGUIDs.Length; i++)
            {
                // The normalized GUID replaces the caller's entry in place.
                pageGUIDs[i] = Batch.GetGUID(pageGUIDs[i]);
                Page newPage = new Page(pageGUIDs[i]);
                ReportingDocument.Pages.Add(newPage);
                _pages.Add(newPage);
            }
        }
        private void InitPages(CscXDocInfo xDocInfo)
        {
            ReportingDocument.Pages.Clear();
            _pages.Clear();
            for (int i = 0; i < xDocInfo.PageCount; i++)
            {
                // Pages are taken in index order from the capture info, each normalized before it
                // is stored.
                string pageGUID = Batch.GetGUID(xDocInfo.get_PageGUID(i));
                Page newPage = new Page(pageGUID);
                ReportingDocument.Pages.Add(newPage);
                _pages.Add(newPage);
            }
        }

        #region Log
        internal string CreateLogDocID()
        {
            string log = "DocID: " + ReportingDocument.Id + ";";
            return log;
        }
        internal string CreateLogDocIDWithPages()
        {
            string log = CreateLogDocID();
            for (int i = 0; i < ReportingDocument.Pages.Count; i++)
            {
                // No separator follows each page ID, so two pages give "DocID:
                // d;Page[0]p1Page[1]p2".
                log += "Page[" + i.ToString(CultureInfo.InvariantCulture) + "]" + ReportingDocument.Pages[i].Id;
            }
            return log;
        }

        internal string CreateLogStringForDocWithFields()
        {
            string log = "DocID: " + ReportingDocument.Id + ";";
            log += Environment.NewLine + CreateLogStringForFields();
            return log;
        }

        internal string CreateLogStringForFields()
        {
            string resultLog = "";
            if (ReportingDocument.Fields.Count > 0)
            {
                // The header appears only when there are fields, so an empty document yields an
                // empty string. Each field line follows in this column order and ends with ";".
                resultLog = "NAME;VALUE;CONFIDENCE;ISVALID;ROWID;ISCHANGED;CONFIDENTCHARS";
            }

            for (int i = 0; i < ReportingDocument.Fields.Count; i++)
            {
                IField field = ReportingDocument.Fields[i];
                resultLog += Environment.NewLine + field.Name + ";" + field.Value + ";" + field.Confidence + ";" +
                       field.IsValid + ";" + field.RowId + ";" + field.IsChanged + ";" + field.ConfidentChars + ";";
            }
            return resultLog;
        }

        internal string CreateLogStringForCorrectedFields(string separator)
        {
            string fieldLog = "";
            foreach (var field in ReportingDocument.Fields)
            {
                fieldLog += "Field " + field.Name + separator;
                fieldLog += "Value: " + field.Value + separator;
                fieldLog += "IsValid: " + field.IsValid + separator;
            }
            return fieldLog;
        }


        internal string CreateLogStringForFieldStatistics(string separator)
        {
            string fieldLog = "";
            foreach (var field in ReportingDocument.Fields)
            {
                fieldLog += "Field " + field.Name + separator;
                fieldLog += "FieldKeystrokes: " + field.KeyStrokes + separator;
                fieldLog += "CorrectConfidentChars: " + field.CorrectConfidentChars + separator;
                fieldLog += "CorrectInconfidentChars: " + field.CorrectInconfidentChars + separator;
                fieldLog += "IncorrectConfidentChars: " + field.IncorrectConfidentChars + separator;
                fieldLog += "IncorrectInconfidentChars: " + field.IncorrectInconfidentChars + separator;
            }
            return fieldLog;
        }


        internal string CreateLogStringForPerformance(string separator, bool activeSessionStatistics)
        {
            string fieldLog = "";
            // True selects the session values set by UpdatePerformance(CscXDocInfo); false selects
            // the processing times set by UpdatePerformance(CscXDocument).
            if (activeSessionStatistics)
            {
                fieldLog += "TimeSpent: " + ReportingDocument.Performance.TimeSpent + separator;
                fieldLog += "KeyStrokes: " + ReportingDocument.Performance.KeyStrokes + separator;
            }
            else
            {
                fieldLog += "TimeInOcr: " + ReportingDocument.Performance.TimeInOcr + separator;
                fieldLog += "TimeInClassification: " + ReportingDocument.Performance.TimeInClassification + separator;
                fieldLog += "TimeInExtraction: " + ReportingDocument.Performance.TimeInExtraction + separator;
            }
            return fieldLog;
        }
        internal string CreateLogStringForDocument(string separator)
        {
            string logString = "";
            // Renders every document-level value; the order differs from
            // CreateLogStringForClassification.
            logString += "Class: " + ReportingDocument.Class + separator;
            logString += "Confidence: " + ReportingDocument.Confidence + separator;
            logString += "FormType: " + ReportingDocument.FormType + separator;
            logString += "GroupValue: " + ReportingDocument.GroupValue + separator;
            logString += "IsCompleted: " + ReportingDocument.IsCompleted + separator;
            logString += "IsConfident: " + ReportingDocument.IsConfident + separator;
            logString += "TransformationClass: " + ReportingDocument.TransformationClass + separator;
            return logString;
        }
        internal string CreateLogStringForPages(string separator)
        {
            string logString = "";
            for (int i = 0; i < ReportingDocument.Pages.Count; i++)
            {
                // Page indices start at 0, so with ";" as separator the first entry reads "Page0:
                // p1;".
                logString += "Page" + i + ": " + ReportingDocument.Pages.ElementAt(i).Id + separator;
            }
            return logString;
        }

        internal string CreateLogStringForClassification(string separator)
        {
            string logString = "";
            logString += "TransformationClass: " + ReportingDocument.TransformationClass + separator;
            logString += "Class: " + ReportingDocument.Class + separator;
            logString += "FormType: " + ReportingDocument.FormType + separator;
            logString += "Confidence: " + ReportingDocument.Confidence + separator;
            logString += "IsConfident: " + ReportingDocument.IsConfident + separator;
            return logString;
        }

        private void WriteLogDocumentFields(string callingMethod)
        {
            // The full field dump is built and written only when debug logging is on.
            if (Batch.Logger.IsDebugEnabled)
            {
                string logString = string.Format("({0}) ", callingMethod);
                logString += CreateLogStringForDocWithFields();
                Batch.Logger.Debug(logString);
            }
        }
        #endregion
    }
}
