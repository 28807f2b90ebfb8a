namespace Galtarix.DocumentReview
{
    /// <summary>
    /// These values are explicit, so stored or compared numbers keep their meaning if members are
    /// reordered.
    /// </summary>
    public enum MoveOptions
    {
        MoveFirst = 0,
        MoveUp = 1,
        MoveDown = 2,
        MoveLast = 3,
        // The names under which the module (037) moves a document.
        ToBeginDocument = MoveFirst,
        UpDocument = MoveUp,
        DownDocument = MoveDown,
        ToEndDocument = MoveLast
    }
}
