/*
 * Picks an icon resource for a document subset row from a multi-binding. values[0] is the
 * DocumentSubSetViewModel, values[1] is the parent set's default subset name, and values[2] is the
 * excluded-from-training flag. Convert derives four booleans from these, and GetSubSetState
 * reduces them to a SubSetIconType. The enum member's name is then used as the key into the Items
 * dictionary filled from XAML.
 */
using System;
using System.Globalization;
using System.Resources;
using System.Windows;
using System.Windows.Data;
using System.Windows.Markup;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;

namespace Galtarix.ProjectBuilder.Converters
{
    /// <summary>
    /// ContentProperty lets the XAML content of the converter element fill Items directly. Each
    /// child resource is then looked up by a SubSetIconType member name.
    /// </summary>
    [ContentProperty("Items")]
    public class EnumToObjectConverter : IMultiValueConverter
    {
        public ResourceDictionary Items { get; set; }

        /// <summary>
        /// Sets without default-subset support always show Normal. In a non-training set only the
        /// default flag matters. In a training set the default and excluded flags combine: default
        /// and excluded gives DefaultAndTuningExcluded, and excluded alone gives TuningExcluded.
        /// </summary>
        private DocumentSubSetViewModel.SubSetIconType GetSubSetState(bool isDefault, bool isExcludedFromTraining, bool isTrainingSet, bool supportsDefaultSubSet)
        {
            if(!supportsDefaultSubSet)
            {
                return DocumentSubSetViewModel.SubSetIconType.Normal;
            }
            if(!isTrainingSet)
            {
                if(isDefault)
                {
                    return DocumentSubSetViewModel.SubSetIconType.TuningAndDefaultSampleSet;
                }
                else
                {
                    return DocumentSubSetViewModel.SubSetIconType.Normal;
                }
            }
            if(isDefault && isExcludedFromTraining)
            {
                return DocumentSubSetViewModel.SubSetIconType.DefaultAndTuningExcluded;
            }
            if(!isDefault && isExcludedFromTraining)
            {
                return DocumentSubSetViewModel.SubSetIconType.TuningExcluded;
            }
            if(isDefault && !isExcludedFromTraining)
            {
                return DocumentSubSetViewModel.SubSetIconType.TuningAndDefaultSampleSet;
            }
            if (!isDefault && !isExcludedFromTraining)
            {
                return DocumentSubSetViewModel.SubSetIconType.Normal;
            }
                    return DocumentSubSetViewModel.SubSetIconType.none;
        }

        public object Convert(object[] values, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            bool isTrainingSet = false;
            // When values[0] is not a subset view model, all three derived flags stay false, so
            // GetSubSetState returns Normal.
            DocumentSubSetViewModel dss = values[0] as DocumentSubSetViewModel;
            if(dss != null)
            {
                isTrainingSet = dss.ParentDocumentSetVm.IsTrainingSet;
            }
            bool supportsDefaultSubSet = false;
            if (dss != null)
            {
                supportsDefaultSubSet = dss.ParentDocumentSetVm.SupportsDefaultSubSet;
            }
            bool isDefault = false;
            string defaultSubSetName = values[1] as string;
            if (dss != null)
            {
                // The subset counts as the default only when its Name equals the string in
                // values[1] exactly, using ordinal, case-sensitive string equality.
                isDefault = (defaultSubSetName == dss.Name);
            }

            var isExcludedFromTraining = (bool)values[2];

            DocumentSubSetViewModel.SubSetIconType enumValue = GetSubSetState(isDefault, isExcludedFromTraining, isTrainingSet, supportsDefaultSubSet);
            // Enum.GetName returns null for a value with no named member, which sends control to
            // the fallback lookup below.
            string enumName = Enum.GetName(enumValue.GetType(), enumValue);
            if (enumName != null)
            {
                return Items[enumName];
            }
            // default case
            return Items[0];
        }

        public object[] ConvertBack(object value, Type[] targetTypes, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
