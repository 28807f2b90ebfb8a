namespace Galtarix.Mailroom.Logger
{
    /// <summary>
    /// Flag to tell whether the method is a start or end
    /// </summary>
    public enum MethodStartEnd
    {
        /// <summary>
        /// None adds no prefix; Start and End add fixed-width markers before the message.
        /// </summary>
        None,
        Start,
        End
    }
}
