Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class frmFolderValidationDesign_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.frmFolderValidationDesign_lng", GetType(frmFolderValidationDesign_lng).Assembly)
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
        '''  Looks up a localized string similar to GALTARIX CaptureSS Project Builder.
        '''</summary>
        Friend Shared ReadOnly Property CAPTION_Dialog() As String
            Get
                Return ResourceManager.GetString("CAPTION_Dialog", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Close.
        '''</summary>
        Friend Shared ReadOnly Property Close() As String
            Get
                Return ResourceManager.GetString("Close", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Help....
        '''</summary>
        Friend Shared ReadOnly Property Help___() As String
            Get
                Return ResourceManager.GetString("Help...", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &amp;Help.
        '''</summary>
        Friend Shared ReadOnly Property MenuHelp() As String
            Get
                Return ResourceManager.GetString("MenuHelp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Script Wizard....
        '''</summary>
        Friend Shared ReadOnly Property MenuScriptWizard() As String
            Get
                Return ResourceManager.GetString("MenuScriptWizard", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &amp;Tools.
        '''</summary>
        Friend Shared ReadOnly Property MenuTools() As String
            Get
                Return ResourceManager.GetString("MenuTools", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &amp;Help.
        '''</summary>
        Friend Shared ReadOnly Property PopupMenuHelp() As String
            Get
                Return ResourceManager.GetString("PopupMenuHelp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &amp;Window.
        '''</summary>
        Friend Shared ReadOnly Property Window() As String
            Get
                Return ResourceManager.GetString("Window", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
