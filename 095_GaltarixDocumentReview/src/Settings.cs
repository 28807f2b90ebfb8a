/*
 * Two classes hold the document review's registry settings: BatchSettings works under the local
 * machine root on top of BatchSettingsBase, and UserSettings works under the user root. Each
 * constructor reads its own properties, passing every default to the registry accessor as a
 * string, and Save writes the current property values back. Integers, enum values and booleans are
 * stored as decimal text, with booleans as 1 or 0, and the zoom doubles as invariant-culture text.
 */
using Galtarix.Transformation.Shared.Registry;

namespace Galtarix.DocumentReview
{
    /// <summary>
    /// The document review's batch settings, kept under the machine-wide registry key given (…\DocumentReview):
    /// read on construction and written back by Save. Closing a batch (confirmed, automatically) is the module's batch
    /// handling, which the batch management (088) takes as the client logic's settings of that key.
    /// </summary>
    public class BatchSettings : Galtarix.Mailroom.ClientLogic.BatchSettingsBase
    {
        /// <summary>How the documents stand when a batch opens.</summary>
        public enum DocumentDisplayBehaviour
        {
            /// <summary>
            /// The setting is stored as the member's integer value (0, 1, 2 in declaration order),
            /// so reordering or inserting members changes what saved values mean.
            /// </summary>
            CollapseAllOnLoad,
            ExpandProblemsOnLoad,
            ExpandAllOnLoad
        }

        private const string REGKEY_EXPANDPROBLEMSONLOAD = "ExpandProblemsOnLoad";

        private readonly string _registryPath;

        /// <summary>
        /// The path is split at its last backslash, so "X\Y\DocumentReview" gives the base "X\Y"
        /// and "DocumentReview". A path without any backslash makes Substring(0, -1) throw
        /// ArgumentOutOfRangeException.
        /// </summary>
        public BatchSettings(string sRegRoot)
            : base(sRegRoot.Substring(0, sRegRoot.LastIndexOf('\\')), sRegRoot.Substring(sRegRoot.LastIndexOf('\\') + 1))
        {
            _registryPath = sRegRoot;
            // The stored integer is cast without a range check, so a stored 7 yields an enum value
            // outside the three members. The default handed to Read is ExpandProblemsOnLoad, which
            // is 1.
            ExpandProblemsOnLoad = (DocumentDisplayBehaviour)Read(REGKEY_EXPANDPROBLEMSONLOAD, (int)DocumentDisplayBehaviour.ExpandProblemsOnLoad);
        }

        public DocumentDisplayBehaviour ExpandProblemsOnLoad { get; set; }

        /// <summary>
        /// This hides the base Save rather than overriding it, so a call through a
        /// BatchSettingsBase reference writes only the base settings and skips
        /// ExpandProblemsOnLoad.
        /// </summary>
        public new void Save()
        {
            base.Save();
            Write(REGKEY_EXPANDPROBLEMSONLOAD, (int)ExpandProblemsOnLoad);
        }

        private int Read(string name, int defaultValue)
        {
            // Convert.ToInt32 throws FormatException when the stored text is not a whole number.
            return System.Convert.ToInt32(RegistryAccessor.Instance.GetValue(eRegistryRoot.LOCAL_MACHINE, _registryPath, name, defaultValue.ToString()));
        }

        private void Write(string name, int value)
        {
            RegistryAccessor.Instance.SetValue(eRegistryRoot.LOCAL_MACHINE, _registryPath, name, value.ToString());
        }
    }

    /// <summary>
    /// The document review's settings of the user, kept under the user's registry key given (…\DocumentReview):
    /// the window's place and size, the viewer's size and zoom, mark mode, the rotation warning and script
    /// debugging; read on construction and written back by Save.
    /// </summary>
    public class UserSettings
    {
        private readonly string _registryPath;

        public UserSettings(string sRegRoot)
        {
            _registryPath = sRegRoot;
            WindowXPosition = Read("WindowXPosition", -1);
            WindowYPosition = Read("WindowYPosition", -1);
            WindowHeight = Read("WindowHeight", -1);
            WindowWidth = Read("WindowWidth", -1);
            WindowState = Read("WindowState", 0);
            ViewerWidth = Read("ViewerWidth", -1);
            ViewerHeight = Read("ViewerHeight", -1);
            ViewerZoomMode = (Galtarix.Memphis.Viewer.MpsZoomMode)Read("ViewerZoomMode", 0);
            // The value is parsed with the invariant culture to match the "R" text Save writes, so
            // a zoom of 1.5 stays "1.5" under any locale rather than "1,5".
            ViewerZoomValue = System.Convert.ToDouble(RegistryAccessor.Instance.GetValue(eRegistryRoot.USER, _registryPath, "ViewerZoomValue", "1"), System.Globalization.CultureInfo.InvariantCulture);
            ViewerZoomStep = System.Convert.ToDouble(RegistryAccessor.Instance.GetValue(eRegistryRoot.USER, _registryPath, "ViewerZoomStep", "20"), System.Globalization.CultureInfo.InvariantCulture);
            // Any nonzero stored number reads as true, while Save writes back only 1 or 0.
            ZoomSettingsApplied = Read("ZoomSettingsApplied", 0) != 0;
            IsMarkMode = Read("IsMarkMode", 0) != 0;
            SuppressRotateWarning = Read("SuppressRotateWarning", 0) != 0;
            AllowScriptDebugging = Read("AllowScriptDebugging", 0) != 0;
        }

        public int WindowXPosition { get; set; }
        public int WindowYPosition { get; set; }
        public int WindowHeight { get; set; }
        public int WindowWidth { get; set; }
        public int WindowState { get; set; }
        public int ViewerWidth { get; set; }
        public int ViewerHeight { get; set; }
        public Galtarix.Memphis.Viewer.MpsZoomMode ViewerZoomMode { get; set; }
        public double ViewerZoomValue { get; set; }
        public double ViewerZoomStep { get; set; }
        public bool ZoomSettingsApplied { get; set; }
        public bool IsMarkMode { get; set; }
        public bool SuppressRotateWarning { get; set; }
        public bool AllowScriptDebugging { get; set; }

        /// <summary>
        /// Every property is written unconditionally, so assigning properties changes nothing in
        /// the registry until this runs.
        /// </summary>
        public void Save()
        {
            Write("WindowXPosition", WindowXPosition);
            Write("WindowYPosition", WindowYPosition);
            Write("WindowHeight", WindowHeight);
            Write("WindowWidth", WindowWidth);
            Write("WindowState", WindowState);
            Write("ViewerWidth", ViewerWidth);
            Write("ViewerHeight", ViewerHeight);
            Write("ViewerZoomMode", (int)ViewerZoomMode);
            // The round-trip "R" format keeps every significant digit, so the double read back
            // equals the one saved.
            RegistryAccessor.Instance.SetValue(eRegistryRoot.USER, _registryPath, "ViewerZoomValue", ViewerZoomValue.ToString("R", System.Globalization.CultureInfo.InvariantCulture));
            RegistryAccessor.Instance.SetValue(eRegistryRoot.USER, _registryPath, "ViewerZoomStep", ViewerZoomStep.ToString("R", System.Globalization.CultureInfo.InvariantCulture));
            Write("ZoomSettingsApplied", ZoomSettingsApplied ? 1 : 0);
            Write("IsMarkMode", IsMarkMode ? 1 : 0);
            Write("SuppressRotateWarning", SuppressRotateWarning ? 1 : 0);
            Write("AllowScriptDebugging", AllowScriptDebugging ? 1 : 0);
        }

        private int Read(string name, int defaultValue)
        {
            return System.Convert.ToInt32(RegistryAccessor.Instance.GetValue(eRegistryRoot.USER, _registryPath, name, defaultValue.ToString()));
        }

        private void Write(string name, int value)
        {
            RegistryAccessor.Instance.SetValue(eRegistryRoot.USER, _registryPath, name, value.ToString());
        }
    }
}
