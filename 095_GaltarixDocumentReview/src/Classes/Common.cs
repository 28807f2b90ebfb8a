/*
 * Two plain holder classes that bundle document-review nodes with a Windows identity, so the whole
 * set can be passed around as one object. Neither class has any logic, and the empty constructors
 * leave every field null until the caller assigns it.
 */
using System.Collections.Generic;
using Galtarix.Cascade.XDoc;
using System.Security.Cryptography;

namespace Galtarix.DocumentReview.Classes
{
    public class ThumbnailsLoaderThreadParameter
    {
        #region Constructors

        public ThumbnailsLoaderThreadParameter()
        {
        }

        #endregion

        #region Variables

        /// <summary>
        /// The full node list, as opposed to the subset in VisibleNodes.
        /// </summary>
        public System.Collections.Generic.List<DocReviewNode> AllNodes;

        public System.Collections.Generic.List<DocReviewNode> VisibleNodes;

        /// <summary>
        /// Carries the creating side's Windows identity along with the nodes.
        /// </summary>
        public System.Security.Principal.WindowsIdentity ParentWindowsIdentity;

        #endregion
    }

    /// <summary>
    /// Same shape as the class above, but it holds one node in place of the full list.
    /// </summary>
    public class ThumbnailsLoaderThreadParameterCurrentNode
    {
        #region Constructors

        public ThumbnailsLoaderThreadParameterCurrentNode()
        {
        }

        #endregion

        #region Variables

        public Galtarix.DocumentReview.Classes.DocReviewNode CurrentNode;

        public System.Collections.Generic.List<DocReviewNode> VisibleNodes;

        public System.Security.Principal.WindowsIdentity ParentWindowsIdentity;

        #endregion
    }
}
