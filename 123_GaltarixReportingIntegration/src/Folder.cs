/*
 * Holds a folder's id, name and child lists. The constructor creates both lists empty, and their
 * setters are private, so callers add to the existing lists instead of replacing them.
 */
using System.Collections.Generic;


namespace Galtarix.Reporting.Integration
{
    class Folder : IFolder
    {
        #region Construction
        /// <summary>
        /// Empty Constructor
        /// </summary>
        public Folder()
        {
            Documents = new List<IDocument>();
            Folders = new List<IFolder>();
        }

        #endregion

        #region IFolder Members

        public string Id { get; set; }

        public string Name { get; set; }

        public IList<IFolder> Folders { get; private set; }

        public IList<IDocument> Documents { get; private set; }

        #endregion
    }
}
