namespace Galtarix.Shared.WPF
{
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Windows.Data;
    using System.Windows.Markup;

    /// <summary>
    /// Interaction logic for EditableTextBlock.xaml
    /// 
    /// Define control that displays the text and acts much like a text box when
    /// in edit mode.
    /// </summary>
    public partial class EditableTextBlock : UserControl
    {
        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="EditableTextBlock"/> class.
        /// </summary>
        public EditableTextBlock()
        {
            InitializeComponent();
            // Cancels copies started by dragging the selected text; keyboard and menu copies still
            // go through.
            DataObject.AddCopyingHandler(mainControl, new DataObjectCopyingEventHandler(NoDragCopy));

            // Lets the control itself take keyboard focus. The null style hides the dashed focus
            // rectangle.
            this.Focusable = true;
            this.FocusVisualStyle = null;
        }
        #endregion

        #region Properties
        public string Text
        {
            get { return (string)GetValue(TextProperty); }
            set { SetValue(TextProperty, value); }
        }
    
        // Using a DependencyProperty as the backing store for Text.  This enables animation, styling, binding, etc...
        public static readonly DependencyProperty TextProperty =
            DependencyProperty.Register("Text", typeof(string), typeof(EditableTextBlock), new PropertyMetadata(""));

    
        /// <summary>
        /// Entering edit mode through this setter snapshots Text first, and then the DataTrigger
        /// swaps in the TextBox template. Bindings and styles call SetValue directly and skip the
        /// snapshot, so OnTextBoxLoaded takes it again.
        /// </summary>
        public bool IsInEditMode
        {
            get { return (bool)GetValue(IsInEditModeProperty); }
            set { if( value == true )
                    _oldText = Text;
                SetValue(IsInEditModeProperty, value);
            }
        }

        // Using a DependencyProperty as the backing store for IsInEditMode.  This enables animation, styling, binding, etc...
        public static readonly DependencyProperty IsInEditModeProperty =
            DependencyProperty.Register("IsInEditMode", typeof(bool), typeof(EditableTextBlock), new PropertyMetadata(false));
        

        public string TextFormat
        {
            get { return (string)GetValue(TextFormatProperty); }
            set {
                // An empty format would make String.Format return an empty string and hide the
                // text, so it falls back to "{0}". Like the snapshot above, this runs only through
                // this setter.
                if (value == "")
                    value = "{0}";
                SetValue(TextFormatProperty, value); 
            }
        }
        // Using a DependencyProperty as the backing store for TextFormat.  This enables animation, styling, binding, etc...
        public static readonly DependencyProperty TextFormatProperty =
            DependencyProperty.Register("TextFormat", typeof(string), typeof(EditableTextBlock), new PropertyMetadata("{0}"));


        /// <summary>
        /// For example, TextFormat "{0} px" with Text "12" gives "12 px". The display template
        /// reads this when it is built, which happens each time edit mode ends.
        /// </summary>
        public string FormattedText
        {
            get { return String.Format(TextFormat, Text); }
        }


        /// <summary>
        /// Gets or sets a value indicating whether this <see cref="EditableTextBlock"/> is valid.
        /// </summary>
        /// <value><c>true</c> if valid; otherwise, <c>false</c>.</value>
        public bool IsTextValid
        {
            get { return (bool)GetValue(IsTextValidProperty); }
            set { SetValue(IsTextValidProperty, value); }
        }

        // Using a DependencyProperty as the backing store for IsValid.  This enables animation, styling, binding, etc...
        public static readonly DependencyProperty IsTextValidProperty =
            DependencyProperty.Register("IsTextValid", typeof(bool), typeof(EditableTextBlock), new PropertyMetadata(true));
        #endregion

        #region TextBox Events
        void OnTextBoxLoaded( object sender, RoutedEventArgs e )
        {
            TextBox txtBox = sender as TextBox;
            if (txtBox == null)
                return;

            // Registered with handledEventsToo, so focus loss is seen even when another handler
            // has already marked it handled.
            txtBox.AddHandler(UIElement.LostKeyboardFocusEvent, new RoutedEventHandler(this.RoutedLostKeyboardFocus), true);
            
            // Taken before the box grabs focus, so it is the element that gets focus back
            // afterwards.
            _previousFocusedElement = Keyboard.FocusedElement;
            _oldText = Text;
            
            SetTextBoxInputFocus(txtBox);
        }

        /// <summary>
        /// Selecting everything lets the first keystroke replace the whole value.
        /// </summary>
        private static void SetTextBoxInputFocus(TextBox txt)
        {
            // set input fous on textbox
            txt.Focus();
            
            // and highlight it's content
            txt.SelectAll();
        }

        /// <summary>
        /// Both LostFocus and LostKeyboardFocus end up in OnTextBoxLostFocus, so one focus change
        /// can arrive twice. Its IsInEditMode check makes the second pass skip validation.
        /// </summary>
        void RoutedLostKeyboardFocus(object sender, RoutedEventArgs e)
        {
            OnTextBoxLostFocus(sender, e);
        }

        private void OnTextBoxLostFocus(object sender, RoutedEventArgs e)
        {
            TextBox txtBox = sender as TextBox;
            if ( !_ignoreLostFocus && IsInEditMode && txtBox != null )
            {
                ValidateInput(txtBox, true);
            
                // Still in edit mode? We know there is a validation error in this case
                if (IsInEditMode && IsTextValid == false)
                {
                    // Roll back to the snapshot and validate again, so the restored value also
                    // goes back through the binding.
                    Text = _oldText;
                    ValidateInput(txtBox, true);
                    IsInEditMode = false;
                }
            }

            // recover focus to previous UI element if possible
            if (_previousFocusedElement != null)
                _previousFocusedElement.Focus();
        }

        private void OnTextBoxKeyDown(object sender, KeyEventArgs e)
        {
            TextBox txtBox = sender as TextBox;
            if (txtBox == null)
                return;

            // Take the text and check for valid input
            if (e.Key == Key.Return)
            {
                // With Enter, an empty box is not validated and stays in edit mode. Rejected input
                // keeps focus in the box.
                ValidateInput(txtBox, false);
                e.Handled = true;
            }
            else
            {
                // Allow the user to esc out of editing
                if (e.Key == Key.Escape)
                {
                    // A rejected Enter may already have pushed the typed value into Text, so the
                    // snapshot is restored rather than just dropping the box.
                    Text = _oldText;
                    IsInEditMode = false;
                    e.Handled = true;
                }
            }
        }

        private void OnMyTextBoxPreviewMouseDown(object sender, MouseButtonEventArgs e)
        {
            TextBox txtBox = sender as TextBox;

            if (IsInEditMode == true && txtBox != null)
            {
                // check if the mouse runs over a text block
                // if not - validate input
                Point pointV = e.GetPosition(this);
                
                // A press whose point hits nothing in this control counts as clicking away.
                // Validate as on focus loss, and swallow the press if the input was rejected.
                if (this.InputHitTest(pointV) == null )
                {
                    if (!ValidateInput(txtBox, true))
                        e.Handled = true;
                    return;
                }
            }
        }
        #endregion

        #region Validation

        /// <summary>
        /// Validations the user input.
        /// </summary>
        /// <param name="txt">The text box control that contains the input.</param>
        /// <param name="bLostFocus">True if the input has lost focus.</param>
        private bool ValidateInput(TextBox txt, bool bLostFocus)
        {
            try
            {
                string  txt_text = txt.Text;
                // only validate input if the control lost focus or has a value
                if(!(string.IsNullOrEmpty(txt_text) && bLostFocus == false))
                {
                    // disable 'LostFocus' event when we are updating the source binding
                    _ignoreLostFocus = true;

                    // Set the bindings source to the value contained in the textbox (calls '.Set()' method)
                    BindingExpression be = txt.GetBindingExpression(TextBox.TextProperty);
                    if (be == null)
                    {
                        _ignoreLostFocus = false;
                        return false;
                    }

                    // The TextBox binding uses UpdateSourceTrigger=Explicit, so this is the only
                    // point where typed text reaches Text.
                    be.UpdateSource();

                    // If an exception was thrown we get past the update above, otherwise we have valid input
                    BindingExpression be1 = this.GetBindingExpression(IsTextValidProperty);
                    // Where IsTextValid is bound, refreshing it from its source lets the host's
                    // verdict on the new Text decide the branch below; unbound, it keeps its own value.
                    if (be1 != null)
                        be1.UpdateTarget();

                    if (IsTextValid == true)
                    {
                        IsInEditMode = false;
                        _ignoreLostFocus = false;
                        return true;
                    }

                    // Enter keeps the user editing with the text selected. Focus loss instead
                    // restores the snapshot and leaves edit mode.
                    if (bLostFocus == false )
                       // move input fous back on textbox
                       SetTextBoxInputFocus(txt);
                    else
                    {
                        // restore old value
                        txt.Text = _oldText;
                        // Writing txt.Text changes only the box. With the explicit binding, this
                        // call is what carries the old value back into Text.
                        be.UpdateSource();     // it is important to trigger update

                        IsInEditMode = false;
                    }

                    _ignoreLostFocus = false;
                    return false; 
                }
            }
            catch (Exception ex)
            {
                // Any other exception is shown to the user, and the edit is abandoned with the box
                // reset to the snapshot.
                MessageBox.Show(ex.Message);
                txt.Text = _oldText;
                IsInEditMode = false;
                _ignoreLostFocus = false;
            }

            // Also reached when Enter is pressed on an empty box. Nothing is pushed and edit mode
            // stays on.
            return false;
        }

        #endregion

        /// <summary>
        /// Methods required to disable drag and drop
        /// </summary>
        private static void NoDragCopy(object sender, DataObjectCopyingEventArgs e)
        {
            if (e.IsDragDrop)
            {
                e.CancelCommand();
            }
        }

        private string _oldText;                            // Save old value if anything goes wrong
        private IInputElement _previousFocusedElement;      // In order to restore focus to the next top level control we have to save it at LostFocus
        /// <summary>
        /// Set around UpdateSource so that a LostFocus raised during the update does not start a
        /// nested validation.
        /// </summary>
        private bool _ignoreLostFocus = false;              // update source will trigger a LostFocus
    }
}
