/*
 * Keeps a process-wide clipboard in static fields: one document id plus an optional page
 * fingerprint. ClipboardExtensions gives each CscXDocInfo an integer id, matching on FileName so
 * that a reopened wrapper gets the id of the first one. It also builds a page fingerprint from an
 * HMAC-SHA1 of the page's source file, the page's index in that file, and an HMAC of the
 * annotations on that page. DRClipboard.Set stores the pair. Each UpdateClipboard overload
 * recomputes the pair for one item and empties the clipboard when it equals what is stored.
 * ClipboardArgs carries the same pair as event data.
 */
namespace Galtarix.DocumentReview.Classes
{

    using System;
    using System.Text;
    using System.IO;
    using System.Security.Cryptography;
    using Galtarix.Cascade.XDoc;
    using System.Collections.Generic;
    using System.Linq;

    public static class ClipboardExtensions
    {
        /// <summary>
        /// Shared key for every HMAC computed in this class, so equal inputs always give equal
        /// fingerprints within the process.
        /// </summary>
        private static byte[] _key = Encoding.UTF8.GetBytes("DocumentReviewClipBoard");
        /// <summary>
        /// Maps each registered doc info to its id. Only the first wrapper for a file name is
        /// stored; later wrappers resolve through the FileName scan.
        /// </summary>
        private static readonly Dictionary<CscXDocInfo, int> dict = new Dictionary<CscXDocInfo, int>();
        /// <summary>
        /// Next id to hand out, starting at 0. ClearIDs empties the map but leaves this counter as
        /// it is, so ids issued after a clear never reuse earlier numbers.
        /// </summary>
        private static int gid = 0;

        /// <summary>
        /// Retrieves the unique id of a XDockInfo object (batch).
        /// </summary>
        /// <param name="doc"></param>
        /// <returns></returns>
        public static int GetDocumentId(this CscXDocInfo doc)
        {
            // Fast path for the exact object that was registered, using CscXDocInfo's own
            // equality.
            if (dict.ContainsKey(doc))
                return dict[doc];

            // Linear scan on file name. It catches a new wrapper object for a file that already
            // has an id.
            var match = dict.Keys.FirstOrDefault(o => o.FileName == doc.FileName);
            if (match == null)
            {
                // The assignment yields the stored value, and the post-increment moves the counter
                // on. The first new document gets 0, the next gets 1.
                return dict[doc] = gid++;
            }
            else
            {
                // XDockInfo object was opened a second time, give it the same id as its first clone.
                return dict[match];
            }
        }

        public static CscXDocInfo GetDocumentById(int id)
        {
            // we cannot use a 2D array to map both sides (unique id and XDockInfo)
            // because the XDockInfo is returned via property from the interface.
            // We do not know if a newly returned object encapsulates the same underlying object!!!!
            if (!dict.ContainsValue(id))
                return null;
            // ContainsValue has already ruled out a missing id, so First cannot throw here. Both
            // calls scan the whole map.
            return dict.First(l => l.Value == id).Key;
        }


        /// <summary>
        /// Produces "fileHmac/PageIndexInSourceFile/annotationsHmac". Two pages from one source
        /// file differ by their index, and a page's fingerprint changes when its annotations
        /// change.
        /// </summary>
        public static string ComputePageHMACSHA1Hash(this CscXDocument node, int index)
        {
            string s = DRClipboard.ComputeXdocAnnotationsHash(node, index);

            string h = ComputeHMACSHA1Hash(node.CDoc.Pages[index]) + "/" + node.CDoc.Pages[index].PageIndexInSourceFile + "/" + s;

            return h;
        }


        public static string ComputeHMACSHA1Hash(this CscCDocPage page)
        {
            string inputfile = page.SourceFileName;
            if (inputfile == null)
            {
                // A page without a source file name cannot be hashed.
                throw new ArgumentNullException("input");
            }

            Stream input;
            try
            {
                input = File.OpenRead(inputfile);
            }
            catch
            {
                // Any failure to open the file surfaces as an ArgumentException.
                throw new ArgumentException("File could not be opened.", "file");
            }

            HMACSHA1 hmacsha1 = new System.Security.Cryptography.HMACSHA1(_key);
            if (!input.CanSeek || !input.CanRead)
            {
                throw new ArgumentException("Stream must be seekable and readable.", "file");
            }
            using (input)
            {
                // Rewinds, then hashes the entire file content. The using block closes the file
                // afterwards.
                input.Position = 0;
                byte[] output = hmacsha1.ComputeHash(input);
                // The 20-byte HMAC is read as UTF-16, which gives a 10-character string that
                // serves only for equality comparisons.
                return System.Text.Encoding.Unicode.GetString(output, 0, output.Length);
            }
        }

        public static string ComputeHMACSHA1Hash(this string str)
        {
            HMACSHA1 hmacsha1 = new System.Security.Cryptography.HMACSHA1(_key);
            // Hashes the UTF-16 bytes of the string with the same shared key.
            byte[] output = hmacsha1.ComputeHash(Encoding.Unicode.GetBytes(str));
            return Encoding.Unicode.GetString(output);
        }

        public static void ClearIDs()
        {
            // After this, GetDocumentId issues fresh numbers, so a DocumentID stored before the
            // clear matches no document.
            dict.Clear();
        }

    }

    public class DRClipboard
    {
        /// <summary>
        /// A value of -1 means no document is on the clipboard.
        /// </summary>
        private static int m_DocumentID = -1;
        public static int DocumentID
        {
            get { return m_DocumentID; }
        }

        /// <summary>
        /// Null means either an empty clipboard or a whole document, not a single page.
        /// </summary>
        private static string m_PageID { get; set; }
        public static string PageID
        {
            get { return m_PageID; }
        }



        /// <summary>
        /// Concatenates Author, Left, Top, Text and PageIndex of each annotation on the page, in
        /// collection order, then hashes the result. A page with no annotations hashes the empty
        /// string and still yields a value.
        /// </summary>
        public static string ComputeXdocAnnotationsHash(CscXDocument node, int pageIndex)
        {
            String s = "";

            for (int i = 0; i < node.Annotations.Count; i++)
            {
                var a = node.Annotations.ItemByIndex(i);
                if (a.PageIndex == pageIndex)
                {
                    s = s + a.Author + a.Left + a.Top + a.Text + a.PageIndex;
                }
            }

            return s.ComputeHMACSHA1Hash();
        }


        /// <summary>
        /// When pageOnly is false, PageID is stored as null, which marks a whole-document copy.
        /// </summary>
        public static void Set(DocReviewNode node, bool pageOnly)
        {
            m_DocumentID = node.XDocInfo.GetDocumentId();
            m_PageID = pageOnly ? node.XDocInfo.XDocument.ComputePageHMACSHA1Hash(node.SelectedPageIndex) : null;
        }

        public static void Delete()
        {
            m_PageID = null;
            m_DocumentID = -1;
        }

        /// <summary>
        /// True after any Set, because GetDocumentId never returns a negative id.
        /// </summary>
        public static bool ContainsData()
        {
            if (PageID == null && DocumentID == -1)
                return false;
            return true;
        }


        /// <summary>
        /// Whole-document check: pageID is fixed at null, so this clears only a stored
        /// whole-document copy of that document, never a stored page.
        /// </summary>
        public static void UpdateClipboard(CscXFolder folder, int docIndex)
        {
            if (ContainsData() == false)
                return;

            string pageID = null;
            var docID = folder.DocInfos.ItemByIndex(docIndex).GetDocumentId();


            if (DocumentID == docID && PageID == pageID)
                Delete();
        }

        /// <summary>
        /// Clears the clipboard only if the stored page fingerprint matches this exact page of the
        /// document at docIndex.
        /// </summary>
        public static void UpdateClipboard(CscXFolder folder, int docIndex, int pageIndex)
        {
            if (ContainsData() == false)
                return;
            var docID = folder.DocInfos.ItemByIndex(docIndex).GetDocumentId();
            var pageID = folder.DocInfos.ItemByIndex(docIndex).XDocument.ComputePageHMACSHA1Hash(pageIndex);


            if (DocumentID == docID && PageID == pageID)
                Delete();

        }

        /// <summary>
        /// Computes the same pair that Set would store for this node, so it clears the clipboard
        /// when that selection is what was copied.
        /// </summary>
        public static void UpdateClipboard(DocReviewNode node, bool pageOnly)
        {
            if (ContainsData() == false)
                return;
            var docID = node.XDocInfo.GetDocumentId();
            var pageID = pageOnly ? node.XDocInfo.XDocument.ComputePageHMACSHA1Hash(node.SelectedPageIndex) : null;
            if (DocumentID == docID && PageID == pageID)
                Delete();

        }

        /// <summary>
        /// Like the previous overload, but takes an explicit page index in place of
        /// SelectedPageIndex.
        /// </summary>
        public static void UpdateClipboard(DocReviewNode node, int pageIndex)
        {
            // Returning early avoids reading and hashing the source file when there is nothing to
            // compare.
            if (ContainsData() == false)
                return;
            var docID = node.XDocInfo.GetDocumentId();
            var pageID = node.XDocInfo.XDocument.ComputePageHMACSHA1Hash(pageIndex);
            if (DocumentID == docID && PageID == pageID)
                Delete();

        }

    }

    /// <summary>
    /// Event data that carries the same document id and page fingerprint pair that DRClipboard
    /// stores.
    /// </summary>
    public class ClipboardArgs : EventArgs
    {
        public int DocumentID { get; set; }
        public string PageID { get; set; }

        public ClipboardArgs(int DocumentID, string PageID)
        {
            this.DocumentID = DocumentID;
            this.PageID = PageID;
        }
    }

}
