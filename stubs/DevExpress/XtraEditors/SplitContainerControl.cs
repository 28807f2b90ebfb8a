// Stand-in for DevExpress.XtraEditors.SplitContainerControl: two panels side by side with a splitter;
// SplitterPosition is the width of the first panel, which keeps its width when the control is resized.
// A position set before the control is wide enough takes effect once it is.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    public class SplitContainerControl : SplitContainer, ISupportInitialize
    {
        private int pendingPosition = -1;

        public SplitContainerControl()
        {
            FixedPanel = FixedPanel.Panel1;
        }

        public int SplitterPosition
        {
            get { return pendingPosition >= 0 ? pendingPosition : SplitterDistance; }
            set
            {
                pendingPosition = value;
                ApplyPosition();
            }
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            ApplyPosition();
        }

        private void ApplyPosition()
        {
            if (pendingPosition >= 0 && Width > pendingPosition + Panel2MinSize + SplitterWidth)
            {
                SplitterDistance = pendingPosition;
                pendingPosition = -1;
            }
        }

        public new void BeginInit()
        {
        }

        public new void EndInit()
        {
        }
    }
}
