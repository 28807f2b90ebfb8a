// Stand-in for Infragistics.Win.Appearance: the colours, image and font that a control, an item or a
// part of a grid is drawn with. The control that owns it listens to Changed and applies the values
// to its WinForms control.
using System;
using System.Drawing;

namespace Infragistics.Win
{
    public class Appearance : Infragistics.Shared.SubObjectBase
    {
        private Color backColor = Color.Empty;
        private Color backColor2 = Color.Empty;
        private Color foreColor = Color.Empty;
        private GradientStyle backGradientStyle;
        private Alpha themedElementAlpha;
        private object image;

        public Appearance()
        {
            FontData = new FontData();
        }

        /// <summary>An appearance that an appearances collection knows by its key.</summary>
        public Appearance(string key)
            : this()
        {
            Key = key;
        }

        public string Key { get; set; }

        public Color BorderColor { get; set; } = Color.Empty;

        /// <summary>Back to no back colour of its own.</summary>
        public void ResetBackColor()
        {
            BackColor = Color.Empty;
        }

        public Color BorderColor2 { get; set; } = Color.Empty;

        public Color BorderColor3DBase { get; set; } = Color.Empty;

        /// <summary>Kept as set: the fore colour of a disabled control.</summary>
        public Color ForeColorDisabled { get; set; } = Color.Empty;

        public Alpha ForegroundAlpha { get; set; }

        public void ResetBorderColor()
        {
            BorderColor = Color.Empty;
        }

        public HAlign ImageHAlign { get; set; }

        /// <summary>Kept as set: where the text stands up and down.</summary>
        public VAlign TextVAlign { get; set; }

        public VAlign ImageVAlign { get; set; }

        public Color BackColor
        {
            get { return backColor; }
            set { backColor = value; OnChanged(); }
        }

        public Color BackColor2
        {
            get { return backColor2; }
            set { backColor2 = value; OnChanged(); }
        }

        public GradientStyle BackGradientStyle
        {
            get { return backGradientStyle; }
            set { backGradientStyle = value; OnChanged(); }
        }

        public Color ForeColor
        {
            get { return foreColor; }
            set { foreColor = value; OnChanged(); }
        }

        public Alpha ThemedElementAlpha
        {
            get { return themedElementAlpha; }
            set { themedElementAlpha = value; OnChanged(); }
        }

        /// <summary>An Image, or Nothing; designers assign what their resources hold.</summary>
        public object Image
        {
            get { return image; }
            set { image = value; OnChanged(); }
        }

        public FontData FontData { get; }

        public TextTrimming TextTrimming { get; set; }

        /// <summary>Kept as set: the back colours of a disabled control.</summary>
        public Color BackColorDisabled { get; set; } = Color.Empty;

        public Color BackColorDisabled2 { get; set; } = Color.Empty;

        /// <summary>Kept as set; the control's own Cursor is what WinForms shows.</summary>
        public System.Windows.Forms.Cursor Cursor { get; set; }

        /// <summary>Names the sub-objects whose resources the designer applies; nothing reads it here.</summary>
        public string ForceApplyResources { get; set; }

        internal event EventHandler Changed;

        private void OnChanged()
        {
            Changed?.Invoke(this, EventArgs.Empty);
        }
        /// <summary>Kept as set.</summary>
        public Alpha BorderAlpha { get; set; }

        /// <summary>Kept as set.</summary>
        public string TextVAlignAsString { get; set; }

        /// <summary>A background image and how it fills the part; kept as set.</summary>
        public System.Drawing.Image ImageBackground { get; set; }

        public ImageBackgroundStyle ImageBackgroundStyle { get; set; }

        public HAlign TextHAlign { get; set; }
    }
}
