'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class frmDocView_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmDocView_lng", GetType(frmDocView_lng).Assembly)
                resourceMan = temp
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

    '''<summary>
    '''  Looks up a localized string similar to readonly.
    '''</summary>
    Friend Shared ReadOnly Property _readonly() As String
        Get
            Return ResourceManager.GetString("readonly", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Best Alt.
    '''</summary>
    Friend Shared ReadOnly Property BestAlt() As String
        Get
            Return ResourceManager.GetString("BestAlt", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cannot rotate.
    '''</summary>
    Friend Shared ReadOnly Property Cannot_rotate() As String
        Get
            Return ResourceManager.GetString("Cannot rotate", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to classified as.
    '''</summary>
    Friend Shared ReadOnly Property classified_as() As String
        Get
            Return ResourceManager.GetString("classified as", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Do you want to save the current text file?.
    '''</summary>
    Friend Shared ReadOnly Property Do_you_want_to_save_the_current_text_file_() As String
        Get
            Return ResourceManager.GetString("Do you want to save the current text file?", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to DocViewer.
    '''</summary>
    Friend Shared ReadOnly Property DocViewer() As String
        Get
            Return ResourceManager.GetString("DocViewer", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Line classified to.
    '''</summary>
    Friend Shared ReadOnly Property LineClassifiedTo() As String
        Get
            Return ResourceManager.GetString("LineClassifiedTo", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Line not Classified.
    '''</summary>
    Friend Shared ReadOnly Property LineNotClassified() As String
        Get
            Return ResourceManager.GetString("LineNotClassified", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to not classified.
    '''</summary>
    Friend Shared ReadOnly Property not_classified() As String
        Get
            Return ResourceManager.GetString("not classified", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Best Fit.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_Best_Fit() As String
        Get
            Return ResourceManager.GetString("TOOL_Best Fit", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Classify Current Document.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ClassifyCurrentDocument() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifyCurrentDocument", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Classify Lines.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ClassifyLines() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifyLines", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Classify Paragraphs.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ClassifyParagraphs() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifyParagraphs", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Classify Selection.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ClassifySelection() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifySelection", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to &apos;Process Current Document&apos;.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ExtractCurrentDocument() As String
        Get
            Return ResourceManager.GetString("TOOL_ExtractCurrentDocument", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Fit To Width.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_Fit_To_Width() As String
        Get
            Return ResourceManager.GetString("TOOL_Fit To Width", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Help.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_Help() As String
        Get
            Return ResourceManager.GetString("TOOL_Help", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Highlight Fields.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_Highlight_Fields() As String
        Get
            Return ResourceManager.GetString("TOOL_Highlight Fields", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Next Document.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_NextDoc() As String
        Get
            Return ResourceManager.GetString("TOOL_NextDoc", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Next Page.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_NextPage() As String
        Get
            Return ResourceManager.GetString("TOOL_NextPage", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Previous Document.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_PrevDoc() As String
        Get
            Return ResourceManager.GetString("TOOL_PrevDoc", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Previous Page.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_PrevPage() As String
        Get
            Return ResourceManager.GetString("TOOL_PrevPage", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Process Current Document.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ProcessCurrentDocument() As String
        Get
            Return ResourceManager.GetString("TOOL_ProcessCurrentDocument", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Rotate Left.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_RotateLeft() As String
        Get
            Return ResourceManager.GetString("TOOL_RotateLeft", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Rotate Right.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_RotateRight() As String
        Get
            Return ResourceManager.GetString("TOOL_RotateRight", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Save.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_Save() As String
        Get
            Return ResourceManager.GetString("TOOL_Save", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Show Image.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_Show_Image() As String
        Get
            Return ResourceManager.GetString("TOOL_Show Image", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Show Text.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_Show_Text() As String
        Get
            Return ResourceManager.GetString("TOOL_Show Text", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Show BW.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ShowBW() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowBW", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Show Image Popup menu.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ShowImgPopupMenu() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowImgPopupMenu", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Zoom In.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ZoomIn() As String
        Get
            Return ResourceManager.GetString("TOOL_ZoomIn", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Zoom Out.
    '''</summary>
    Friend Shared ReadOnly Property TOOL_ZoomOut() As String
        Get
            Return ResourceManager.GetString("TOOL_ZoomOut", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Unknown CASCADELib.CscTextEncoding enum entry.
    '''</summary>
    Friend Shared ReadOnly Property Unknown_CASCADELib_CscTextEncoding_enum_entry() As String
        Get
            Return ResourceManager.GetString("Unknown CASCADELib.CscTextEncoding enum entry", resourceCulture)
        End Get
    End Property
End Class
