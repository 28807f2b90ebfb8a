// Stand-in for Infragistics.Win.UltraWinStatusBar.KeyStateInfo: the key whose state a panel shows and the texts for
// its on and off states. Where the state of the key cannot be read (Mono reads only Caps, Num and Scroll Lock, not
// the Insert toggle), the key counts as off.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
    public class KeyStateInfo
    {
        private string onText = string.Empty;
        private string offText = string.Empty;

        public KeyState Key { get; set; }

        public KeyStateDisplayStyle DisplayStyle { get; set; }

        public string OnText
        {
            get { return onText; }
            set { onText = value ?? string.Empty; Changed?.Invoke(this, EventArgs.Empty); }
        }

        public string OffText
        {
            get { return offText; }
            set { offText = value ?? string.Empty; Changed?.Invoke(this, EventArgs.Empty); }
        }

        internal event EventHandler Changed;

        internal string ShownText
        {
            get
            {
                bool on;
                try
                {
                    on = Control.IsKeyLocked(Key == KeyState.CapsLock ? Keys.CapsLock : Key == KeyState.NumLock ? Keys.NumLock : Keys.Insert);
                }
                catch (NotSupportedException)
                {
                    on = false;
                }
                if (on) return OnText;
                return DisplayStyle == KeyStateDisplayStyle.OnText ? string.Empty : OffText;
            }
        }
    }
}
