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
        End,
        // The names under which 083 and 085 mark the same steps.
        MethodStart = Start,
        MethodEnd = End,
        UnknownStep = None,
        // The names under which 088 marks them.
        NONE = None,
        START = Start,
        END = End,
        // The names under which 037 marks them.
        Started = Start,
        Ended = End,
        // The name under which the capture modules (086, 040) mark the end.
        Finish = End,
        // The names under which verification (040) marks them.
        METHOD_NONE = None,
        METHOD_START = Start,
        METHOD_END = End
    }
}
