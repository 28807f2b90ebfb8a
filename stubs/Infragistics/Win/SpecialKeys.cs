// Stand-in for Infragistics.Win.SpecialKeys: the modifier keys that a key mapping asks for or forbids.
namespace Infragistics.Win
{
    [System.Flags]
    public enum SpecialKeys
    {
        None = 0,
        Shift = 1,
        Ctrl = 2,
        Alt = 4,
        All = Shift | Ctrl | Alt
    }
}
