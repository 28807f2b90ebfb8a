/*
 * A WPF user control that exposes the content of its lbMain element as a string Header property.
 */
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.UserControls {
	public partial class GroupHeaderControl : UserControl {
		public GroupHeaderControl() {
			InitializeComponent();
		}

		public string Header {
            get {
                // Content that is not a string is returned as its ToString text.
                return this.lbMain.Content.ToString();
            }
            set
            {
                this.lbMain.Content = value;
            }
		}
	}
}
