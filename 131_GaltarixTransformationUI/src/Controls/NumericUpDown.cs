/*
 * A numeric spin box built on RangeBase that edits a double through a templated text box and two
 * repeat buttons. OnApplyTemplate looks up the three parts and wires their events. Typing is
 * parsed into Value and clamped to Minimum and Maximum, while the buttons and mouse wheel step
 * Value by Increment. Every change of Value from outside rewrites the text with Precision
 * decimals. Two flags stop the text handler and the value handler from re-triggering each other.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;

namespace Galtarix.Transformation.UI.Controls
{
    [TemplatePart(Name = "PART_NumericTextBox", Type = typeof(TextBox))]
    [TemplatePart(Name = "PART_IncreaseButton", Type = typeof(RepeatButton))]
    [TemplatePart(Name = "PART_DecreaseButton", Type = typeof(RepeatButton))]
    public class NumericUpDown : RangeBase
    {
        private TextBox _numericTextBox = null;
        private RepeatButton _increaseButton = null;
        private RepeatButton _decreaseButton = null;

        /// <summary>
        /// Set while OnTextChanged writes clamped text back, so the TextChanged that this write
        /// raises is ignored.
        /// </summary>
        private bool _ignoreEvents = false;
        /// <summary>
        /// Set while OnTextChanged assigns Value, so OnValueChanged does not reformat text the user
        /// is still typing, for example turning "1." into "1.0".
        /// </summary>
        private bool _ignoreFormat = false;

        #region Properties

        public static readonly DependencyProperty IncrementProperty = DependencyProperty.Register("Increment", typeof(double), typeof(NumericUpDown), new FrameworkPropertyMetadata((PropertyChangedCallback)null));
        public double Increment
        {
            get { return (double)GetValue(IncrementProperty); }
            set { SetValue(IncrementProperty, value); }
        }

        public static readonly DependencyProperty SelectAllOnGotFocusProperty = DependencyProperty.Register("SelectAllOnGotFocus", typeof(bool), typeof(NumericUpDown), new UIPropertyMetadata(true));
        public bool SelectAllOnGotFocus
        {
            get { return (bool)GetValue(SelectAllOnGotFocusProperty); }
            set { SetValue(SelectAllOnGotFocusProperty, value); }
        }

        /// <summary>
        /// Number of decimals shown, passed to the "F" format: Precision 2 shows 3.14159 as "3.14".
        /// </summary>
        public static readonly DependencyProperty PrecisionProperty = DependencyProperty.Register("Precision", typeof(int), typeof(NumericUpDown), new UIPropertyMetadata(1));
        public int Precision
        {
            get { return (int)GetValue(PrecisionProperty); }
            set { SetValue(PrecisionProperty, value); }
        }

        #endregion

        #region Constructors
        public NumericUpDown()
            : base()
        {
            // Full double range by default; RangeBase coerces Value into Minimum..Maximum, so
            // narrowing these later also narrows Value.
            this.Minimum = Double.MinValue;
            this.Maximum = Double.MaxValue;
            this.Value = 0.0;
            this.Increment = 1.0;
            this.Precision = 1;
        }

        static NumericUpDown()
        {
            DefaultStyleKeyProperty.OverrideMetadata(typeof(NumericUpDown), new FrameworkPropertyMetadata(typeof(NumericUpDown)));
        }
        #endregion

        #region Events
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            if (Template == null)
            {
                return;
            }

            _numericTextBox = Template.FindName("PART_NumericTextBox", this) as TextBox;
            if (_numericTextBox != null)
            {
                _numericTextBox.IsReadOnly = false;
                _numericTextBox.Text = ConvertValueToText();
                _numericTextBox.TextChanged += new TextChangedEventHandler(OnTextChanged);
                _numericTextBox.GotFocus += new RoutedEventHandler(OnNumericTextBoxGotFocus);
                _numericTextBox.LostFocus += new RoutedEventHandler(OnNumericTextBoxLostFocus);
                _numericTextBox.PreviewMouseLeftButtonDown += new MouseButtonEventHandler(OnNumericTextBoxPreviewMouseLeftButtonDown);
                _numericTextBox.MouseWheel += new System.Windows.Input.MouseWheelEventHandler(OnMouseWheel);
                // Shrinks the text box by the control's top and bottom border; when Height is
                // unset (NaN), the result stays NaN.
                _numericTextBox.Height = _numericTextBox.Height - this.BorderThickness.Top - this.BorderThickness.Bottom;
            }
            this.ValueChanged += new RoutedPropertyChangedEventHandler<double>(OnValueChanged);

            _increaseButton = Template.FindName("PART_IncreaseButton", this) as RepeatButton;
            if (_increaseButton != null)
            {
                _increaseButton.Click += new RoutedEventHandler(OnIncreaseButtonClick);
                _increaseButton.MouseWheel += new System.Windows.Input.MouseWheelEventHandler(OnMouseWheel);
            }

            _decreaseButton = Template.FindName("PART_DecreaseButton", this) as RepeatButton;
            if (_decreaseButton != null)
            {
                _decreaseButton.Click += new RoutedEventHandler(OnDecreaseButtonClick);
                _decreaseButton.MouseWheel += new System.Windows.Input.MouseWheelEventHandler(OnMouseWheel);
            }
            
        }

        private string ConvertValueToText()
        {
            return Value.ToString("F" + Precision);
        }

        /// <summary>
        /// Empty text counts as 0. A lone "-" keeps the current Value, so typing the start of a
        /// negative number does not reset it.
        /// </summary>
        private double ConvertTextToValue(string text)
        {
            if (string.IsNullOrEmpty(text))
                return 0.0;

            if (text.Equals("-"))
                return Value;

            double result = 0.0;
            if (double.TryParse(text, out result))
                return result;
            else
                _numericTextBox.Text = ConvertValueToText();
            return Value;
        }

        /// <summary>
        /// Assumes PART_NumericTextBox was found. It reloads Value from the text first, then steps
        /// only when Value is below Maximum. RangeBase coerces an overshoot: with Maximum 10, Value
        /// 9.5 and Increment 1, Value becomes 10, not 10.5.
        /// </summary>
        protected void DoIncrement()
        {
            Value = ConvertTextToValue(_numericTextBox.Text);
            if (Value < Maximum)
            {
                Value += Increment;
                _numericTextBox.Text = ConvertValueToText();
            }
        }

        /// <summary>
        /// The mirror of DoIncrement, stepping down only while above Minimum, with any undershoot
        /// coerced to Minimum.
        /// </summary>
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
            // Wheel steps apply only while the text box has focus, so scrolling past the control
            // does not change it.
            if (_numericTextBox.IsFocused == false)
                return;

            if (e.Delta < 0)
            {
                DoDecrement();
            }
            else if (e.Delta > 0)
            {
                DoIncrement();
            }
            // Marked handled even when Delta is 0, so the wheel does not also scroll an enclosing
            // container.
            e.Handled = true;
        }

        void OnNumericTextBoxPreviewMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Only the first click on an unfocused box is intercepted. Once focused, clicks place
            // the caret normally.
            if (_numericTextBox.IsFocused)
                return;
            if (!SelectAllOnGotFocus)
                return;

            _numericTextBox.Focus();
            _numericTextBox.SelectAll();
            // Handling the click stops the text box from placing the caret, which would undo the
            // SelectAll just made.
            e.Handled = true;
        }

        /// <summary>
        /// Commits the text and reformats it: with Precision 1, typed "3" becomes "3.0".
        /// </summary>
        protected void OnNumericTextBoxLostFocus(object sender, RoutedEventArgs e)
        {
            TextBox textBox = sender as TextBox;
            if (textBox == null)
                return;

            Value = ConvertTextToValue(textBox.Text);
            _numericTextBox.Text = ConvertValueToText();
        }

        protected void OnNumericTextBoxGotFocus(object sender, RoutedEventArgs e)
        {
            if (SelectAllOnGotFocus)
                _numericTextBox.SelectAll();
        }

        protected void OnDecreaseButtonClick(object sender, RoutedEventArgs e)
        {
            // Moves focus to the text box so mouse-wheel stepping works right after a button
            // click.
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
                return;

            TextBox edit = sender as TextBox;
            if (edit == null)
                return;

            double newValue = ConvertTextToValue(edit.Text);
            bool wasChanged = false;

            // Clamps typed values: with Maximum 100, typing "150" sets Value to 100, and the text
            // is rewritten to "100.0" below.
            if (newValue < Minimum)
            {
                newValue = Minimum;
                wasChanged = true;
            }
            else if (newValue > Maximum)
            {
                newValue = Maximum;
                wasChanged = true;
            }

            _ignoreFormat = true;
            Value = newValue;
            _ignoreFormat = false;

            if (wasChanged)
            {
                _ignoreEvents = true;
                edit.Text = ConvertValueToText();
                _ignoreEvents = false;
            }
        }

        /// <summary>
        /// Runs for every Value change, including bindings and the stepping methods. Text is
        /// rewritten here unless the change came from typing.
        /// </summary>
        private void OnValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            RangeBase rangeBase = sender as RangeBase;
            if (rangeBase == null)
                return;

            if (!_ignoreFormat && _numericTextBox != null)
            {
                _numericTextBox.Text = ConvertValueToText();
            }
        }
        #endregion
    }
}
