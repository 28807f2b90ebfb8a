namespace Galtarix.ProjectBuilder.UserControls
{
	using System.Windows;
	using System.Windows.Controls;
	using System.Windows.Media.Imaging;

	/// <summary>
	/// HeaderControl custom control
	/// </summary>
	public class HeaderControl : ContentControl
	{
		/// <summary>
		/// Registers the dependency property Header.
		/// </summary>
		public static readonly DependencyProperty HeaderProperty = DependencyProperty.Register("Header", typeof(string), typeof(HeaderControl), new UIPropertyMetadata("HEADER"));

		/// <summary>
		/// Registers the dependency property ParentName1.
		/// </summary>
		public static readonly DependencyProperty ParentName1Property = DependencyProperty.Register("ParentName1", typeof(string), typeof(HeaderControl), new UIPropertyMetadata(string.Empty));

		/// <summary>
		/// Registers the dependency property ParentName2.
		/// </summary>
		public static readonly DependencyProperty ParentName2Property = DependencyProperty.Register("ParentName2", typeof(string), typeof(HeaderControl), new UIPropertyMetadata(string.Empty));

		/// <summary>
		/// Registers the dependency property ParentName3.
		/// </summary>
		public static readonly DependencyProperty ParentName3Property = DependencyProperty.Register("ParentName3", typeof(string), typeof(HeaderControl), new UIPropertyMetadata(string.Empty));

		/// <summary>
		/// Registers the dependency property ParentUrl.
		/// </summary>
		public static readonly DependencyProperty ParentUrlProperty = DependencyProperty.Register("ParentUrl", typeof(string), typeof(HeaderControl), new UIPropertyMetadata(string.Empty));

		/// <summary>
		/// Registers the dependency property BitmapSource.
		/// </summary>
		public static readonly DependencyProperty BitmapSourceProperty = DependencyProperty.Register("BitmapSource", typeof(BitmapSource), typeof(HeaderControl), new UIPropertyMetadata(null));

		/// <summary>
		/// Initializes static members of the <see cref="HeaderControl" /> class.
		/// </summary>
		static HeaderControl()
		{
			// Points the default style key at this type, so the control takes its template from a
			// style keyed by HeaderControl in the theme; without it the plain ContentControl style
			// would be used and none of the header, parent names or icon would be drawn.
			DefaultStyleKeyProperty.OverrideMetadata(typeof(HeaderControl), new FrameworkPropertyMetadata(typeof(HeaderControl)));
		}

		/// <summary>
		/// Gets or sets the Header value
		/// </summary>
		public string Header
		{
			// The registered default is "HEADER", so an unset header shows that text rather than
			// an empty string.
			get { return (string)this.GetValue(HeaderProperty); }
			// The wrapper only calls SetValue; bindings, styles and animations set the dependency
			// property directly and skip this setter, so logic added here would not always run.
			set { this.SetValue(HeaderProperty, value); }
		}

		/// <summary>
		/// Gets or sets the ParentUrl value
		/// </summary>
		public string ParentUrl
		{
			// Defaults to an empty string, not null, so template bindings on the link address get
			// a string even when nothing is set.
			get { return (string)this.GetValue(ParentUrlProperty); }
			set { this.SetValue(ParentUrlProperty, value); }
		}

		/// <summary>
		/// Gets or sets the ParentName1 value
		/// </summary>
		public string ParentName1
		{
			// All three parent names default to an empty string; a template that hides empty names
			// can leave any of them unset.
			get { return (string)this.GetValue(ParentName1Property); }
			set { this.SetValue(ParentName1Property, value); }
		}

		/// <summary>
		/// Gets or sets the ParentName2 value
		/// </summary>
		public string ParentName2
		{
			get { return (string)this.GetValue(ParentName2Property); }
			set { this.SetValue(ParentName2Property, value); }
		}

		/// <summary>
		/// Gets or sets the ParentName3 value
		/// </summary>
		public string ParentName3
		{
			get { return (string)this.GetValue(ParentName3Property); }
			set { this.SetValue(ParentName3Property, value); }
		}

		/// <summary>
		/// Gets or sets the header icon
		/// </summary>
		public BitmapSource BitmapSource
		{
			// Defaults to null, so the template must cope with a header that has no icon.
			get { return (BitmapSource)GetValue(BitmapSourceProperty); }
			set { SetValue(BitmapSourceProperty, value); }
		}
	}
}
