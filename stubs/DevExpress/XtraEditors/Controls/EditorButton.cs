// Stand-in for DevExpress.XtraEditors.Controls.EditorButton: a button of a button editor.

namespace DevExpress.XtraEditors.Controls
{
    public class EditorButton
    {
        public EditorButton()
            : this(ButtonPredefines.Ellipsis)
        {
        }

        public EditorButton(ButtonPredefines kind)
        {
            Kind = kind;
        }

        public ButtonPredefines Kind { get; set; }

        public string ToolTip { get; set; }

        /// <summary>The position of the button in its collection.</summary>
        public int Index { get; internal set; }
    }
}
