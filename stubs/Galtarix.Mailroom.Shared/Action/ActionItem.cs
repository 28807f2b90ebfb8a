// Stand-in for the maker's shared mailroom library Galtarix.Mailroom.Shared (not in this tree): the edit actions that a
// batch's events record, saved to and loaded from the tracking file.
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Galtarix.Mailroom.Shared.Action
{
    /// <summary>
    /// One edit of a batch's documents or pages. Documents and pages are named by their ids; the
    /// text form is what the reporting log writes.
    /// </summary>
    [XmlInclude(typeof(AcceptSuggestedClassAction)), XmlInclude(typeof(AddDocumentAction)), XmlInclude(typeof(AddPageAction)),
     XmlInclude(typeof(ChangeClassAction)), XmlInclude(typeof(ChangeConfidentClassAction)), XmlInclude(typeof(ChangeSuggestedClassAction)),
     XmlInclude(typeof(CopyDocumentAction)), XmlInclude(typeof(CopyPageAction)), XmlInclude(typeof(CreateDocumentAction)),
     XmlInclude(typeof(DeleteDocumentAction)), XmlInclude(typeof(DeletePageAction)), XmlInclude(typeof(MergeDocumentAction)),
     XmlInclude(typeof(MoveDocumentAction)), XmlInclude(typeof(MoveDocumentInAction)), XmlInclude(typeof(MoveDocumentOutAction)),
     XmlInclude(typeof(MovePageAction)), XmlInclude(typeof(RotatePageAction)), XmlInclude(typeof(SplitDocumentAction)),
     XmlInclude(typeof(RejectDocumentAction)), XmlInclude(typeof(RejectPageAction)), XmlInclude(typeof(UnrejectDocumentAction)),
     XmlInclude(typeof(UnrejectPageAction))]
    public abstract class ActionItem
    {
        public override string ToString()
        {
            return GetType().Name + Describe();
        }

        protected abstract string Describe();

        protected static string PageList(List<string> pages)
        {
            return pages == null ? string.Empty : string.Join(",", pages);
        }
    }

    /// <summary>An action on one document.</summary>
    public abstract class DocumentActionItem : ActionItem
    {
        public string DocID { get; set; }

        protected override string Describe()
        {
            return ": DocID=" + DocID;
        }
    }

    /// <summary>An action on one page of a document.</summary>
    public abstract class PageActionItem : ActionItem
    {
        public string PageID { get; set; }
        public string DocID { get; set; }

        protected override string Describe()
        {
            return ": PageID=" + PageID + ", DocID=" + DocID;
        }
    }
}
