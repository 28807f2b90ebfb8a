/*
 * The constructor builds a fixed two-line layout once, and Title and Description write straight
 * into its text blocks; the tool tip's Content is that stack panel.
 */
using System.Windows;
using System.Windows.Controls;

namespace Galtarix.Transformation.UI.Controls
{
    /// <summary>
    /// A tool tip with a bold title line above a wrapped description (built by Behavior.ToolTip).
    /// </summary>
    public class MultiLineToolTip : System.Windows.Controls.ToolTip
    {
        private readonly TextBlock _title = new TextBlock { FontWeight = FontWeights.Bold };
        /// <summary>
        /// The 400 limit makes long descriptions wrap instead of widening the tool tip.
        /// </summary>
        private readonly TextBlock _description = new TextBlock { TextWrapping = TextWrapping.Wrap, MaxWidth = 400 };

        public MultiLineToolTip()
        {
            var panel = new StackPanel();
            panel.Children.Add(_title);
            panel.Children.Add(_description);
            Content = panel;
        }

        public string Title
        {
            get { return _title.Text; }
            set
            {
                _title.Text = value;
                // Collapsing an empty title removes its line, so only the description shows.
                _title.Visibility = string.IsNullOrEmpty(value) ? Visibility.Collapsed : Visibility.Visible;
            }
        }

        public string Description
        {
            get { return _description.Text; }
            set { _description.Text = value; }
        }
    }
}
