/*
 * A WPF spin box built on RangeBase, whose Value is kept in sync with an editable text box from
 * the control template and is stepped by two repeat buttons or the mouse wheel. OnApplyTemplate
 * locates the template parts and hooks their events, so every handler here depends on it having
 * run first. Typed text is parsed, clamped to Minimum/Maximum and pushed into Value as the user
 * types, and the text is rewritten in "F" + Precision format on focus loss, on steps and on
 * outside Value changes. Two flags keep those two directions from triggering each other.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;

namespace Galtarix.Shared.WPF
{
	/// <summary>
	/// The template must name its parts with these strings. The control does nothing interactive
	/// without the text box, since the step and wheel handlers use it directly.
	/// </summary>
	[TemplatePart(Name = NUMERICTEXTBOX_PART, Type = typeof(TextBox))]
	[TemplatePart(Name = INCREASEBUTTON_PART, Type = typeof(RepeatButton))]
	[TemplatePart(Name = DECREASEBUTTON_PART, Type = typeof(RepeatButton))]
	public class NumericUpDown : RangeBase
	{
		private const string NUMERICTEXTBOX_PART = "PART_NumericTextBox";
		private const string INCREASEBUTTON_PART = "PART_IncreaseButton";
		private const string DECREASEBUTTON_PART = "PART_DecreaseButton";

		private TextBox _numericTextBox;
		private RepeatButton _increaseButton;
		private RepeatButton _decreaseButton;

		/// <summary>
		/// Set while the text box is rewritten after clamping, so OnTextChanged ignores the change
		/// it caused itself.
		/// </summary>
		private bool _ignoreEvents;
		/// <summary>
		/// Set while OnTextChanged assigns Value, so OnValueChanged leaves the user's partly typed
		/// text unformatted.
		/// </summary>
		private bool _ignoreFormat;

		public static readonly DependencyProperty IncrementProperty = DependencyProperty.Register(
			"Increment", 
			typeof(double), 
			typeof(NumericUpDown),
			new FrameworkPropertyMetadata(null));

		/// <summary>
		/// When true, focusing the text box or clicking into it while unfocused selects all of its
		/// text.
		/// </summary>
		public static readonly DependencyProperty SelectAllOnGotFocusProperty = DependencyProperty.Register(
			"SelectAllOnGotFocus",
			typeof(bool),
			typeof(NumericUpDown),
			new UIPropertyMetadata(true));

		/// <summary>
		/// Number of decimal places in the displayed text, used as the "F" format precision.
		/// </summary>
		public static readonly DependencyProperty PrecisionProperty = DependencyProperty.Register(
			"Precision",
			typeof(int),
			typeof(NumericUpDown),
			new UIPropertyMetadata(1));

		public double Increment
		{
			get
			{
				return (double)GetValue(IncrementProperty);
			}

			set
			{
				SetValue(IncrementProperty, value);
			}
		}

		public bool SelectAllOnGotFocus
		{
			get
			{
				return (bool)GetValue(SelectAllOnGotFocusProperty);
			}

			set
			{
				SetValue(SelectAllOnGotFocusProperty, value);
			}
		}

		public int Precision
		{
			get
			{
				return (int)GetValue(PrecisionProperty);
			}

			set
			{
				SetValue(PrecisionProperty, value);
			}
		}

		public NumericUpDown()
		{
			// Starts with the full double range, so there is no clamping until a caller narrows
			// it.
			Minimum = double.MinValue;
			Maximum = double.MaxValue;

			Value = 0.0;
			Increment = 1.0;
			Precision = 1;
		}

		static NumericUpDown()
		{
			DefaultStyleKeyProperty.OverrideMetadata(
				typeof(NumericUpDown),
				new FrameworkPropertyMetadata(typeof(NumericUpDown)));
		}

		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			if (Template != null)
			{
				_numericTextBox = Template.FindName(NUMERICTEXTBOX_PART, this) as TextBox;

				if (_numericTextBox != null)
				{
					_numericTextBox.IsReadOnly = false;
					_numericTextBox.Text = ConvertValueToText();
					_numericTextBox.TextChanged += OnTextChanged;
					_numericTextBox.GotFocus += OnNumericTextBoxGotFocus;
					_numericTextBox.LostFocus += OnNumericTextBoxLostFocus;
					_numericTextBox.PreviewMouseLeftButtonDown += OnNumericTextBoxPreviewMouseLeftButtonDown;
					_numericTextBox.MouseWheel += OnMouseWheel;
				}

				// Outside assignments to Value then update the displayed text.
				ValueChanged += OnValueChanged;

				_increaseButton = Template.FindName(INCREASEBUTTON_PART, this) as RepeatButton;
				_decreaseButton = Template.FindName(DECREASEBUTTON_PART, this) as RepeatButton;

				if (_increaseButton != null)
				{
					_increaseButton.Click += OnIncreaseButtonClick;
					_increaseButton.MouseWheel += OnMouseWheel;
				}

				if (_decreaseButton != null)
				{
					_decreaseButton.Click += OnDecreaseButtonClick;
					_decreaseButton.MouseWheel += OnMouseWheel;
				}
			}
		}

		private string ConvertValueToText()
		{
			// For example, Value 3 with Precision 2 gives "3.00".
			return Value.ToString("F" + Precision);
		}

		private double ConvertTextToValue(string text)
		{
			if (string.IsNullOrEmpty(text))
			{
				return 0.0;
			}

			// A lone minus sign is the start of a negative number, so the current Value is kept
			// rather than the text being treated as invalid.
			if (text.Equals("-"))
			{
				return Value;
			}

			double result;

			// Unparsable text is replaced by the formatted current Value, which is also returned,
			// so bad input reverts.
			if (!double.TryParse(text, out result))
			{
				_numericTextBox.Text = ConvertValueToText();

				return Value;
			}
			else
			{
				return result;
			}
		}

		protected void DoIncrement()
		{
			// Text the user typed is taken as the starting point before stepping.
			Value = ConvertTextToValue(_numericTextBox.Text);

			// RangeBase coerces Value into Minimum..Maximum, so a step near the edge stops at
			// Maximum. For example, 9.5 + 1 with Maximum 10 gives 10.
			if (Value < Maximum)
			{
				Value += Increment;
				_numericTextBox.Text = ConvertValueToText();
			}
		}

		protected void DoDecrement()
		{
			Value = ConvertTextToValue(_numericTextBox.Text);

			if (Value > Minimum)
			{
				Value -= Increment;
				_numericTextBox.Text = ConvertValueToText();
			}
		}

		protected void OnMouseWheel(object sender, MouseWheelEventArgs e)
		{
			// Only react to mouse wheel if _numericTextBox has focus
			if (_numericTextBox.IsFocused)
			{
				// A negative delta (wheel toward the user) decrements. A zero delta changes
				// nothing but the event is still marked handled.
				if (e.Delta < 0)
				{
					DoDecrement();
				}
				else if (0 < e.Delta)
				{
					DoIncrement();
				}
				e.Handled = true;
			}
		}

		// If _numericTextBox has no focus yet, focus it, select its text on left mouse click and block the event
		private void OnNumericTextBoxPreviewMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			if (!_numericTextBox.IsFocused && SelectAllOnGotFocus)
			{
				_numericTextBox.Focus();
				_numericTextBox.SelectAll();
				// Handling the press stops the click from placing the caret and clearing the
				// selection just made.
				e.Handled = true;
			}
		}

		protected void OnNumericTextBoxLostFocus(object sender, RoutedEventArgs e)
		{
			TextBox tb = sender as TextBox;

			if (tb == null)
			{
				return;
			}

			// Normalizes whatever was typed into the formatted text once editing ends.
			Value = ConvertTextToValue(tb.Text);
			_numericTextBox.Text = ConvertValueToText();
		}

		protected void OnNumericTextBoxGotFocus(object sender, RoutedEventArgs e)
		{
			if (SelectAllOnGotFocus)
			{
				_numericTextBox.SelectAll();
			}
		}

		protected void OnDecreaseButtonClick(object sender, RoutedEventArgs e)
		{
			// Focusing first means later wheel turns over the buttons also step the value, since
			// OnMouseWheel acts only while the text box is focused.
			_numericTextBox.Focus();
			DoDecrement();
		}

		protected void OnIncreaseButtonClick(object sender, RoutedEventArgs e)
		{
			_numericTextBox.Focus();
			DoIncrement();
		}

		private void OnTextChanged(object sender, TextChangedEventArgs e)
		{
			if (_ignoreEvents)
			{
				return;
			}

			var tb = sender as TextBox;

			if (tb == null)
			{
				return;
			}

			double calculatedValue = ConvertTextToValue(tb.Text);
			bool cropped = false;

			// For example, with Maximum 10, typing "25" sets Value to 10 and the text to "10.0".
			if (calculatedValue < Minimum)
			{
				calculatedValue = Minimum;
				cropped = true;
			}
			else if (calculatedValue > Maximum)
			{
				calculatedValue = Maximum;
				cropped = true;
			}

			_ignoreFormat = true;
			Value = calculatedValue;
			_ignoreFormat = false;

			if (cropped)
			{
				_ignoreEvents = true;
				// The text is rewritten only when clamping changed the number, so valid input
				// keeps its caret and partial form.
				tb.Text = ConvertValueToText();
				_ignoreEvents = false;
			}
		}

		private void OnValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
		{
			var range = sender as RangeBase;

			if (range == null)
			{
				return;
			}

			if (!_ignoreFormat && _numericTextBox != null)
			{
				_numericTextBox.Text = ConvertValueToText();
			}
		}
	}
}
