/*
 * Implements ISession over a caller-supplied dictionary, which it returns as the custom action
 * data. It discards every log and message call.
 */
using System.Collections.Generic;

namespace Galtarix.GALNEREL.Installer.CustomAction.MergeConfigNS
{
    public class BaseSession : ISession
    {
        public BaseSession(IDictionary<string, string> data)
        {
            CustomActionData = data;
        }

        public IDictionary<string, string> CustomActionData { get; protected internal set; }

        public IDictionary<string, string> GetCustomActionData()
        {
            return CustomActionData;
        }

        public void Log(string message)
        {
            // DO NOTHING
        }

        /// <summary>
        /// Message forwards to Log, so it is discarded as well.
        /// </summary>
        public void Message(string message)
        {
            Log(message);
        }
    }
}
