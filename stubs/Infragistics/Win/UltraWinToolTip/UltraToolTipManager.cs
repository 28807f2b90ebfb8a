// Stand-in for Infragistics.Win.UltraWinToolTip.UltraToolTipManager: gives controls tooltips with a
// title and an icon, through one plain WinForms ToolTip whose title and icon are set for the control
// whose tip pops up.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolTip
{
    public class UltraToolTipManager : Component
    {
        private readonly ToolTip toolTip = new ToolTip();
        private readonly Dictionary<Control, UltraToolTipInfo> infos = new Dictionary<Control, UltraToolTipInfo>();

        public UltraToolTipManager()
        {
            toolTip.Popup += ToolTipPopup;
        }

        public UltraToolTipManager(IContainer container) : this()
        {
            container.Add(this);
        }

        public Control ContainingControl { get; set; }

        public ToolTipDisplayStyle DisplayStyle
        {
            get { return toolTip.IsBalloon ? ToolTipDisplayStyle.BalloonTip : ToolTipDisplayStyle.Default; }
            set { toolTip.IsBalloon = value == ToolTipDisplayStyle.BalloonTip; }
        }

        /// <summary>A disabled manager shows no tips.</summary>
        public bool Enabled
        {
            get { return toolTip.Active; }
            set { toolTip.Active = value; }
        }

        public int AutoPopDelay
        {
            get { return toolTip.AutoPopDelay; }
            set { toolTip.AutoPopDelay = value; }
        }

        public int InitialDelay
        {
            get { return toolTip.InitialDelay; }
            set { toolTip.InitialDelay = value; }
        }

        public Appearance ToolTipTitleAppearance { get; set; } = new Appearance();

        /// <summary>Shows a control's tip at once, at a point of the screen.</summary>
        public void ShowToolTip(Control control, bool autoHide, System.Drawing.Point location)
        {
            UltraToolTipInfo info;
            if (!infos.TryGetValue(control, out info) || info == null) return;
            toolTip.ToolTipTitle = info.ToolTipTitle ?? string.Empty;
            toolTip.Show(info.ShownText, control, control.PointToClient(location));
        }

        public void HideToolTip()
        {
            foreach (Control control in infos.Keys) toolTip.Hide(control);
        }

        public void SetUltraToolTip(Control control, UltraToolTipInfo toolTipInfo)
        {
            infos[control] = toolTipInfo;
            toolTip.SetToolTip(control, toolTipInfo == null ? null : toolTipInfo.ShownText);
        }

        private void ToolTipPopup(object sender, PopupEventArgs e)
        {
            UltraToolTipInfo info;
            if (e.AssociatedControl != null && infos.TryGetValue(e.AssociatedControl, out info) && info != null)
            {
                toolTip.ToolTipTitle = info.ToolTipTitle ?? string.Empty;
                toolTip.ToolTipIcon = info.ToolTipImage == ToolTipImage.Error ? ToolTipIcon.Error : ToolTipIcon.None;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                toolTip.Dispose();
            }

            base.Dispose(disposing);
        }

        /// <summary>Kept as set.</summary>
        public ToolTipImage ToolTipImage { get; set; }

        /// <summary>Kept as set: how the tool tip texts are read (formatted or plain).</summary>
        public ToolTipTextStyle ToolTipTextStyle { get; set; }
    }
}
