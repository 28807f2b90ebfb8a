using System.Collections.Generic;
using IXDoc = Galtarix.Cascade.XDoc;
using ProjectPoco = Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Extensions
{
    /// <summary>
    /// Provides extension members for an xDocField
    /// </summary>
    public static class CscXDocFieldExtensions
    {
        /// <summary>
        /// Clears the for extraction training.
        /// </summary>
        /// <param name="cscXDocField">The CSC xDocField</param>
        public static void ClearForExtractionTraining(this IXDoc.CscXDocField cscXDocField)
        {
            IXDoc.CscXDocWords words = cscXDocField.Words;

            // Words are removed from the last index down. Removing upward would shift the later
            // words and skip every second one.
            for (int wordIndex = words.Count - 1; wordIndex >= 0; --wordIndex)
                words.Remove(wordIndex);

            cscXDocField.Text = string.Empty;

            cscXDocField.Keywords.Clear();

            // A value of -1 marks the position and page as unset. Because these usually differ
            // from the Original values, IsExtractionTrainingNeeded then reports true.
            cscXDocField.Left = -1;
            cscXDocField.Top = -1;
            cscXDocField.Width = -1;
            cscXDocField.Height = -1;
            cscXDocField.PageIndex = -1;
        }

        /// <summary>
        /// Ensures keywords to be detected for the field
        /// </summary>
        /// <param name="cscXDocField">Current xdoc field</param>
        /// <param name="cscXDocument">Current document</param>
        /// <param name="trainableExtractionMethod">CSC trainable extraction method</param>
        public static void DetectKeywords(this IXDoc.ICscXDocField cscXDocField, IXDoc.CscXDocument cscXDocument, ProjectPoco.ICscTrainableExtractionMethod trainableExtractionMethod)
        {
            if (trainableExtractionMethod == null)
                return;

            // A result of -1 means the locator type could not be read, and no keywords are
            // detected in that case.
            var subFieldIndex = GetSubFieldIndexFromLocatorType(cscXDocField);

            if (subFieldIndex == -1)
                return;

            trainableExtractionMethod.DetectKeywords(cscXDocument, cscXDocField.Index, subFieldIndex);
        }

        public static int GetSubFieldIndexFromLocatorType(this IXDoc.ICscXDocField cscXDocField)
        {
            string locatorType = cscXDocField.LocatorType;

            if (string.IsNullOrEmpty(locatorType))
                return -1;
    
            // The locator type must have two or three colon-separated parts, with the sub-field
            // index second. For example, "X:2" gives 2 and "X:2:Y" gives 2, while "X" or "A:B:C:D"
            // give -1.
            string[] data = locatorType.Split(':');

            if ((data.Length < 2) || (data.Length > 3))
                return -1;

            try
            {
                // Only a FormatException is caught. A number too large for an int raises an
                // OverflowException, which is passed to the caller.
                return System.Convert.ToInt32(data[1]);
            }
            catch (System.FormatException)
            {
                return -1;
            }
        }

        /// <summary>
        /// Is extraction training needed for this field.
        /// </summary>
        /// <param name="cscXDocField">The CscXDocField.</param>
        /// <returns>True if extraction training needed for this field otherwise False.</returns>
        public static bool IsExtractionTrainingNeeded(this IXDoc.ICscXDocField cscXDocField)
        {
            // Training is needed when the field is flagged, or when its position, size or page
            // differs from the original.
            return cscXDocField.TrainingNeeded ||
                   cscXDocField.OriginalLeft != cscXDocField.Left ||
                   cscXDocField.OriginalTop != cscXDocField.Top ||
                   cscXDocField.OriginalWidth != cscXDocField.Width ||
                   cscXDocField.OriginalHeight != cscXDocField.Height ||
                   cscXDocField.OriginalPageIndex != cscXDocField.PageIndex;
        }

        /// <summary>
        /// Gets the suggested and definitive properties changes
        /// </summary>
        /// <param name="current">The current.</param>
        /// <returns>A generator with suggested and definitive change</returns>
        public static IEnumerable<IXDoc.CscXDocPropertyChanges> GetPropertyChanges(this IXDoc.CscXDocField current)
        {
            // The count is read once before the loop. Changes added during enumeration are not
            // returned, and removing changes can make the index run past the end.
            var trackedPropertyChangesCount = current.TrackedPropertyChanges.Count;

            for (var propertyChangesIndex = 0; propertyChangesIndex < trackedPropertyChangesCount; propertyChangesIndex++)
            {
                yield return current.TrackedPropertyChanges[propertyChangesIndex];
            }
        }
    }
}
