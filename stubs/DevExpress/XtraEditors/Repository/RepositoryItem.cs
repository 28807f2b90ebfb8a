// Stand-in for DevExpress.XtraEditors.Repository.RepositoryItem: the settings and event handlers of an
// in-place editor, shared by every editor made from it. The events are raised with the editor that
// the user works in as sender.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraEditors.Repository
{
    public abstract class RepositoryItem : Component, ISupportInitialize
    {
        public string Name { get; set; }

        public event EventHandler EditValueChanged;
        public event EventHandler Enter;
        public event EventHandler Leave;
        public event EventHandler DoubleClick;
        public event KeyEventHandler KeyDown;
        public event MouseEventHandler MouseUp;
        public event CancelEventHandler Validating;

        /// <summary>
        /// Makes the editor control that a tree list column shows for this item.
        /// </summary>
        internal abstract Control CreateEditor();

        /// <summary>
        /// Raises this item's events for what happens in the editor.
        /// </summary>
        internal void Connect(Control editor)
        {
            editor.TextChanged += (sender, e) => { if (EditValueChanged != null) EditValueChanged(editor, e); };
            editor.Enter += (sender, e) => { if (Enter != null) Enter(editor, e); };
            editor.Leave += (sender, e) => { if (Leave != null) Leave(editor, e); };
            editor.DoubleClick += (sender, e) => { if (DoubleClick != null) DoubleClick(editor, e); };
            editor.KeyDown += (sender, e) => { if (KeyDown != null) KeyDown(editor, e); };
            editor.MouseUp += (sender, e) => { if (MouseUp != null) MouseUp(editor, e); };
            editor.Validating += (sender, e) => { if (Validating != null) Validating(editor, e); };
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }
}
