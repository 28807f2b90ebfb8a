// Stand-in for Fluent's ribbon buttons, menu items and combo box, on the framework's ribbon controls: their header is
// the label they show, their key tip the framework's.
namespace Fluent
{
    public class Button : System.Windows.Controls.Ribbon.RibbonButton, IKeyTipedControl, IHeaderedControl
    {
        public object Header
        {
            get { return Label; }
            set { Label = (string)value; }
        }
    }

    public class ToggleButton : System.Windows.Controls.Ribbon.RibbonToggleButton, IKeyTipedControl, IHeaderedControl
    {
        public object Header
        {
            get { return Label; }
            set { Label = (string)value; }
        }
    }

    public class DropDownButton : System.Windows.Controls.Ribbon.RibbonMenuButton, IKeyTipedControl, IHeaderedControl
    {
        public object Header
        {
            get { return Label; }
            set { Label = (string)value; }
        }
    }

    /// <summary>The split button's key tip opens its button part; SecondaryKeyTip opens its menu.</summary>
    public class SplitButton : System.Windows.Controls.Ribbon.RibbonSplitButton, IKeyTipedControl, IHeaderedControl
    {
        public object Header
        {
            get { return Label; }
            set { Label = (string)value; }
        }

        public string SecondaryKeyTip { get; set; }
    }

    public class MenuItem : System.Windows.Controls.Ribbon.RibbonMenuItem, IKeyTipedControl, IHeaderedControl
    {
    }

    public class ComboBox : System.Windows.Controls.Ribbon.RibbonComboBox, IKeyTipedControl, IHeaderedControl
    {
        public object Header
        {
            get { return Label; }
            set { Label = (string)value; }
        }
    }

    /// <summary>The sizes in which a ribbon control shows.</summary>
    public enum RibbonControlSize
    {
        Large,
        Middle,
        Small
    }
}
