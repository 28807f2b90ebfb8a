/*
 * Static helpers that check multi-binding converter input and pair the PageRecognizer from its
 * first entry with a caller-supplied selection list.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.ProjectBuilder.DocumentSetUI.Converters {
    public class ConverterInputToOcrCommandOptionsConverter {

        /// <summary>
        /// Needs at least two entries, and both must be bound, although only the first is read
        /// afterwards.
        /// </summary>
        public static bool TestForAllValuesSet(Object[] converterInput) {
            if (converterInput[0] == DependencyProperty.UnsetValue ||    // DataContext on a view is PageRecognizer
                converterInput[1] == DependencyProperty.UnsetValue) {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Every failure returns a tuple with both parts null, so callers can test either part. On
        /// success the given list is returned as is, not copied.
        /// </summary>
        public static Tuple<List<T>, PageRecognizer> ConvertInputToOcrTuple<T>(Object[] converterInput, List<T> selectedItems) {
            if (!TestForAllValuesSet(converterInput)) {
                return new Tuple<List<T>, PageRecognizer>(null, null);
            }
            var pageRecognizer = converterInput[0] as PageRecognizer;
            if (pageRecognizer == null) {
                return new Tuple<List<T>, PageRecognizer>(null, null);
            }
            var items = selectedItems;
            if (items == null) {
                return new Tuple<List<T>, PageRecognizer>(null, null);
            }
            return new Tuple<List<T>, PageRecognizer>(items, pageRecognizer);
        }
    }
}
