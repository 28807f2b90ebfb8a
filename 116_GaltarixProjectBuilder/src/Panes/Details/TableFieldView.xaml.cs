/*
 * Detail editor whose DataContext is a table field, cast to ITableField and, for locator actions,
 * to IClassField. A flag decides whether the validation group and the statistics checkbox are
 * visible. Handlers run the field's go-to-locator command and push the field's chosen locator and
 * table model back into their combo boxes. Column headers cannot be dragged narrower than 60
 * units.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using Galtarix.ProjectBuilder.Converters;
using Galtarix.ProjectBuilder.Core.ProjectTree;

namespace Galtarix.ProjectBuilder.Panes.Details
{
    /// <summary>
    /// Interaction logic for TableFieldView.xaml
    /// </summary>
    public partial class
        TableFieldView
    {
        private bool _isKtmProjectBuilder;

        public
            TableFieldView()
        {
            InitializeComponent();

            //to keep the right hand side column (e.g. min Height) visible when resizing the left column
            _isKtmProjectBuilder = true;
            // True here means the handler also receives drag deltas the header thumb has already
            // handled.
            columnGrid.AddHandler(Thumb.DragDeltaEvent, new DragDeltaEventHandler(Thumb_DragDelta), true);
        }

        private void Thumb_DragDelta(object sender, DragDeltaEventArgs e)
        {
            Thumb v = e.OriginalSource as Thumb;
            if (v != null)
            {
                GridViewColumnHeader g = v.TemplatedParent as GridViewColumnHeader;
                // Example: a column dragged to 45 is reset to 60.
                if (g != null && g.Column.ActualWidth < 60)
                {
                    g.Column.Width = 60;
                }
            }
        }

        public bool IsKtmProjectBuilder
        {
            get { return _isKtmProjectBuilder; }
            set
            {
                _isKtmProjectBuilder = value;
                // Visibility is reapplied on every set. The constructor writes the field directly,
                // so the controls only change once the property is assigned.
                SetGroupVisibility();
            }
        }

        private void SetGroupVisibility()
        {
            // The converter turns the flag into a Visibility value that both controls share.
            BoolToVisibilityConverter boolToVisibilityConverter = new BoolToVisibilityConverter();
            //not visible for Galtarix Transformation
            Visibility visibility =
                (Visibility)boolToVisibilityConverter.Convert(_isKtmProjectBuilder, typeof(Visibility), null, null);
            GroupValidation.Visibility = visibility;
            chkUseForStatistics.Visibility = visibility;
        }

        private void
            Url_Click(object sender, RoutedEventArgs e)
        {
            if (DataContext != null)
            {
                // The cast throws if DataContext is anything other than an ITableField.
                ITableField rtField = (ITableField)DataContext;
                ((IClassField)rtField).GotoLocatorCommand.Execute(null);
            }
        }

        private void
            cbLoc_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (DataContext != null && cbLoc.SelectedItem != null)
            {
                ITableField rtField = (ITableField)DataContext;
                // Whenever a locator is picked, the combo box is set back to the field's
                // SelectedLocator. The null check on SelectedItem skips cleared selections.
                cbLoc.SelectedValue = ((IClassField)rtField).SelectedLocator;
            }
        }

        private void
            cbMod_OnSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (DataContext != null && cbMod.SelectedItem != null)
            {
                ITableField rtField = (ITableField)DataContext;
                // This applies the same reset as the locator box, using the field's
                // SelectedTableModel.
                cbMod.SelectedValue = rtField.SelectedTableModel;
            }
        }
    }
}
