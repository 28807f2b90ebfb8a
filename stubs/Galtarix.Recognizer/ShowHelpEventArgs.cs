// Stand-in for the maker's recognizer library: the help request that its profile dialogs raise (the topic to show).
namespace Galtarix.Recognizer.View
{
    using System;

    public class ShowHelpEventArgs : EventArgs
    {
        public ShowHelpEventArgs(int topicId)
        {
            TopicId = topicId;
        }

        public int TopicId { get; }
    }
}
