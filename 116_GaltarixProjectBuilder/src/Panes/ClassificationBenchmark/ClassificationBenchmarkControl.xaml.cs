/*
 * A WPF pane for a classification benchmark that registers itself as the
 * IClassificationBenchmarkView service once loaded and handles small presentation details of its
 * toolbar, zoom popup and views combo box. MyPopup, a Popup subclass, stops the click that closes
 * it from reaching the elements beneath.
 */
using Galtarix.Cascade.Extensions.ViewModels;
using Galtarix.ProjectBuilder.ViewModels;
using Galtarix.Shared;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Shared.WPF.Services;
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Galtarix.Shared.WPF;
using System.Windows.Controls.Primitives;
using Galtarix.ProjectBuilder.Core.Services;

namespace Galtarix.ProjectBuilder.Panes.ClassificationBenchmark {
    /// <summary>
    /// Interaction logic for ClassificationBenchmarkControl.xaml
    /// </summary>
    public partial class ClassificationBenchmarkControl : UserControl, IClassificationBenchmarkView {
        #region Constructor
        public ClassificationBenchmarkControl() {
            InitializeComponent();
            // Registration waits for Loaded, so the locator hands out this instance only after its
            // visual tree exists.
            Loaded += (sender, args) => {
                ServiceLocator.ReplaceServiceByRuntimeType(typeof(IClassificationBenchmarkView), this);
            };
        }
        #endregion Constructor

        #region Event handlers
        #region Zoom & Info Popups END
        private void popZoom_Closed(object sender, EventArgs e) {
            // Keeps the toggle button in step when the popup closes by itself, such as on an
            // outside click.
            btnZoom.IsChecked = false;
        }
        #endregion Zoom & Info Popups END

        private void toolBar1_Loaded(object sender, RoutedEventArgs e) {
            ToolBar toolBar = sender as ToolBar;
            // Hiding the template's overflow grid removes the overflow toggle; a template without
            // that part is left unchanged.
            FrameworkElement overflowGrid
                = toolBar.Template.FindName("OverflowGrid", toolBar) as FrameworkElement;
            if (null != overflowGrid) {
                overflowGrid.Visibility = Visibility.Collapsed;
            }
        }
        private void tbH_Click(object sender, RoutedEventArgs e) {
            tbar.Focus();
        }
        private void classificationBenchmarkControl1_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e) {
            // A context menu does not inherit the control's DataContext, so it is copied across to
            // keep the menu's bindings working.
            classificationBenchmarkControl1.ContextMenu.DataContext = DataContext;
        }
        #endregion Event Handlers

        private void viewsCombo_Loaded(object sender, RoutedEventArgs e) {
            // Only an empty selection gets the placeholder, which is the Tag text shown in the
            // first TextBlock.
            var cb = sender as ComboBox; if (cb.SelectedIndex != -1) return;
            TextBlock textbox = cb.FindVisualChildren<TextBlock>().FirstOrDefault();
            if (null != textbox) {
                textbox.Text = cb.Tag == null ? "" : cb.Tag.ToString();
                var c = textbox.Foreground;
                // Already gray means the placeholder was applied, so gray must not be captured as
                // the colour to restore.
                if (c == SystemColors.GrayTextBrush) return;
                textbox.Foreground = SystemColors.GrayTextBrush;
                EventHandler restore = null;
                // The handler unsubscribes itself, so the original brush comes back once, on the
                // first drop-down opening.
                restore = (o, args) => { textbox.Foreground = c; cb.DropDownOpened -= restore; };
                cb.DropDownOpened += restore;
            }
        }

        private void btnZoom_Checked(object sender, RoutedEventArgs e) {
            if (btnZoom.IsChecked == false) popZoom.IsOpen = false;
        }

        public int GetTopToolboxHeight() {
            // Cast truncates the height to whole pixels, and it is 0 before layout.
            return (int)this.tbar.ActualHeight;
        }
        public string FriendlyName => "CBench View";
    }

    public class MyPopup : Popup {
        protected override void OnPreviewMouseLeftButtonDown(MouseButtonEventArgs e) {
            var wasMouseCaptured = this.IsOpen; // was open before mouse down

            // Base handling may close the popup, which is why IsOpen is compared before and after.
            base.OnPreviewMouseLeftButtonDown(e);

            if (wasMouseCaptured && !this.IsOpen) {
                // the click that closed the popup must not reach the window below
                e.Handled = true;
            }
        }
    }
}
