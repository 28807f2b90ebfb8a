namespace Galtarix.ProjectBuilder.Views.Script {
    using System.Reflection;


    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    public class ScriptView_lng {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal ScriptView_lng() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if ((resourceMan == null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Galtarix.ProjectBuilder.Views.Script.ScriptView_lng", typeof(ScriptView_lng).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        public static string AskStopScript {
            get {
                return ResourceManager.GetString("AskStopScript", resourceCulture);
            }
        }

        public static string GestureDebugAddWatch {
            get {
                return ResourceManager.GetString("GestureDebugAddWatch", resourceCulture);
            }
        }
        
        public static string GestureDebugClearAllBreaks {
            get {
                return ResourceManager.GetString("GestureDebugClearAllBreaks", resourceCulture);
            }
        }
        
        public static string GestureDebugQuickWatch {
            get {
                return ResourceManager.GetString("GestureDebugQuickWatch", resourceCulture);
            }
        }
        
        public static string GestureDebugStepInto {
            get {
                return ResourceManager.GetString("GestureDebugStepInto", resourceCulture);
            }
        }
        
        public static string GestureDebugStepOut {
            get {
                return ResourceManager.GetString("GestureDebugStepOut", resourceCulture);
            }
        }
        
        public static string GestureDebugStepOver {
            get {
                return ResourceManager.GetString("GestureDebugStepOver", resourceCulture);
            }
        }
        
        public static string GestureDebugStepToCursor {
            get {
                return ResourceManager.GetString("GestureDebugStepToCursor", resourceCulture);
            }
        }
        
        public static string GestureDebugToggleBreak {
            get {
                return ResourceManager.GetString("GestureDebugToggleBreak", resourceCulture);
            }
        }
        
        public static string GestureEditAgain {
            get {
                return ResourceManager.GetString("GestureEditAgain", resourceCulture);
            }
        }
        
        public static string GestureEditCopy {
            get {
                return ResourceManager.GetString("GestureEditCopy", resourceCulture);
            }
        }
        
        public static string GestureEditCut {
            get {
                return ResourceManager.GetString("GestureEditCut", resourceCulture);
            }
        }
        
        public static string GestureEditDel {
            get {
                return ResourceManager.GetString("GestureEditDel", resourceCulture);
            }
        }
        
        public static string GestureEditFind {
            get {
                return ResourceManager.GetString("GestureEditFind", resourceCulture);
            }
        }
        
        public static string GestureEditParameterInfo {
            get {
                return ResourceManager.GetString("GestureEditParameterInfo", resourceCulture);
            }
        }
        
        public static string GestureEditPaste {
            get {
                return ResourceManager.GetString("GestureEditPaste", resourceCulture);
            }
        }
        
        public static string GestureEditRedo {
            get {
                return ResourceManager.GetString("GestureEditRedo", resourceCulture);
            }
        }
        
        public static string GestureEditReplace {
            get {
                return ResourceManager.GetString("GestureEditReplace", resourceCulture);
            }
        }
        
        public static string GestureEditUndo {
            get {
                return ResourceManager.GetString("GestureEditUndo", resourceCulture);
            }
        }
        
        public static string GestureFileClose {
            get {
                return ResourceManager.GetString("GestureFileClose", resourceCulture);
            }
        }
        
        public static string GestureLanguageHelp {
            get {
                return ResourceManager.GetString("GestureLanguageHelp", resourceCulture);
            }
        }
        
        public static string GestureTopicSearch {
            get {
                return ResourceManager.GetString("GestureTopicSearch", resourceCulture);
            }
        }
        
        public static string GestureViewImmediate {
            get {
                return ResourceManager.GetString("GestureViewImmediate", resourceCulture);
            }
        }
        
        public static string GestureViewLoaded {
            get {
                return ResourceManager.GetString("GestureViewLoaded", resourceCulture);
            }
        }
        
        public static string GestureViewStack {
            get {
                return ResourceManager.GetString("GestureViewStack", resourceCulture);
            }
        }
        
        public static string GestureViewWatch {
            get {
                return ResourceManager.GetString("GestureViewWatch", resourceCulture);
            }
        }

        public static string MenuAddWatch {
            get {
                return ResourceManager.GetString("MenuAddWatch", resourceCulture);
            }
        }
        
        public static string MenuAgain {
            get {
                return ResourceManager.GetString("MenuAgain", resourceCulture);
            }
        }
        
        public static string MenuAlwaysSplit {
            get {
                return ResourceManager.GetString("MenuAlwaysSplit", resourceCulture);
            }
        }
        
        public static string MenuApiDocumentation {
            get {
                return ResourceManager.GetString("MenuApiDocumentation", resourceCulture);
            }
        }
        
        public static string MenuBrowse {
            get {
                return ResourceManager.GetString("MenuBrowse", resourceCulture);
            }
        }
        
        public static string MenuClearAllBreaks {
            get {
                return ResourceManager.GetString("MenuClearAllBreaks", resourceCulture);
            }
        }
        
        public static string MenuCloseWindow {
            get {
                return ResourceManager.GetString("MenuCloseWindow", resourceCulture);
            }
        }
        
        public static string MenuCompleteWord {
            get {
                return ResourceManager.GetString("MenuCompleteWord", resourceCulture);
            }
        }
        
        public static string MenuCopy {
            get {
                return ResourceManager.GetString("MenuCopy", resourceCulture);
            }
        }
        
        public static string MenuCut {
            get {
                return ResourceManager.GetString("MenuCut", resourceCulture);
            }
        }
        
        public static string MenuDebug {
            get {
                return ResourceManager.GetString("MenuDebug", resourceCulture);
            }
        }
        
        public static string MenuDelete {
            get {
                return ResourceManager.GetString("MenuDelete", resourceCulture);
            }
        }
        
        public static string MenuEdit {
            get {
                return ResourceManager.GetString("MenuEdit", resourceCulture);
            }
        }
        
        public static string MenuEditButtons {
            get {
                return ResourceManager.GetString("MenuEditButtons", resourceCulture);
            }
        }
        
        public static string MenuEditorHelp {
            get {
                return ResourceManager.GetString("MenuEditorHelp", resourceCulture);
            }
        }
        
        public static string MenuFile {
            get {
                return ResourceManager.GetString("MenuFile", resourceCulture);
            }
        }
        
        public static string MenuFind {
            get {
                return ResourceManager.GetString("MenuFind", resourceCulture);
            }
        }
        
        public static string MenuFont {
            get {
                return ResourceManager.GetString("MenuFont", resourceCulture);
            }
        }
        
        public static string MenuHelp {
            get {
                return ResourceManager.GetString("MenuHelp", resourceCulture);
            }
        }
        
        public static string MenuImmediate {
            get {
                return ResourceManager.GetString("MenuImmediate", resourceCulture);
            }
        }
        
        public static string MenuIndent {
            get {
                return ResourceManager.GetString("MenuIndent", resourceCulture);
            }
        }
        
        public static string MenuLanguageHelp {
            get {
                return ResourceManager.GetString("MenuLanguageHelp", resourceCulture);
            }
        }
        
        public static string MenuLoaded {
            get {
                return ResourceManager.GetString("MenuLoaded", resourceCulture);
            }
        }
        
        public static string MenuOutdent {
            get {
                return ResourceManager.GetString("MenuOutdent", resourceCulture);
            }
        }
        
        public static string MenuParameterInfo {
            get {
                return ResourceManager.GetString("MenuParameterInfo", resourceCulture);
            }
        }
        
        public static string MenuPaste {
            get {
                return ResourceManager.GetString("MenuPaste", resourceCulture);
            }
        }
        
        public static string MenuPrint {
            get {
                return ResourceManager.GetString("MenuPrint", resourceCulture);
            }
        }
        
        public static string MenuPrintSetup {
            get {
                return ResourceManager.GetString("MenuPrintSetup", resourceCulture);
            }
        }
        
        public static string MenuProperties {
            get {
                return ResourceManager.GetString("MenuProperties", resourceCulture);
            }
        }
        
        public static string MenuQuickWatch {
            get {
                return ResourceManager.GetString("MenuQuickWatch", resourceCulture);
            }
        }
        
        public static string MenuRedo {
            get {
                return ResourceManager.GetString("MenuRedo", resourceCulture);
            }
        }
        
        public static string MenuReferences {
            get {
                return ResourceManager.GetString("MenuReferences", resourceCulture);
            }
        }
        
        public static string MenuReplace {
            get {
                return ResourceManager.GetString("MenuReplace", resourceCulture);
            }
        }
        
        public static string MenuScriptDocumentation {
            get {
                return ResourceManager.GetString("MenuScriptDocumentation", resourceCulture);
            }
        }
        
        public static string MenuSelectAll {
            get {
                return ResourceManager.GetString("MenuSelectAll", resourceCulture);
            }
        }
        
        public static string MenuSetNextStatement {
            get {
                return ResourceManager.GetString("MenuSetNextStatement", resourceCulture);
            }
        }
        
        public static string MenuShowNextStatement {
            get {
                return ResourceManager.GetString("MenuShowNextStatement", resourceCulture);
            }
        }
        
        public static string MenuStack {
            get {
                return ResourceManager.GetString("MenuStack", resourceCulture);
            }
        }
        
        public static string MenuStatusbar {
            get {
                return ResourceManager.GetString("MenuStatusbar", resourceCulture);
            }
        }
        
        public static string MenuStepInto {
            get {
                return ResourceManager.GetString("MenuStepInto", resourceCulture);
            }
        }
        
        public static string MenuStepOut {
            get {
                return ResourceManager.GetString("MenuStepOut", resourceCulture);
            }
        }
        
        public static string MenuStepOver {
            get {
                return ResourceManager.GetString("MenuStepOver", resourceCulture);
            }
        }
        
        public static string MenuStepToCursor {
            get {
                return ResourceManager.GetString("MenuStepToCursor", resourceCulture);
            }
        }
        
        public static string MenuTabAsSpaces {
            get {
                return ResourceManager.GetString("MenuTabAsSpaces", resourceCulture);
            }
        }
        
        public static string MenuTabWidth {
            get {
                return ResourceManager.GetString("MenuTabWidth", resourceCulture);
            }
        }
        
        public static string MenuTabWidth1 {
            get {
                return ResourceManager.GetString("MenuTabWidth1", resourceCulture);
            }
        }
        
        public static string MenuTabWidth2 {
            get {
                return ResourceManager.GetString("MenuTabWidth2", resourceCulture);
            }
        }
        
        public static string MenuTabWidth3 {
            get {
                return ResourceManager.GetString("MenuTabWidth3", resourceCulture);
            }
        }
        
        public static string MenuTabWidth4 {
            get {
                return ResourceManager.GetString("MenuTabWidth4", resourceCulture);
            }
        }
        
        public static string MenuTabWidth5 {
            get {
                return ResourceManager.GetString("MenuTabWidth5", resourceCulture);
            }
        }
        
        public static string MenuTabWidth6 {
            get {
                return ResourceManager.GetString("MenuTabWidth6", resourceCulture);
            }
        }
        
        public static string MenuTabWidth7 {
            get {
                return ResourceManager.GetString("MenuTabWidth7", resourceCulture);
            }
        }
        
        public static string MenuTabWidth8 {
            get {
                return ResourceManager.GetString("MenuTabWidth8", resourceCulture);
            }
        }
        
        public static string MenuToggleBreak {
            get {
                return ResourceManager.GetString("MenuToggleBreak", resourceCulture);
            }
        }
        
        public static string MenuToolbar {
            get {
                return ResourceManager.GetString("MenuToolbar", resourceCulture);
            }
        }
        
        public static string MenuTools {
            get {
                return ResourceManager.GetString("MenuTools", resourceCulture);
            }
        }
        
        public static string MenuToolsClearAllScripts {
            get {
                return ResourceManager.GetString("MenuToolsClearAllScripts", resourceCulture);
            }
        }
        
        public static string MenuToolsSaveAllScripts {
            get {
                return ResourceManager.GetString("MenuToolsSaveAllScripts", resourceCulture);
            }
        }
        
        public static string MenuTopicSearch {
            get {
                return ResourceManager.GetString("MenuTopicSearch", resourceCulture);
            }
        }
        
        public static string MenuUndo {
            get {
                return ResourceManager.GetString("MenuUndo", resourceCulture);
            }
        }

        public static string MenuUserDialog {
            get {
                return ResourceManager.GetString("MenuUserDialog", resourceCulture);
            }
        }
        
        public static string MenuView {
            get {
                return ResourceManager.GetString("MenuView", resourceCulture);
            }
        }
        
        public static string MenuWatch {
            get {
                return ResourceManager.GetString("MenuWatch", resourceCulture);
            }
        }

        public static string MESSAGE_PleaseStopScriptFirst {
            get {
                return ResourceManager.GetString("MESSAGE_PleaseStopScriptFirst", resourceCulture);
            }
        }
    }
}
