// Stand-in for Infragistics.Win.UltraWinToolbars.ToolBase: a tool (command) of a toolbars manager,
// known by its Key. SharedProps hold what all instances of the tool share; InstanceProps what this
// instance (on one toolbar or menu) shows instead, when set.

namespace Infragistics.Win.UltraWinToolbars
{
    public abstract class ToolBase : Infragistics.Shared.SubObjectBase
    {
        protected ToolBase(string key)
        {
            Key = key;
            SharedProps = new SharedProps();
            InstanceProps = new InstanceProps();
        }

        public string Key { get; set; }

        public object Tag { get; set; }

        public SharedProps SharedProps { get; }

        /// <summary>The shared properties as the designer sets them.</summary>
        public SharedProps SharedPropsInternal
        {
            get { return SharedProps; }
        }

        public InstanceProps InstanceProps { get; }

        /// <summary>The manager that holds the tool among its own tools, or null.</summary>
        internal UltraToolbarsManager Manager { get; set; }
    }
}
