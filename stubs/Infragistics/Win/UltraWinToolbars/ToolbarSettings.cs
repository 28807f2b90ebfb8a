// Stand-in for Infragistics.Win.UltraWinToolbars.ToolbarSettings: what the user may do with a toolbar (customize,
// dock, float, hide); kept as set: the toolbars here stay where their dock area shows them.

namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolbarSettings
    {
        public DefaultableBoolean AllowCustomize { get; set; }

        public DefaultableBoolean AllowDockBottom { get; set; }

        public DefaultableBoolean AllowDockLeft { get; set; }

        public DefaultableBoolean AllowDockRight { get; set; }

        public DefaultableBoolean AllowDockTop { get; set; }

        public DefaultableBoolean AllowFloating { get; set; }

        public DefaultableBoolean AllowHiding { get; set; }

        public DefaultableBoolean FillEntireRow { get; set; }

        public GrabHandleStyle GrabHandleStyle { get; set; }

        public UIElementBorderStyle BorderStyleDocked { get; set; }

        public ToolDisplayStyle ToolDisplayStyle { get; set; }

        public int ToolSpacing { get; set; }

        public ToolOrientation ToolOrientation { get; set; }

        /// <summary>Kept as set.</summary>
        public Appearance Appearance { get; set; } = new Appearance();

        public Appearance HotTrackAppearance { get; set; } = new Appearance();

        public Appearance IconAreaAppearance { get; set; } = new Appearance();
    }
}
