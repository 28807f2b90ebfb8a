// Stand-in for Infragistics.Win.UltraWinEditors.UltraColorPicker: a colour editor on a plain WinForms button that
// shows the chosen Color and opens the colour dialog when clicked; ColorChanged is raised when the colour changes.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraColorPicker : Button, ISupportInitialize
    {
        private Color color = Color.Black;

        public UltraColorPicker()
        {
            FlatStyle = FlatStyle.Flat;
            BackColor = color;
        }

        public event EventHandler ColorChanged;

        public Color Color
        {
            get { return color; }
            set
            {
                if (color == value) return;
                color = value;
                BackColor = value;
                ColorChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            using (var dialog = new ColorDialog { Color = color })
            {
                if (dialog.ShowDialog(this) == DialogResult.OK) Color = dialog.Color;
            }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
