// Stand-in for Infragistics.Win.AutoCompleteMode: how an editor completes typed text from its list.

namespace Infragistics.Win
{
    public enum AutoCompleteMode
    {
        Default,
        None,
        Append,
        Suggest
    }
}
