/*
 * Receives the events that a document object raises through the _ICscXDocumentEvents interface and
 * hands each one to whatever handler has been placed in a matching public delegate field. Each
 * interface method checks its own delegate field and, when it is set, calls it with the same
 * arguments in the same order. When the field is null, the event is dropped without error. No
 * other state is shared between the methods, and events may arrive in any order. Handlers can be
 * attached or swapped at any time by assigning the fields.
 */
namespace Galtarix.Cascade.XDoc
{
    using Microsoft.Win32;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;

    /// <summary>
    /// FHidden marks the type as hidden in the type library, and ClassInterfaceType.None means no
    /// class interface is made for COM, so COM callers reach this object only through the
    /// interfaces it implements, here _ICscXDocumentEvents.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _ICscXDocumentEvents_SinkHelper : _ICscXDocumentEvents
    {
        /// <summary>
        /// Every m_...Delegate field pairs with exactly one interface method below, and a null
        /// field means that event is ignored; assigning a combined (multicast) delegate makes one
        /// event reach several handlers in the order they were combined.
        /// </summary>
        public _ICscXDocumentEvents_FieldTextChangedEventHandler m_FieldTextChangedDelegate;
        public _ICscXDocumentEvents_FieldStateChangedEventHandler m_FieldStateChangedDelegate;
        public _ICscXDocumentEvents_TableCellTextChangedEventHandler m_TableCellTextChangedDelegate;
        public _ICscXDocumentEvents_TableCellStateChangedEventHandler m_TableCellStateChangedDelegate;
        public _ICscXDocumentEvents_TableRowAddedEventHandler m_TableRowAddedDelegate;
        public _ICscXDocumentEvents_TableRowDeletedEventHandler m_TableRowDeletedDelegate;
        public _ICscXDocumentEvents_TableRowsClearedEventHandler m_TableRowsClearedDelegate;
        public _ICscXDocumentEvents_DocumentStateChangedEventHandler m_DocumentStateChangedDelegate;
        public _ICscXDocumentEvents_DocumentSavedEventHandler m_DocumentSavedDelegate;
        public _ICscXDocumentEvents_PageStructureChangedEventHandler m_PageStructureChangedDelegate;
        public _ICscXDocumentEvents_TableRowMovedEventHandler m_TableRowMovedDelegate;
        public _ICscXDocumentEvents_TableRowsSwappedEventHandler m_TableRowsSwappedDelegate;
        public _ICscXDocumentEvents_DocumentNextValidationInstanceChangedEventHandler m_DocumentNextValidationInstanceChangedDelegate;
        public _ICscXDocumentEvents_FieldVerifiedChangedEventHandler m_FieldVerifiedChangedDelegate;
        public _ICscXDocumentEvents_DocumentVerifiedChangedEventHandler m_DocumentVerifiedChangedDelegate;
        public _ICscXDocumentEvents_FieldChangedEventHandler m_FieldChangedDelegate;
        public _ICscXDocumentEvents_TableCellChangedEventHandler m_TableCellChangedDelegate;
        public _ICscXDocumentEvents_DocumentClassChangedEventHandler m_DocumentClassChangedDelegate;
        public _ICscXDocumentEvents_PageRotationChangedEventHandler m_PageRotationChangedDelegate;
        public _ICscXDocumentEvents_DocumentModifiedEventHandler m_DocumentModifiedDelegate;
        public _ICscXDocumentEvents_ForceClassificationOnlineLearningChangedEventHandler m_ForceClassificationOnlineLearningChangedDelegate;
        public _ICscXDocumentEvents_FieldAddedEventHandler m_FieldAddedDelegate;
        public _ICscXDocumentEvents_OnLoadAcquireDecryptionTokenEventHandler m_OnLoadAcquireDecryptionTokenDelegate;
        public _ICscXDocumentEvents_OnSaveAcquireDecryptionTokenEventHandler m_OnSaveAcquireDecryptionTokenDelegate;
        public _ICscXDocumentEvents_DocumentValidateExecutedEventHandler m_DocumentValidateExecutedDelegate;
        /// <summary>
        /// The constructor sets this to zero, and no method in this class reads or changes it.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Like every method here, it forwards its argument unchanged, so a handler sees exactly
        /// what the event source sent.
        /// </summary>
        public void FieldTextChanged(int a)
        {
            // The null test matters because calling a null delegate throws NullReferenceException,
            // which would surface to the event source as a failed call instead of a quiet no-op.
            if (this.m_FieldTextChangedDelegate != null)
            {
                this.m_FieldTextChangedDelegate(a);
            }
        }

        public void FieldStateChanged(int a)
        {
            if (this.m_FieldStateChangedDelegate != null)
            {
                this.m_FieldStateChangedDelegate(a);
            }
        }

        /// <summary>
        /// The three ints are passed through in the order a, b, c; no method here checks or
        /// range-tests them, so any validation is the handler's job.
        /// </summary>
        public void TableCellTextChanged(int a, int b, int c)
        {
            if (this.m_TableCellTextChangedDelegate != null)
            {
                this.m_TableCellTextChangedDelegate(a, b, c);
            }
        }

        public void TableCellStateChanged(int a, int b, int c)
        {
            if (this.m_TableCellStateChangedDelegate != null)
            {
                this.m_TableCellStateChangedDelegate(a, b, c);
            }
        }

        public void TableRowAdded(int a, int b)
        {
            if (this.m_TableRowAddedDelegate != null)
            {
                this.m_TableRowAddedDelegate(a, b);
            }
        }

        public void TableRowDeleted(int a, int b)
        {
            if (this.m_TableRowDeletedDelegate != null)
            {
                this.m_TableRowDeletedDelegate(a, b);
            }
        }

        public void TableRowsCleared(int a)
        {
            if (this.m_TableRowsClearedDelegate != null)
            {
                this.m_TableRowsClearedDelegate(a);
            }
        }

        /// <summary>
        /// Boolean events are forwarded as is; with no handler set, a true or false from the source
        /// has no effect.
        /// </summary>
        public void DocumentStateChanged(bool a)
        {
            if (this.m_DocumentStateChangedDelegate != null)
            {
                this.m_DocumentStateChangedDelegate(a);
            }
        }

        /// <summary>
        /// Events with no arguments, such as this one, carry only the fact that they happened.
        /// </summary>
        public void DocumentSaved()
        {
            if (this.m_DocumentSavedDelegate != null)
            {
                this.m_DocumentSavedDelegate();
            }
        }

        public void PageStructureChanged()
        {
            if (this.m_PageStructureChangedDelegate != null)
            {
                this.m_PageStructureChangedDelegate();
            }
        }

        public void TableRowMoved(int a, int b, int c)
        {
            if (this.m_TableRowMovedDelegate != null)
            {
                this.m_TableRowMovedDelegate(a, b, c);
            }
        }

        public void TableRowsSwapped(int a, int b, int c)
        {
            if (this.m_TableRowsSwappedDelegate != null)
            {
                this.m_TableRowsSwappedDelegate(a, b, c);
            }
        }

        public void DocumentNextValidationInstanceChanged(int a)
        {
            if (this.m_DocumentNextValidationInstanceChangedDelegate != null)
            {
                this.m_DocumentNextValidationInstanceChangedDelegate(a);
            }
        }

        public void FieldVerifiedChanged(int a)
        {
            if (this.m_FieldVerifiedChangedDelegate != null)
            {
                this.m_FieldVerifiedChangedDelegate(a);
            }
        }

        public void DocumentVerifiedChanged(bool a)
        {
            if (this.m_DocumentVerifiedChangedDelegate != null)
            {
                this.m_DocumentVerifiedChangedDelegate(a);
            }
        }

        public void FieldChanged(int a)
        {
            if (this.m_FieldChangedDelegate != null)
            {
                this.m_FieldChangedDelegate(a);
            }
        }

        public void TableCellChanged(int a, int b, int c)
        {
            if (this.m_TableCellChangedDelegate != null)
            {
                this.m_TableCellChangedDelegate(a, b, c);
            }
        }

        /// <summary>
        /// The string goes to the handler unchanged, null included, since nothing here checks it.
        /// </summary>
        public void DocumentClassChanged(string a)
        {
            if (this.m_DocumentClassChangedDelegate != null)
            {
                this.m_DocumentClassChangedDelegate(a);
            }
        }

        public void PageRotationChanged(int a)
        {
            if (this.m_PageRotationChangedDelegate != null)
            {
                this.m_PageRotationChangedDelegate(a);
            }
        }

        public void DocumentModified()
        {
            if (this.m_DocumentModifiedDelegate != null)
            {
                this.m_DocumentModifiedDelegate();
            }
        }

        public void ForceClassificationOnlineLearningChanged(bool a)
        {
            if (this.m_ForceClassificationOnlineLearningChangedDelegate != null)
            {
                this.m_ForceClassificationOnlineLearningChangedDelegate(a);
            }
        }

        public void FieldAdded(string a)
        {
            if (this.m_FieldAddedDelegate != null)
            {
                this.m_FieldAddedDelegate(a);
            }
        }

        /// <summary>
        /// Because the token is passed by ref, a handler can replace it, and the new value flows
        /// back through a to the caller of this method.
        /// </summary>
        public void OnLoadAcquireDecryptionToken(ref CscDecryptionToken a)
        {
            if (this.m_OnLoadAcquireDecryptionTokenDelegate != null)
            {
                // With a multicast delegate each handler runs in turn on the same ref variable, so
                // for example if the first handler sets a new token, the second sees that value
                // and the caller receives whatever the last handler left.
                this.m_OnLoadAcquireDecryptionTokenDelegate(ref a);
            }
        }

        /// <summary>
        /// It works like the load case: when no handler is attached, the token the caller passed in
        /// comes back unchanged.
        /// </summary>
        public void OnSaveAcquireDecryptionToken(ref CscDecryptionToken a)
        {
            if (this.m_OnSaveAcquireDecryptionTokenDelegate != null)
            {
                this.m_OnSaveAcquireDecryptionTokenDelegate(ref a);
            }
        }

        /// <summary>
        /// This is the last interface method, and it follows the same check-then-invoke pattern as
        /// all the others.
        /// </summary>
        public void DocumentValidateExecuted(bool a)
        {
            if (this.m_DocumentValidateExecutedDelegate != null)
            {
                this.m_DocumentValidateExecutedDelegate(a);
            }
        }

        /// <summary>
        /// Being internal, only code in this assembly can create the sink, while any code that
        /// holds a reference can set the public delegate fields.
        /// </summary>
        internal _ICscXDocumentEvents_SinkHelper()
        {
            // Every field starts at zero or null, so a new sink ignores every event until at least
            // one delegate field is assigned.
            this.m_dwCookie = 0;
            this.m_FieldTextChangedDelegate = null;
            this.m_FieldStateChangedDelegate = null;
            this.m_TableCellTextChangedDelegate = null;
            this.m_TableCellStateChangedDelegate = null;
            this.m_TableRowAddedDelegate = null;
            this.m_TableRowDeletedDelegate = null;
            this.m_TableRowsClearedDelegate = null;
            this.m_DocumentStateChangedDelegate = null;
            this.m_DocumentSavedDelegate = null;
            this.m_PageStructureChangedDelegate = null;
            this.m_TableRowMovedDelegate = null;
            this.m_TableRowsSwappedDelegate = null;
            this.m_DocumentNextValidationInstanceChangedDelegate = null;
            this.m_FieldVerifiedChangedDelegate = null;
            this.m_DocumentVerifiedChangedDelegate = null;
            this.m_FieldChangedDelegate = null;
            this.m_TableCellChangedDelegate = null;
            this.m_DocumentClassChangedDelegate = null;
            this.m_PageRotationChangedDelegate = null;
            this.m_DocumentModifiedDelegate = null;
            this.m_ForceClassificationOnlineLearningChangedDelegate = null;
            this.m_FieldAddedDelegate = null;
            this.m_OnLoadAcquireDecryptionTokenDelegate = null;
            this.m_OnSaveAcquireDecryptionTokenDelegate = null;
            this.m_DocumentValidateExecutedDelegate = null;
        }
    }
}
