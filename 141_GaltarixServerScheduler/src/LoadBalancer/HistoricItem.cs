/*
 * Holds the page counts of a list of documents for one session, along with the time the record was
 * made. DocumentCount and DocumentStructure both read that one list, and Append adds another
 * item's page counts to its end.
 */
using System;
using System.Collections.Generic;


namespace Galtarix.Server.Scheduler.LoadBalancer
{
    public class HistoricItem
    {
        private readonly List<int> _documentPageCount;

        public HistoricItem(List<int> documentPageCount, int sessionId)
        {
            // The list is stored by reference, not copied, so Append and any later change made
            // through DocumentStructure also alter the caller's list.
            _documentPageCount = documentPageCount;
            SessionId = sessionId;
            CreationTime = DateTime.Now;
        }

        public HistoricItem()
        {
            _documentPageCount = new List<int>();
            SessionId = -1;
            CreationTime = DateTime.Now;
        }

        public int SessionId
        {
            get;
            private set;
        }

        public DateTime CreationTime
        {
            get;
            private set;
        }

        public int DocumentCount
        {
            get { return _documentPageCount.Count; }
        }
        
        public List<int> DocumentStructure
        {
            get { return _documentPageCount; }
        }

        public void Append(HistoricItem oHistItem)
        {
            _documentPageCount.AddRange(oHistItem.DocumentStructure);
        }
    }
}
