// Stand-in for the Basic IDE ActiveX control (WinWrap Basic) and its wrapper, which the script window hosts: a plain
// WinForms text editor of the script sheet. It loads the sheet from FileName, writes it back there when the text
// changed (Save), raises Change as the text is edited, and runs the editing menu commands (undo, cut, copy, paste,
// delete, select all, indent, outdent). Running, pausing and debugging scripts are the Basic engine's work: they
// do nothing here, so no macro ever begins.
namespace Galtarix.WinWrapBasic
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.IO;
    using System.Windows.Forms;

    public class AxBasicIdeCtl : Control, ISupportInitialize
    {
        private readonly TextBox editor;
        private readonly BasicIdeCtl ocx;
        private string fileName = string.Empty;
        private bool loading;

        public AxBasicIdeCtl()
        {
            editor = new TextBox
            {
                Multiline = true,
                AcceptsTab = true,
                AcceptsReturn = true,
                ScrollBars = ScrollBars.Both,
                WordWrap = false,
                Dock = DockStyle.Fill,
                Font = new Font(FontFamily.GenericMonospace, 9f)
            };
            editor.TextChanged += (sender, e) =>
            {
                if (loading) return;
                Changed = true;
                Change?.Invoke(this, EventArgs.Empty);
            };
            Controls.Add(editor);
            ocx = new BasicIdeCtl(this);
        }

        public event EventHandler ActiveSheetChange;
        public event EventHandler Change;
        public event EventHandler PauseEvent;
        public event _DBasicIdeCtlEvents_MacroBeginEventHandler MacroBegin;
        public event _DBasicIdeCtlEvents_MacroEndEventHandler MacroEnd;
        public event _DBasicIdeCtlEvents_OverrideMenuCommandEventHandler OverrideMenuCommand;

        /// <summary>Kept as set; there is no ActiveX state here.</summary>
        public AxHost.State OcxState { get; set; }

        /// <summary>The script sheet's file: setting it loads the file's text (an empty sheet when it does not exist).</summary>
        public string FileName
        {
            get { return fileName; }
            set
            {
                fileName = value ?? string.Empty;
                loading = true;
                editor.Text = File.Exists(fileName) ? File.ReadAllText(fileName) : string.Empty;
                loading = false;
                Changed = false;
                ActiveSheetChange?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>The text of the sheet.</summary>
        public string Script
        {
            get { return editor.Text; }
            set { editor.Text = value ?? string.Empty; }
        }

        /// <summary>True when the sheet was edited since it was loaded or saved.</summary>
        public bool Changed { get; set; }

        /// <summary>The sheet shown (one sheet here).</summary>
        public int ActiveSheet { get; set; }

        /// <summary>No script runs here.</summary>
        public bool Run { get; set; }

        /// <summary>No script is paused here.</summary>
        public bool Pause { get; set; }

        public bool ToolbarVisible { get; set; } = true;
        public bool StatusVisible { get; set; } = true;
        public bool EditTools { get; set; }
        public bool AlwaysSplit { get; set; }
        public bool TabAsSpaces { get; set; }
        public int TabWidth { get; set; } = 4;

        public override Font Font
        {
            get { return editor.Font; }
            set { editor.Font = value; }
        }

        /// <summary>The file of a sheet (the COM property FileName(sheet)); the editor shows one sheet.</summary>
        public string get_FileName(int sheet) => FileName;

        /// <summary>Whether a sheet's text changed since it was loaded or saved (the COM property Changed(sheet)).</summary>
        public bool get_Changed(int sheet) => Changed;

        /// <summary>The control object behind the host.</summary>
        public BasicIdeCtl GetOcx() => ocx;

        /// <summary>Writes the sheet back to its file.</summary>
        public void Save()
        {
            if (fileName.Length == 0) return;
            File.WriteAllText(fileName, editor.Text);
            Changed = false;
        }

        /// <summary>Runs an editing command of the menu; the Basic engine's commands do nothing here.</summary>
        public void ExecuteMenuCommand(BasicCmdConstants command)
        {
            switch (command)
            {
                case BasicCmdConstants.bbxCmdUndo: editor.Undo(); break;
                case BasicCmdConstants.bbxCmdCut: editor.Cut(); break;
                case BasicCmdConstants.bbxCmdCopy: editor.Copy(); break;
                case BasicCmdConstants.bbxCmdPaste: editor.Paste(); break;
                case BasicCmdConstants.bbxCmdDelete: editor.SelectedText = string.Empty; break;
                case BasicCmdConstants.bbxCmdSelectAll: editor.SelectAll(); break;
                case BasicCmdConstants.bbxCmdIndent: Indent("\t"); break;
                case BasicCmdConstants.bbxCmdUnindent: Outdent(); break;
                case BasicCmdConstants.bbxCmdTabAsSpaces: TabAsSpaces = !TabAsSpaces; break;
            }
        }

        /// <summary>True for the editing commands that the editor runs.</summary>
        public bool IsMenuCommandEnabled(short command)
        {
            switch ((BasicCmdConstants)command)
            {
                case BasicCmdConstants.bbxCmdUndo: return editor.CanUndo;
                case BasicCmdConstants.bbxCmdCut:
                case BasicCmdConstants.bbxCmdCopy:
                case BasicCmdConstants.bbxCmdDelete: return editor.SelectionLength > 0;
                case BasicCmdConstants.bbxCmdPaste:
                case BasicCmdConstants.bbxCmdSelectAll:
                case BasicCmdConstants.bbxCmdIndent:
                case BasicCmdConstants.bbxCmdUnindent:
                case BasicCmdConstants.bbxCmdTabAsSpaces: return true;
                default: return false;
            }
        }

        /// <summary>True for the view and editing switches that are on.</summary>
        public bool IsMenuCommandChecked(short command)
        {
            switch ((BasicCmdConstants)command)
            {
                case BasicCmdConstants.bbxCmdTabAsSpaces: return TabAsSpaces;
                case BasicCmdConstants.bbxCmdToolbar: return ToolbarVisible;
                case BasicCmdConstants.bbxCmdStatus: return StatusVisible;
                case BasicCmdConstants.bbxCmdEditTools: return EditTools;
                case BasicCmdConstants.bbxCmdAlwaysSplit: return AlwaysSplit;
                default: return false;
            }
        }

        private void Indent(string prefix)
        {
            editor.SelectedText = prefix + editor.SelectedText.Replace("\n", "\n" + prefix);
        }

        private void Outdent()
        {
            string[] lines = editor.SelectedText.Split('\n');
            for (int i = 0; i < lines.Length; i++)
                if (lines[i].StartsWith("\t")) lines[i] = lines[i].Substring(1);
            editor.SelectedText = string.Join("\n", lines);
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }

    /// <summary>The control object of the Basic IDE, which the host hands out (GetOcx).</summary>
    public class BasicIdeCtl
    {
        private readonly AxBasicIdeCtl host;

        internal BasicIdeCtl(AxBasicIdeCtl host)
        {
            this.host = host;
        }

        public string FileName
        {
            get { return host.FileName; }
            set { host.FileName = value; }
        }

        public bool Changed
        {
            get { return host.Changed; }
            set { host.Changed = value; }
        }

        public void Save() => host.Save();

        /// <summary>Whether a script runs (none runs here); setting it False stops it.</summary>
        public bool Run
        {
            get { return host.Run; }
            set { host.Run = value; }
        }

        /// <summary>Whether the running macro is paused (the host's Pause).</summary>
        public bool Pause
        {
            get { return host.Pause; }
            set { host.Pause = value; }
        }
    }

    public class _DBasicIdeCtlEvents_MacroBeginEvent : EventArgs
    {
    }

    public class _DBasicIdeCtlEvents_MacroEndEvent : EventArgs
    {
    }

    public class _DBasicIdeCtlEvents_OverrideMenuCommandEvent : EventArgs
    {
        public _DBasicIdeCtlEvents_OverrideMenuCommandEvent(int command)
        {
            this.command = command;
        }

        public int command;
        public bool handled;
    }

    public delegate void _DBasicIdeCtlEvents_MacroBeginEventHandler(object sender, _DBasicIdeCtlEvents_MacroBeginEvent e);

    public delegate void _DBasicIdeCtlEvents_MacroEndEventHandler(object sender, _DBasicIdeCtlEvents_MacroEndEvent e);

    public delegate void _DBasicIdeCtlEvents_OverrideMenuCommandEventHandler(object sender, _DBasicIdeCtlEvents_OverrideMenuCommandEvent e);

    /// <summary>The menu commands of the Basic IDE.</summary>
    public enum BasicCmdConstants
    {
        bbxCmdUndo = 1, bbxCmdRedo, bbxCmdCut, bbxCmdCopy, bbxCmdPaste, bbxCmdDelete, bbxCmdSelectAll, bbxCmdIndent,
        bbxCmdUnindent, bbxCmdTabAsSpaces, bbxCmdFind, bbxCmdReplace, bbxCmdFindAgain, bbxCmdCompleteWord,
        bbxCmdParameterInfo, bbxCmdDialogEditor, bbxCmdFormEditor, bbxCmdProperties, bbxCmdPrint, bbxCmdPrintSetup,
        bbxCmdImmediateWindow, bbxCmdWatchWindow, bbxCmdStackWindow, bbxCmdLoadedWindow, bbxCmdToolbar, bbxCmdStatus,
        bbxCmdEditTools, bbxCmdAlwaysSplit, bbxCmdFont, bbxCmdAddWatch, bbxCmdBreakpoint, bbxCmdBrowse,
        bbxCmdClearAllBreakpoints, bbxCmdLookupHelp, bbxCmdQuickWatch, bbxCmdSearchMSDN, bbxCmdSetNextStatement,
        bbxCmdShowNextStatement, bbxCmdStepInto, bbxCmdStepOut, bbxCmdStepOver, bbxCmdStepToCursor, bbxCmdTabWidth1,
        bbxCmdTabWidth2, bbxCmdTabWidth3, bbxCmdTabWidth4, bbxCmdTabWidth5, bbxCmdTabWidth6, bbxCmdTabWidth7,
        bbxCmdTabWidth8, bbxCmdFirstKOFAXMENUCOMMAND = 1000
    }
}
