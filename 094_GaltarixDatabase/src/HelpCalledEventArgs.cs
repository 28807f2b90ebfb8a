using System;

namespace Galtarix.Database
{
    /// <summary>
    /// Event data for a help request, carrying the help context id.
    /// </summary>
    public class HelpCalledEventArgs : EventArgs
    {
        /// <summary>
        /// The dialog sends its fixed context id here so the help handler can open the matching
        /// topic.
        /// </summary>
        private int contextID;

        /// <summary>
        /// The help context id.
        /// </summary>
        public int ContextID
        {
            get { return contextID; }
            set { contextID = value; }
        }

        /// <summary>
        /// Constructor with help context id parameter.
        /// </summary>
        /// <param name="context_ID">The help context id.</param>
        public HelpCalledEventArgs(int context_ID)
        {
            contextID = context_ID;
        }
    }
}
