/*
 * Code-behind for the instructions grid. It exposes EditInstruction as a bindable command, runs
 * that command on the selected row when the grid is double-clicked, and stops column headers from
 * being dragged narrower than 100 units.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core.ProjectTree;

namespace Galtarix.ProjectBuilder.Panes.Details
{
    #region XAML

    /// <summary>
    /// Interaction logic for InstructionsView.xaml
    /// </summary>
    public partial class
        InstructionsView
    {
        #region Depedency Properties

        public static readonly DependencyProperty EditInstructionProperty =
            DependencyProperty.Register("EditInstruction", typeof (ICommand), typeof (InstructionsView),
                new PropertyMetadata(null));

        #endregion

        #region Properties

        public ICommand EditInstruction
        {
            get { return (ICommand) GetValue(EditInstructionProperty); }
            set { SetValue(EditInstructionProperty, value); }
        }

        #endregion

        #region Constructors

        public
            InstructionsView()
        {
            InitializeComponent();
            // Passing true makes the handler run even for drag events that the header thumb has
            // already marked handled.
            ResultsGrid.AddHandler(Thumb.DragDeltaEvent, new DragDeltaEventHandler(Thumb_DragDelta), true);
        }

        private void Thumb_DragDelta(object sender, DragDeltaEventArgs e)
        {
            Thumb v = e.OriginalSource as Thumb;
            if (v != null)
            {
                GridViewColumnHeader g = v.TemplatedParent as GridViewColumnHeader;
                // Example: dragging a column down to 80 snaps it back to 100, while 120 is left
                // alone.
                if (g != null && g.Column.ActualWidth < 100)
                {
                    g.Column.Width = 100;
                }
            }
        }

        #endregion

        #region Event Handlers

        private void ResultsGridMouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            // The command is null when nothing is bound. SelectedItem is passed as is, so it can
            // be null when no row is selected.
            if (EditInstruction != null)
            {
                EditInstruction.Execute(ResultsGrid.SelectedItem);
            }
        }

        #endregion
    }

    #endregion
}
