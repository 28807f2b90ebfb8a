namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    /// <summary>
    /// The name column of the admin text dimension: the action text is what the registry looks
    /// the key up by.
    /// </summary>
    internal abstract partial class AdminTextDimBase
    {
        public string GetNameColumnValue()
        {
            return ActionText;
        }

        public string GetNameColumnName()
        {
            return "action_text";
        }

        public void SetNameColumnValue(string s)
        {
            ActionText = s;
        }
    }
}
