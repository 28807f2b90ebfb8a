'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class frmScript_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.frmScript_lng", GetType(frmScript_lng).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property AskStopScript() As String
        Get
            Return ResourceManager.GetString("AskStopScript", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property FieldExtraction() As String
        Get
            Return ResourceManager.GetString("FieldExtraction", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuAddWatch() As String
        Get
            Return ResourceManager.GetString("MenuAddWatch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuAgain() As String
        Get
            Return ResourceManager.GetString("MenuAgain", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuAlwaysSplit() As String
        Get
            Return ResourceManager.GetString("MenuAlwaysSplit", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuApiDocumentation() As String
        Get
            Return ResourceManager.GetString("MenuApiDocumentation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuBrowse() As String
        Get
            Return ResourceManager.GetString("MenuBrowse", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuClearAllBreaks() As String
        Get
            Return ResourceManager.GetString("MenuClearAllBreaks", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuCloseWindow() As String
        Get
            Return ResourceManager.GetString("MenuCloseWindow", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuCompleteWord() As String
        Get
            Return ResourceManager.GetString("MenuCompleteWord", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuCopy() As String
        Get
            Return ResourceManager.GetString("MenuCopy", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuCut() As String
        Get
            Return ResourceManager.GetString("MenuCut", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuDebug() As String
        Get
            Return ResourceManager.GetString("MenuDebug", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuDelete() As String
        Get
            Return ResourceManager.GetString("MenuDelete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuEdit() As String
        Get
            Return ResourceManager.GetString("MenuEdit", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuEditButtons() As String
        Get
            Return ResourceManager.GetString("MenuEditButtons", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuEditorHelp() As String
        Get
            Return ResourceManager.GetString("MenuEditorHelp", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuFile() As String
        Get
            Return ResourceManager.GetString("MenuFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuFind() As String
        Get
            Return ResourceManager.GetString("MenuFind", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuFont() As String
        Get
            Return ResourceManager.GetString("MenuFont", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuHelp() As String
        Get
            Return ResourceManager.GetString("MenuHelp", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuImmediate() As String
        Get
            Return ResourceManager.GetString("MenuImmediate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuIndent() As String
        Get
            Return ResourceManager.GetString("MenuIndent", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuLanguageHelp() As String
        Get
            Return ResourceManager.GetString("MenuLanguageHelp", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuLoaded() As String
        Get
            Return ResourceManager.GetString("MenuLoaded", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuOutdent() As String
        Get
            Return ResourceManager.GetString("MenuOutdent", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuParameterInfo() As String
        Get
            Return ResourceManager.GetString("MenuParameterInfo", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuPaste() As String
        Get
            Return ResourceManager.GetString("MenuPaste", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuPrint() As String
        Get
            Return ResourceManager.GetString("MenuPrint", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuPrintSetup() As String
        Get
            Return ResourceManager.GetString("MenuPrintSetup", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuProperties() As String
        Get
            Return ResourceManager.GetString("MenuProperties", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuQuickWatch() As String
        Get
            Return ResourceManager.GetString("MenuQuickWatch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuRedo() As String
        Get
            Return ResourceManager.GetString("MenuRedo", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuReferences() As String
        Get
            Return ResourceManager.GetString("MenuReferences", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuReplace() As String
        Get
            Return ResourceManager.GetString("MenuReplace", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuScriptDocumentation() As String
        Get
            Return ResourceManager.GetString("MenuScriptDocumentation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuSelectAll() As String
        Get
            Return ResourceManager.GetString("MenuSelectAll", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuSetNextStatement() As String
        Get
            Return ResourceManager.GetString("MenuSetNextStatement", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuShowNextStatement() As String
        Get
            Return ResourceManager.GetString("MenuShowNextStatement", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuStack() As String
        Get
            Return ResourceManager.GetString("MenuStack", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuStatusbar() As String
        Get
            Return ResourceManager.GetString("MenuStatusbar", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuStepInto() As String
        Get
            Return ResourceManager.GetString("MenuStepInto", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuStepOut() As String
        Get
            Return ResourceManager.GetString("MenuStepOut", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuStepOver() As String
        Get
            Return ResourceManager.GetString("MenuStepOver", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuSteptoCursor() As String
        Get
            Return ResourceManager.GetString("MenuSteptoCursor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabAsSpaces() As String
        Get
            Return ResourceManager.GetString("MenuTabAsSpaces", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabWidth() As String
        Get
            Return ResourceManager.GetString("MenuTabWidth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabWidth1() As String
        Get
            Return ResourceManager.GetString("MenuTabWidth1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabWidth2() As String
        Get
            Return ResourceManager.GetString("MenuTabWidth2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabWidth3() As String
        Get
            Return ResourceManager.GetString("MenuTabWidth3", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabWidth4() As String
        Get
            Return ResourceManager.GetString("MenuTabWidth4", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabWidth5() As String
        Get
            Return ResourceManager.GetString("MenuTabWidth5", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabWidth6() As String
        Get
            Return ResourceManager.GetString("MenuTabWidth6", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabWidth7() As String
        Get
            Return ResourceManager.GetString("MenuTabWidth7", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTabWidth8() As String
        Get
            Return ResourceManager.GetString("MenuTabWidth8", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuToggleBreak() As String
        Get
            Return ResourceManager.GetString("MenuToggleBreak", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuToolbar() As String
        Get
            Return ResourceManager.GetString("MenuToolbar", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuTopicSearch() As String
        Get
            Return ResourceManager.GetString("MenuTopicSearch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuUndo() As String
        Get
            Return ResourceManager.GetString("MenuUndo", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuUserDialog() As String
        Get
            Return ResourceManager.GetString("MenuUserDialog", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuView() As String
        Get
            Return ResourceManager.GetString("MenuView", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuWatch() As String
        Get
            Return ResourceManager.GetString("MenuWatch", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Project() As String
        Get
            Return ResourceManager.GetString("Project", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Script_Code() As String
        Get
            Return ResourceManager.GetString("Script Code", resourceCulture)
        End Get
    End Property
End Class
