using System;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Data;
using Galtarix.Cascade.Project;
using Galtarix.ProjectBuilder.Core;
using Galtarix.ProjectBuilder.Core.ViewModels;

namespace Galtarix.ProjectBuilder.Converters
{
    /// <summary>
    /// Builds the classifier list for the benchmark screen and keeps one shared collection alive,
    /// so the bound list is edited in place rather than replaced.
    /// </summary>
    public class ClassBenchViewsConverter : IMultiValueConverter
    {
        // NOTE: using a global element instead of each instance's element would allow better memorization
        //       since each instance is different in this case it is useless.
        private static readonly ObservableCollection<ICscView> LastResult = new ObservableCollection<ICscView>();

        public object Convert(object[] value, Type targetType, object parameter, CultureInfo culture)
        {
            // Expects the view model, then a bool; a missing project or a false flag returns the
            // previous list unchanged.
            if (!(value[0] is ClassificationBenchmarkViewModel) ||
                ((ClassificationBenchmarkViewModel)value[0]).Project == null ||
                !(bool)value[1])
            {
                // The cast of value[1] throws if that binding is not a bool.
                return LastResult;
            }

            ClassificationBenchmarkViewModel vm = (ClassificationBenchmarkViewModel)value[0];

            var newList = new System.Collections.Generic.List<ICscView>();
            ICscView cscView;

            // do not insert top level layout classifier if it does not exists (LayoutClassificationType::None)
            if (vm.Project.LayoutClassificationType != CscLayoutClassificatonType.ClsLayoutClassificatonNone)
            {
                cscView = vm.Project.GetTopLevelLayoutClassifier();
                if (cscView != null)
                {
                    newList.Add(cscView);
                }
            }

            // do the same for top level content classifier
            if (vm.Project.ContentClassificationType != CscContentClassificationType.ClsContentClassificationNone)
            {
                cscView = vm.Project.GetTopLevelContentClassifier();
                if (cscView != null)
                {
                    newList.Add(cscView);
                }
            }

            // add the remaining views
            for (int i = 0; i < vm.Project.SubTreeClassifiers.Count; i++)
            {
                newList.Add(vm.Project.SubTreeClassifiers.ItemByIndex[i]);
            }

            // remove views that no longer exist
            LastResult.Where(old => !newList.Any(item => item.Name == old.Name && item.ClassID == old.ClassID)).ToList().ForEach(c => LastResult.Remove(c));

            // merge all the views
            newList.ForEach(item =>
            {
                // Items already present keep their place; only new ones are appended, so the order
                // of survivors may differ from newList.
                if (LastResult.Count(old => old.Name == item.Name && old.ClassID == item.ClassID) == 0)
                {
                    LastResult.Add(item);
                }
            });

            return LastResult;
        }

        public object[] ConvertBack(object value, Type[] targetType, object parameter, CultureInfo culture)
        {
            // Passes the selected item back and resets the flag binding to false.
            return new object[] { value, false };
        }
    }
}
