using System;
using System.Collections.Generic;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// The historic item stores a session with its batch structure, where
    /// the batch structure is represented by a list of pages per document.
    /// A session can be defined more precisely as a number of documents that are
    /// extracted pagewise starting at comming in, up to a document feed back to
    /// the external Batch Scheduler API.
    /// In Batch Scheduler it is used to store a number of the page count for each document
    /// that was processed before another extraction attempt. See also in the partition
    /// class class instance of this class in List<HistoricItem>.
    /// </summary>
    public class HistoricItem
    {
        DateTime m_CreationTime;
        /// <summary>
        /// Element i is the page count of document i. For example, [2, 1, 3] is three documents
        /// with six pages in all.
        /// </summary>
        List<int> m_DocumentPageCount;      // Structure of batch; grows with each extraction task
        int m_SessionID;

        /// <summary>
        /// Constructor of this object
        /// </summary>
        public HistoricItem( List<int> DocumentPageCount, int SessionID )
        {
            // Keeps the caller's list itself, not a copy. Changes made through either reference
            // show in both.
            m_DocumentPageCount = DocumentPageCount;
            m_SessionID = SessionID;
            m_CreationTime = DateTime.Now;
        }
        /// <summary>
        /// Default constructor of this object
        /// </summary>
        public HistoricItem()
        {
            m_DocumentPageCount = new List<int>();
            // -1 marks an item created without a session.
            m_SessionID = -1;
            m_CreationTime = DateTime.Now;
        }

        #region Properties
        /// <summary>
        /// Access the ID of the batch session, needed to determine which tasks need to be 
        /// locked for processing when the batch session manager is called to verify and
        /// modify the session structure
        /// </summary>
        public int SessionID
        {
            get
            {
                return m_SessionID;
            }
        }

        /// <summary>
        /// Needed for standard (non-xdoc) processing: 
        /// Return the time stamp this object has been created. 
        /// This is the first document of a history file.
        /// [TR#2624262] Batch level time out caused processing of two batches at a time.
        /// </summary>
        public DateTime CreationTime
        {
            get
            {
                return m_CreationTime;
            }
        }

        /// <summary>
        /// [IC-36150-S] Batch structure consists of a number of documents which have each a specific
        /// page count. This property returns the number of documents.
        /// </summary>
        public int DocumentCount
        {
            get
            {
                // Return number of elements 
                return m_DocumentPageCount.Count;
            }
        }
        /// <summary>
        /// [IC-36150-S] Batch structure consists of a number of documents which have each a specific
        /// page count. This property returns the document page count list.
        /// </summary>
        public List<int> DocumentStructure
        {
            get
            {
                // Return reference to page count list.
                return m_DocumentPageCount;
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Partition info about IC-36150 batch structure not captured by scheduler, 
        /// because the batch was committed by XDoc.
        /// </summary>
        /// <param name="oHistItem">History item from engine process where the XDoc output was available</param>
        public void Append(HistoricItem oHistItem)
        {
            // Adds the other item's page counts after this item's own, in the same order. The
            // other item's session ID and creation time are not taken over.
            m_DocumentPageCount.AddRange( oHistItem.DocumentStructure );
        }
        #endregion
    }
}
