// Stand-in for DevExpress.XtraEditors.Repository.RepositoryItemTextEdit: the settings of a text
// editor.

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTextEdit : RepositoryItem
    {
        private TextEdit owner;
        private char passwordChar;

        public bool ValidateOnEnterKey { get; set; }

        /// <summary>
        /// The character shown in place of each typed one; '\0' shows the text.
        /// </summary>
        public char PasswordChar
        {
            get { return passwordChar; }
            set
            {
                passwordChar = value;
                if (owner != null)
                {
                    owner.PasswordChar = value;
                }
            }
        }

        internal void Attach(TextEdit editor)
        {
            owner = editor;
            editor.PasswordChar = passwordChar;
            base.Connect(editor);
        }

        internal override System.Windows.Forms.Control CreateEditor()
        {
            return new TextEdit(this);
        }
    }
}
