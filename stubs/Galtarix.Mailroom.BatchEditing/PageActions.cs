// Stand-in for the maker's batch-editing library (Galtarix.Mailroom.BatchEditing): the actions on pages, each handing
// on to the suite's batch editing (108).
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Editing = Galtarix.Mailroom.Common.BatchEditing;

namespace Galtarix.Mailroom.BatchEditing
{
    public class CopyPage : BatchEditingAction
    {
        public CopyPage(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeCopyPageEventHandler BeforeCopyPage;
        public event AfterCopyPageEventHandler AfterCopyPage;

        public bool Execute(CscXDocInfo srcXDocInfo, int srcPageIndex, CscXDocInfo targetXDocInfo, int targetPageIndex)
        {
            return Run(srcXDocInfo, editing => editing.CopyPage(srcXDocInfo.GlobalIndex, srcPageIndex, targetXDocInfo.GlobalIndex, targetPageIndex, Validate));
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeCopyPage += (CscXDocInfo target, int targetPage, CscXDocInfo source, int sourcePage, ref bool cancel) => BeforeCopyPage?.Invoke(target, targetPage, source, sourcePage, ref cancel);
            editing.AfterCopyPage += (target, targetPage, source, sourcePage) => AfterCopyPage?.Invoke(target, targetPage, source, sourcePage);
        }
    }

    public class DeletePage : BatchEditingAction
    {
        public DeletePage(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeDeletePageEventHandler BeforeDeletePage;
        public event AfterDeletePageEventHandler AfterDeletePage;

        public bool Execute(CscXDocInfo xDocInfo, int pageIndex)
        {
            return Run(xDocInfo, editing => editing.DeletePage(xDocInfo.GlobalIndex, pageIndex, Validate));
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeDeletePage += (CscXDocInfo info, int page, ref bool cancel) => BeforeDeletePage?.Invoke(info, page, ref cancel);
            editing.AfterDeletePage += (info, page) => AfterDeletePage?.Invoke(info, page);
        }
    }

    public class MovePage : BatchEditingAction
    {
        public MovePage(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeMovePageEventHandler BeforeMovePage;
        public event AfterMovePageEventHandler AfterMovePage;

        public bool Execute(CscXDocInfo srcXDocInfo, int srcPageIndex, CscXDocInfo targetXDocInfo, int targetPageIndex)
        {
            bool canceled = false;
            return Run(srcXDocInfo, editing => editing.MovePage(srcXDocInfo.GlobalIndex, srcPageIndex, targetXDocInfo.GlobalIndex, targetPageIndex, ref canceled, Validate)) && !canceled;
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeMovePage += (CscXDocInfo target, int targetPage, CscXDocInfo source, int sourcePage, ref bool cancel) => BeforeMovePage?.Invoke(target, targetPage, source, sourcePage, ref cancel);
            editing.AfterMovePage += (target, targetPage, source, sourcePage) => AfterMovePage?.Invoke(target, targetPage, source, sourcePage);
        }
    }

    /// <summary>Copies a page into a new document right after its own.</summary>
    public class CopyPageToNewDocument : BatchEditingAction
    {
        public CopyPageToNewDocument(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeCopyPageToNewDocumentEventHandler BeforeCopyPageToNewDocument;
        public event AfterCopyPageToNewDocumentEventHandler AfterCopyPageToNewDocument;

        public bool Execute(CscXDocInfo srcXDocInfo, int srcPageIndex, out CscXDocInfo newXDocInfo)
        {
            var folder = srcXDocInfo.ParentFolder;
            int toIndex = srcXDocInfo.IndexInFolder + 1;
            bool done = Run(srcXDocInfo, editing => editing.CopyPageToNewDocument(srcXDocInfo.GlobalIndex, srcPageIndex, GlobalIndexOf(folder), toIndex, Validate));
            newXDocInfo = done ? folder.DocInfos[toIndex] : null;
            return done;
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeCopyPageToNewDocument += (CscXDocInfo source, int page, CscXFolder target, int index, ref bool cancel) =>
            {
                string className = source.ExtractionClass;
                BeforeCopyPageToNewDocument?.Invoke(source, page, target, index, ref className, ref cancel);
            };
            editing.AfterCopyPageToNewDocument += (source, page, copy) => AfterCopyPageToNewDocument?.Invoke(source, page, copy);
        }
    }

    public class RotatePage : BatchEditingAction
    {
        public RotatePage(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeRotatePageEventHandler BeforeRotatePage;
        public event AfterRotatePageEventHandler AfterRotatePage;

        public bool Execute(CscXDocInfo xDocInfo, int pageIndex, CscRotationInfo rotation)
        {
            return Run(xDocInfo, editing => editing.RotatePage(xDocInfo.GlobalIndex, pageIndex, RotationType(rotation), Validate));
        }

        /// <summary>The page rotation that the batch editing takes for a rotation of the image.</summary>
        private static CscXDocRotationTypeEnum RotationType(CscRotationInfo rotation)
        {
            switch (rotation)
            {
                case CscRotationInfo.CscImgRotation90Right: return CscXDocRotationTypeEnum.Csc_RT_Clockwise;
                case CscRotationInfo.CscImgRotation90Left: return CscXDocRotationTypeEnum.Csc_RT_Counterclockwise;
                case CscRotationInfo.CscImgRotation180: return CscXDocRotationTypeEnum.Csc_RT_Upsidedown;
                default: return CscXDocRotationTypeEnum.Csc_RT_NoRotation;
            }
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeRotatePage += (CscXDocInfo info, int page, CscRotationInfo rotation, ref bool cancel) => BeforeRotatePage?.Invoke(info, page, rotation, ref cancel);
            editing.AfterRotatePage += (info, page, rotation) => AfterRotatePage?.Invoke(info, page, rotation);
        }
    }
}
