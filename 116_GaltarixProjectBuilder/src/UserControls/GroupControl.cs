namespace Galtarix.ProjectBuilder.UserControls
{
	using System.Windows;
	using System.Windows.Controls;

	/// <summary>
	/// GroupControl custom control
	/// </summary>
	public class GroupControl : ContentControl
	{
		/// <summary>
		/// Registers the dependency property HeaderIcon.
		/// </summary>
		public static readonly DependencyProperty HeaderIconProperty = DependencyProperty.Register("HeaderIcon", typeof(string), typeof(GroupControl), new UIPropertyMetadata(null));

		/// <summary>
		/// Registers the dependency property Header.
		/// </summary>
		public static readonly DependencyProperty HeaderProperty = DependencyProperty.Register("Header", typeof(string), typeof(GroupControl), new UIPropertyMetadata("HEADER"));

		/// <summary>
		/// Initializes static members of the <see cref="GroupControl" /> class.
		/// </summary>
		static GroupControl()
		{
			// Without this default style key the GroupControl style in the theme is never applied
			// and the header and icon are not shown.
			DefaultStyleKeyProperty.OverrideMetadata(typeof(GroupControl), new FrameworkPropertyMetadata(typeof(GroupControl)));
		}

		/// <summary>
		/// Gets or sets the HeaderIcon value
		/// </summary>
		public string HeaderIcon
		{
			// Held as a string and null by default, so the template decides how it becomes an icon
			// and must allow for it being absent.
			get { return (string)this.GetValue(HeaderIconProperty); }
			set { this.SetValue(HeaderIconProperty, value); }
		}

		/// <summary>
		/// Gets or sets the Header value
		/// </summary>
		public string Header
		{
			// Unset, this shows "HEADER".
			get { return (string)this.GetValue(HeaderProperty); }
			set { this.SetValue(HeaderProperty, value); }
		}
	}
}
