using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Extensions
{
    /// <summary>
    /// Contains extension methods which use multiple Cascade APIs to achieve their purpose. Recommended to use dynamically when accessing this assembly because it's name might change between different products 
    /// </summary>
    public static class TrainingFieldGenerator
    {
        /// <summary>
        /// Create a field (a CscXDocField object with one SubField) that represent the training data for a given locator.
        /// </summary>
        /// <param name="cscLocatorDef">The <see cref="ICscClass">class's</see> <see cref="ICscLocatorDef">locators definition</see> </param>
        /// <param name="cscClass">The <see cref="ICscClass">class</see> for the training</param>
        /// <param name="xDocument">The document which contains the <see cref="ICscXDocClass">root field</see> with the trainig data. 
        /// (root field represent the collection of all fields extracted from the training)</param>
        /// <param name="allLocatorToFieldMappings">List of locator to fields which map every Locator name to a respective field name</param>
        /// <returns>The XDoc field which contains the train data</returns>
        public static XDoc.CscXDocField CreateTrainingData(this ICscLocatorDef cscLocatorDef, ICscClass cscClass, XDoc.ICscXDocument xDocument, IDictionary<LocatorNameInfo, string> allLocatorToFieldMappings)
        {
            // Throws before anything is created if the locator method cannot train in the default
            // mode, so no partial field is ever returned.
            ICscExtractionMethod method = cscLocatorDef.LocatorMethod;
            
            if (!method.SupportTraining((int)Cascade.Image.CscTrainingMode.cstmDefault))
                throw new Exception("Given locator does not support training.");

            XDoc.CscXDocField trainedField = new XDoc.CscXDocFieldClass();

            // init the XDoc and training field with const values.
            cscLocatorDef.InitXDocField(trainedField);

            // if trainedField is standard field -> bring the respective sub-field
            // if trainedField is table field -> use ABP properties of the table (LineItemTemplate)
            
            // Get list of field names from the locator to field name
            var sameLocatorToFieldMappings = GetLocatorToFieldMappings(cscLocatorDef, allLocatorToFieldMappings);
            
            // Get the field defintiion
            var fieldDefinitions = cscClass.Fields;

            // Iterate through the field definitions to get the proper field.
            foreach (var locatorToFieldMapping in sameLocatorToFieldMappings)
            {
                var fieldDefinition = fieldDefinitions.get_ItemByName(locatorToFieldMapping.Value);
                
                // Fields hidden from the training dialog, or absent from the document, are skipped
                // silently; if none match, the initialised field is returned with no copied data.
                if (fieldDefinition.ShowInTrainingDialog && xDocument.Fields.get_Exists(fieldDefinition.Name))
                {
                    var xdocField = xDocument.Fields.get_ItemByName(fieldDefinition.Name);

                    // A table field ends the loop at once: the first matching table wins and any
                    // later mappings for this locator are ignored.
                    if (fieldDefinition.FieldType == CscExtractionFieldType.ceftTable)
                    {
                        var trainedFieldTable = trainedField.Table;
                        // The table is looked up again by name; it is the same field as xdocField.
                        CopyXDocFieldTableToTrainingDataTable(xDocument.Fields.get_ItemByName(fieldDefinition.Name).Table, trainedFieldTable);

                        // cpy needed suppress training props
                        trainedField.SuppressTraining = xdocField.SuppressTraining;

                        return trainedField;
                    }
                    else
                    {
                        // A mapped sub-field name missing from the initialised field is treated as
                        // a configuration error and throws with a localised message naming
                        // sub-field, locator, field and class.
                        if (trainedField.SubFields.get_Exists(locatorToFieldMapping.Key.SubFieldName))
                        {
                            var trainingDataSubField = trainedField.SubFields.get_ItemByName(locatorToFieldMapping.Key.SubFieldName);

                            // The value is copied before the gap calculation, which then only sets
                            // the gap properties on the same sub-field.
                            xdocField.CopyTo(trainingDataSubField);
                            CalculateMaxGapsToNeighborWords(xdocField, (XDoc.ICscXDocSubField)trainingDataSubField, xDocument);
                        }                        
                        else
                        {
                            string ErrMsg = string.Format(Galtarix.Cascade.Extensions.TrainingFieldGenerator_lng.SubFieldDoesNotExist, locatorToFieldMapping.Key.SubFieldName, locatorToFieldMapping.Key.Name, fieldDefinition.Name, cscClass.Name);                            
                            throw new Exception(ErrMsg);
                        }
                    }
                }
            }
            return trainedField;
        }

        private static Dictionary<LocatorNameInfo, string> GetLocatorToFieldMappings(ICscLocatorDef cscLocatorDef, IEnumerable<KeyValuePair<LocatorNameInfo, string>> allLocatorToFieldMappings)
        {
            // Keeps only the mappings whose locator name equals this locator's name; the
            // comparison is case-sensitive. Keys stay unique because they come from the source
            // dictionary.
            return allLocatorToFieldMappings.Where(locatorToFieldMapping => locatorToFieldMapping.Key.Name.Equals(cscLocatorDef.Name)).ToDictionary(locatorToFieldMapping => locatorToFieldMapping.Key, locatorToFieldMapping => locatorToFieldMapping.Value);
        }

        /// <summary>
        /// Rows are appended to the target, so a table that already has rows gets the copies added
        /// after them; cells are copied by index and the target row is assumed to have at least as
        /// many cells as the source row.
        /// </summary>
        private static void CopyXDocFieldTableToTrainingDataTable(XDoc.ICscXDocTable xDoxFieldTable, XDoc.ICscXDocTable trainingDataTable)
        {
            for (var i = 0; i <= xDoxFieldTable.Rows.Count - 1; i++)
            {
                var trainingDataTableRow = trainingDataTable.Rows.Append();
                var xDoxFieldTableRow = xDoxFieldTable.Rows.get_ItemByIndex(i);
                for (var z = 0; z <= xDoxFieldTableRow.Cells.Count - 1; z++)
                {
                    var trainingDataTableCell = trainingDataTableRow.Cells.get_ItemByIndex(z);
                    var xDoxFieldTableCell = xDoxFieldTableRow.Cells.get_ItemByIndex(z);
                    xDoxFieldTableCell.CopyTo(trainingDataTableCell);
                }
                // Row properties are copied after the cells so they are applied once the row
                // content is in place.
                trainingDataTableRow.CopyProps(xDoxFieldTableRow);
            }

            var trainingDataTableLineItemTemplate = trainingDataTable.LineItemTemplate;
            var xDocFieldTableLineItemTemplate = xDoxFieldTable.LineItemTemplate;
            // The template's own properties are copied first; master cells are appended one by one
            // after that, because each needs a new cell object.
            xDocFieldTableLineItemTemplate.CopyTo(trainingDataTableLineItemTemplate);

            var xDocTableLineItemTemplateMasterCells = xDocFieldTableLineItemTemplate.MasterCells;
            for (var y = 0; y <= xDocTableLineItemTemplateMasterCells.Count - 1; y++)
            {
                var templateCell = xDocTableLineItemTemplateMasterCells.get_ItemByIndex(y);
                XDoc.CscXDocTableCellTemplate newTemplateCell = new XDoc.CscXDocTableCellTemplateClass();
                templateCell.CopyTo(newTemplateCell);
                trainingDataTableLineItemTemplate.MasterCells.Append(newTemplateCell);
            }
            // Initialized is set last, after the master cells are in place.
            trainingDataTableLineItemTemplate.Initialized = xDocFieldTableLineItemTemplate.Initialized;
        }


        private static void CalculateMaxGapsToNeighborWords(XDoc.ICscXDocField field, XDoc.ICscXDocSubField subfield, XDoc.ICscXDocument xDoc)
        {
            // A field with no page or an out-of-range page gets no gap values, leaving the
            // sub-field's existing gaps unchanged.
            if (field.PageIndex < 0 || field.PageIndex >= xDoc.Pages.Count)
                return;

            var words = xDoc.GetWordsInRect(field.PageIndex, field.Left, field.Top, field.Width, field.Height);
            if (words.Count == 0)
                return;

            // The line of the first word in the rectangle is the reference line; words on other
            // lines are removed from the end backwards so removal does not shift indices still to
            // be checked.
            var skewedWordsLineIndex = words.get_ItemByIndex(0).LineIndex;

            //to check only words in the same line for Less and for MaxGap calculation
            for (var j = words.Count - 1; j >= 1; j--)
            {
                if (words.get_ItemByIndex(j).LineIndex != skewedWordsLineIndex)
                    words.Remove(j);
            }

            // exit if words are not aligned to x-axis enough. 
            var pastLeft = words.get_ItemByIndex(0).Left;
            // If any word starts left of the one before it, the words are not in reading order
            // (for example on skewed text), and no gaps are set.
            for (var j = 1; j <= words.Count - 1; j++)
            {
                if (words.get_ItemByIndex(j).Left < pastLeft)
                    return;
                pastLeft = words.get_ItemByIndex(j).Left;
            }

            var endWord = words.get_ItemByIndex(words.Count - 1);
            if (endWord.IndexInTextLine < xDoc.TextLines.get_ItemByIndex(skewedWordsLineIndex).Words.Count - 1) //not last word in the line
            {
                var rightNeighborWord = xDoc.TextLines.get_ItemByIndex(skewedWordsLineIndex).Words.get_ItemByIndex(endWord.IndexInTextLine + 1);
                // Gap is the space between the field's last word and the next word, less a 5-unit
                // margin, clamped at 0. Example: end word at Left 100, Width 40, neighbour at 160:
                // 160 - 140 - 5 = 15.
                subfield.MaxGapRight = Math.Max(0, rightNeighborWord.Left - (endWord.Left + endWord.Width) - 5);
            }

            var beginWord = words.get_ItemByIndex(0);
            if (beginWord.IndexInTextLine > 0) //not first word in the line
            {
                var leftNeighborWord = xDoc.TextLines.get_ItemByIndex(skewedWordsLineIndex).Words.get_ItemByIndex(beginWord.IndexInTextLine - 1);
                // Same rule on the left: begin word at 200, neighbour at Left 150, Width 30: 200 -
                // 180 - 5 = 15. The first word of a line gets no left gap.
                subfield.MaxGapLeft = Math.Max(0, beginWord.Left - (leftNeighborWord.Left + leftNeighborWord.Width) - 5);
            }
        }
    }
}
