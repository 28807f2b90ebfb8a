namespace Galtarix.Shared.WPF
{
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Resources;

    /// <summary>
    /// Interaction logic for OKCancelHelpControl.xaml
    /// </summary>
    public partial class OKCancelHelpControl : UserControl
    {
        public OKCancelHelpControl()
		{
			InitializeComponent();
        }
        #region Control Properties
        /// <summary>
        /// A dependency property, so OKCommand can be bound. The change callback forwards each new
        /// value, null included, to btnOK.Command.
        /// </summary>
        public static readonly DependencyProperty OKCommandProperty = DependencyProperty.Register(
            "OKCommand",
            typeof(ICommand),
            typeof(OKCancelHelpControl),
            new FrameworkPropertyMetadata(
                new PropertyChangedCallback(OKCommandChanged)));

        /// <summary>
        /// Reference to Button control "btnOK".  
        /// </summary>
        public Button OKButton
        {
            // Exposes the inner button itself, for changes the wrapper properties below do not
            // cover.
            get
            {
                return btnOK;
            }
        }


        /// <summary>
        /// Reference to Button control "btnCancel".  
        /// </summary>
        public Button CancelButton
        {
            get
            {
                return btnCancel;
            }
        }

        /// <summary>
        /// Reference to Button control "btnHelp".  
        /// </summary>
        public Button HelpButton
        {
            get
            {
                return btnHelp;
            }
        }
        
        
        /// <summary>
        /// Gets or sets whether this button is the Cancel button.
        /// </summary>
        public bool IsCancel
        {
            // A plain wrapper, so it cannot be bound. The XAML sets IsCancel, so Escape clicks
            // Cancel by default. In a window shown with ShowDialog that also closes it with
            // DialogResult false.
            set
            {
                btnCancel.IsCancel = value;
            }
            get { return btnCancel.IsCancel; }
        }

        /// <summary>
        /// Gets or sets whether this button is the Default button.
        /// </summary>
        public bool IsDefault
        {
            // A plain wrapper, so it cannot be bound. The XAML sets IsDefault, so Enter can click
            // OK from elsewhere in the window.
            set
            {
                btnOK.IsDefault = value;
            }
            get { return btnOK.IsDefault; }
        }

        /// <summary>
        /// Gets or sets a command reference that is invoked when the OK button is pressed.
        /// </summary>
        public ICommand OKCommand
        {
            get { return (ICommand)GetValue(OKCommandProperty); }
            set { SetValue(OKCommandProperty, value); }
        }

        /// <summary>
        /// Called when [OK command changed].
        /// CHANGE HANDLER for OK Command Dependency Property
        /// </summary>
        /// <param name="dependency">The dependency.</param>
        /// <param name="eventArgs">The <see cref="System.Windows.DependencyPropertyChangedEventArgs"/> instance containing the event data.</param>
        private static void OKCommandChanged(DependencyObject dependency, DependencyPropertyChangedEventArgs eventArgs)
        {
            OKCancelHelpControl oKCancelHelpControl = dependency as OKCancelHelpControl;
            if (oKCancelHelpControl != null)
            {
                // Once a command is set, WPF enables the button only while the command's
                // CanExecute returns true. On a click, the Click event (and so ClickOK) runs
                // first, then the command.
                oKCancelHelpControl.btnOK.Command = (ICommand)eventArgs.NewValue;
            }
        }


        
        /// <summary>
        /// Same pattern as OKCommand, with an explicit null default.
        /// </summary>
        public static readonly DependencyProperty CancelCommandProperty = DependencyProperty.Register(
            "CancelCommand",
            typeof(ICommand),
            typeof(OKCancelHelpControl),
            new FrameworkPropertyMetadata(
                null, new PropertyChangedCallback(CancelCommandChanged)));

        /// <summary>
        /// Gets or sets a command reference that is invoked when the Cancel button is pressed.
        /// </summary>
        public ICommand CancelCommand
        {
            get { return (ICommand)GetValue(CancelCommandProperty); }
            set { SetValue(CancelCommandProperty, value); }
        }

      
    

        /// <summary>
        /// Called when [cancel command changed].
        /// CHANGE HANDLER for Cancel Command Dependency Property
        /// </summary>
        /// <param name="dependency">The dependency.</param>
        /// <param name="eventArgs">The <see cref="System.Windows.DependencyPropertyChangedEventArgs"/> instance containing the event data.</param>
        private static void CancelCommandChanged(DependencyObject dependency, DependencyPropertyChangedEventArgs eventArgs)
        {
            OKCancelHelpControl oKCancelHelpControl = dependency as OKCancelHelpControl;
            if (oKCancelHelpControl != null)
                oKCancelHelpControl.btnCancel.Command = (ICommand)eventArgs.NewValue;
        }


        
        /// <summary>
        /// The Help button has neither IsDefault nor IsCancel, so Enter or Escape pressed elsewhere
        /// in the window never clicks it.
        /// </summary>
        public static readonly DependencyProperty HelpCommandProperty = DependencyProperty.Register(
            "HelpCommand",
            typeof(ICommand),
            typeof(OKCancelHelpControl),
            new FrameworkPropertyMetadata(
                null, new PropertyChangedCallback(HelpCommandChanged)));

        /// <summary>
        /// Gets or sets a command reference that is invoked when the Help button is pressed.
        /// </summary>
        public ICommand HelpCommand
        {
            get { return (ICommand)GetValue(HelpCommandProperty); }
            set { SetValue(HelpCommandProperty, value); }
        }

        /// <summary>
        /// CHANGE HANDLER for Help Command Dependency Property
        /// </summary>
        /// <param name="dependency">The dependency.</param>
        /// <param name="eventArgs">The <see cref="System.Windows.DependencyPropertyChangedEventArgs"/> instance containing the event data.</param>
        private static void HelpCommandChanged(DependencyObject dependency, DependencyPropertyChangedEventArgs eventArgs)
        {
            OKCancelHelpControl oKCancelHelpControl = dependency as OKCancelHelpControl;
            if (oKCancelHelpControl != null)
            {
                oKCancelHelpControl.btnHelp.Command = (ICommand)eventArgs.NewValue;
            }
        }
        #endregion

        #region Control Events
        // Events raised when one of the three buttons is clicked
        public event System.EventHandler ClickOK;
        /// <summary>
        /// Like ClickOK, these are raised from the buttons' Click handlers with this control as
        /// sender and null as EventArgs, so handlers must not read e. A handler runs alongside any
        /// bound command, not instead of it.
        /// </summary>
        public event System.EventHandler ClickCancel;
        public event System.EventHandler ClickHelp;


    #region Methods to Invoke Control Events
        /// <summary>
        /// Handle the Click event for the OK button.
        /// </summary>
        /// <param name="sender">The object that sent the event.</param>
        /// <param name="e">The event arguments.</param>
        private void btnOK_Click(object sender, RoutedEventArgs e)
        {
            // call any attached event handlers for this event
            if (ClickOK != null)
                ClickOK(this, null);
        }

        /// <summary>
        /// Handle the Click event for the Cancel button.
        /// </summary>
        /// <param name="sender">The object that sender the event.</param>
        /// <param name="e">The event arguments.</param>
        private void btnCancel_Click(object sender, RoutedEventArgs e)
        {
            // call any attached event handlers for this event
            if (ClickCancel != null)
                ClickCancel(this, null);
        }

        /// <summary>
        /// Handle the Click event for the Help button.
        /// </summary>
        /// <param name="sender">The object that sender the event.</param>
        /// <param name="e">The event arguments.</param>
        private void btnHelp_Click(object sender, RoutedEventArgs e)
        {
            // call any attached event handlers for this event
            if (ClickHelp != null)
                ClickHelp(this, null);
        }
        #endregion
        #endregion
    }
}
