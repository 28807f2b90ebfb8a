// Stand-in for Infragistics.Win.UltraWinToolbars.ToolBase: a tool (command) of a toolbars manager,
// known by its Key. SharedProps hold what all instances of the tool share; InstanceProps what this
// instance (on one toolbar or menu) shows instead, when set.

namespace Infragistics.Win.UltraWinToolbars
{
    public abstract class ToolBase
    {
        protected ToolBase(string key)
        {
            Key = key;
            SharedProps = new SharedProps();
            InstanceProps = new InstanceProps();
        }

        public string Key { get; }

        public object Tag { get; set; }

        public SharedProps SharedProps { get; }

        public InstanceProps InstanceProps { get; }

        /// <summary>The properties the designer sets on the tool that the manager holds: its SharedProps.</summary>
        public SharedProps SharedPropsInternal
        {
            get { return SharedProps; }
        }

        public string ForceApplyResources { get; set; }

        /// <summary>The manager that holds the tool among its own tools, or null.</summary>
        internal UltraToolbarsManager Manager { get; set; }
    }
}
