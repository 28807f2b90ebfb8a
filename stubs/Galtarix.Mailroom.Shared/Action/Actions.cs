// Stand-in for the maker's shared mailroom library Galtarix.Mailroom.Shared (not in this tree): the edit actions that a
// batch's events record, saved to and loaded from the tracking file.
using System.Collections.Generic;

namespace Galtarix.Mailroom.Shared.Action
{
    public class AcceptSuggestedClassAction : DocumentActionItem
    {
        public AcceptSuggestedClassAction() { }
        public AcceptSuggestedClassAction(string docID) { DocID = docID; }
    }

    public class ChangeConfidentClassAction : DocumentActionItem
    {
        public ChangeConfidentClassAction() { }
        public ChangeConfidentClassAction(string docID) { DocID = docID; }
    }

    public class ChangeSuggestedClassAction : DocumentActionItem
    {
        public ChangeSuggestedClassAction() { }
        public ChangeSuggestedClassAction(string docID) { DocID = docID; }
    }

    public class CreateDocumentAction : DocumentActionItem
    {
        public CreateDocumentAction() { }
        public CreateDocumentAction(string docID) { DocID = docID; }
    }

    public class UnrejectDocumentAction : DocumentActionItem
    {
        public UnrejectDocumentAction() { }
        public UnrejectDocumentAction(string docID) { DocID = docID; }
    }

    public class ChangeClassAction : DocumentActionItem
    {
        public ChangeClassAction() { }
        public ChangeClassAction(string docID, string className) { DocID = docID; ClassName = className; }
        public string ClassName { get; set; }
        protected override string Describe() { return base.Describe() + ", ClassName=" + ClassName; }
    }

    public class RejectDocumentAction : DocumentActionItem
    {
        public RejectDocumentAction() { }
        public RejectDocumentAction(string docID, string rejectNote) { DocID = docID; RejectNote = rejectNote; }
        public string RejectNote { get; set; }
        protected override string Describe() { return base.Describe() + ", RejectNote=" + RejectNote; }
    }

    public class AddDocumentAction : DocumentActionItem
    {
        public AddDocumentAction() { }
        public AddDocumentAction(string docID, List<string> newPages) { DocID = docID; NewPages = newPages; }
        public List<string> NewPages { get; set; }
        protected override string Describe() { return base.Describe() + ", NewPages=" + PageList(NewPages); }
    }

    public class DeleteDocumentAction : DocumentActionItem
    {
        public DeleteDocumentAction() { }
        public DeleteDocumentAction(string docID, List<string> deletedPages) { DocID = docID; DeletedPages = deletedPages; }
        public List<string> DeletedPages { get; set; }
        protected override string Describe() { return base.Describe() + ", DeletedPages=" + PageList(DeletedPages); }
    }

    public class MoveDocumentAction : DocumentActionItem
    {
        public MoveDocumentAction() { }
        public MoveDocumentAction(string docID, List<string> pages) { DocID = docID; Pages = pages; }
        public List<string> Pages { get; set; }
        protected override string Describe() { return base.Describe() + ", Pages=" + PageList(Pages); }
    }

    public class MoveDocumentInAction : DocumentActionItem
    {
        public MoveDocumentInAction() { }
        public MoveDocumentInAction(string docID, List<string> movedPages) { DocID = docID; MovedPages = movedPages; }
        public List<string> MovedPages { get; set; }
        protected override string Describe() { return base.Describe() + ", MovedPages=" + PageList(MovedPages); }
    }

    public class MoveDocumentOutAction : DocumentActionItem
    {
        public MoveDocumentOutAction() { }
        public MoveDocumentOutAction(string docID, List<string> movedPages) { DocID = docID; MovedPages = movedPages; }
        public List<string> MovedPages { get; set; }
        protected override string Describe() { return base.Describe() + ", MovedPages=" + PageList(MovedPages); }
    }

    public class CopyDocumentAction : ActionItem
    {
        public CopyDocumentAction() { }
        public CopyDocumentAction(string orgDocID, string newDocID, List<string> newPages) { OrgDocID = orgDocID; NewDocID = newDocID; NewPages = newPages; }
        public string OrgDocID { get; set; }
        public string NewDocID { get; set; }
        public List<string> NewPages { get; set; }
        protected override string Describe() { return ": OrgDocID=" + OrgDocID + ", NewDocID=" + NewDocID + ", NewPages=" + PageList(NewPages); }
    }

    public class SplitDocumentAction : ActionItem
    {
        public SplitDocumentAction() { }
        public SplitDocumentAction(string orgDocID, string newDocID, List<string> movedPages) { OrgDocID = orgDocID; NewDocID = newDocID; MovedPages = movedPages; }
        public string OrgDocID { get; set; }
        public string NewDocID { get; set; }
        public List<string> MovedPages { get; set; }
        protected override string Describe() { return ": OrgDocID=" + OrgDocID + ", NewDocID=" + NewDocID + ", MovedPages=" + PageList(MovedPages); }
    }

    public class MergeDocumentAction : ActionItem
    {
        public MergeDocumentAction() { }
        public MergeDocumentAction(string idRemoved, string idRemaining, List<string> movedPages) { IDRemoved = idRemoved; IDRemaining = idRemaining; MovedPages = movedPages; }
        public string IDRemoved { get; set; }
        public string IDRemaining { get; set; }
        public List<string> MovedPages { get; set; }
        protected override string Describe() { return ": IDRemoved=" + IDRemoved + ", IDRemaining=" + IDRemaining + ", MovedPages=" + PageList(MovedPages); }
    }

    public class AddPageAction : PageActionItem
    {
        public AddPageAction() { }
        public AddPageAction(string pageID, string docID) { PageID = pageID; DocID = docID; }
    }

    public class DeletePageAction : PageActionItem
    {
        public DeletePageAction() { }
        public DeletePageAction(string pageID, string docID) { PageID = pageID; DocID = docID; }
    }

    public class MovePageAction : PageActionItem
    {
        public MovePageAction() { }
        public MovePageAction(string pageID, string docID) { PageID = pageID; DocID = docID; }
    }

    public class RotatePageAction : PageActionItem
    {
        public RotatePageAction() { }
        public RotatePageAction(string pageID, string docID) { PageID = pageID; DocID = docID; }
    }

    public class UnrejectPageAction : PageActionItem
    {
        public UnrejectPageAction() { }
        public UnrejectPageAction(string pageID, string docID) { PageID = pageID; DocID = docID; }
    }

    public class RejectPageAction : PageActionItem
    {
        public RejectPageAction() { }
        public RejectPageAction(string pageID, string rejectNote, string docID) { PageID = pageID; RejectNote = rejectNote; DocID = docID; }
        public string RejectNote { get; set; }
        protected override string Describe() { return base.Describe() + ", RejectNote=" + RejectNote; }
    }

    public class CopyPageAction : ActionItem
    {
        public CopyPageAction() { }
        public CopyPageAction(string orgPageID, string newPageID, string toDocID) { OrgPageID = orgPageID; NewPageID = newPageID; ToDocID = toDocID; }
        public string OrgPageID { get; set; }
        public string NewPageID { get; set; }
        public string ToDocID { get; set; }
        protected override string Describe() { return ": OrgPageID=" + OrgPageID + ", NewPageID=" + NewPageID + ", ToDocID=" + ToDocID; }
    }
}
