Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Class ctlSubFields_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.TrainableEvaluator.ctlSubFields_lng", GetType(ctlSubFields_lng).Assembly)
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
        '''  Looks up a localized string similar to Input locator.
        '''</summary>
        Friend Shared ReadOnly Property COL_InputLocator() As String
            Get
                Return ResourceManager.GetString("COL_InputLocator", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Microlayout.
        '''</summary>
        Friend Shared ReadOnly Property COL_MicroLayout() As String
            Get
                Return ResourceManager.GetString("COL_MicroLayout", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Name.
        '''</summary>
        Friend Shared ReadOnly Property COL_Name() As String
            Get
                Return ResourceManager.GetString("COL_Name", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Do you want to delete subfield &apos;{0}&apos;?.
        '''</summary>
        Friend Shared ReadOnly Property MESSAGE_DeleteSubfield() As String
            Get
                Return ResourceManager.GetString("MESSAGE_DeleteSubfield", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Do you want to delete selected subfields?.
        '''</summary>
        Friend Shared ReadOnly Property MESSAGE_DeleteSubfields() As String
            Get
                Return ResourceManager.GetString("MESSAGE_DeleteSubfields", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Left-top oriented.
        '''</summary>
        Friend Shared ReadOnly Property MicroLayout_LeftTopOriented() As String
            Get
                Return ResourceManager.GetString("MicroLayout_LeftTopOriented", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Line oriented.
        '''</summary>
        Friend Shared ReadOnly Property MicroLayout_LineOriented() As String
            Get
                Return ResourceManager.GetString("MicroLayout_LineOriented", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Symmetric.
        '''</summary>
        Friend Shared ReadOnly Property MicroLayout_Symmetric() As String
            Get
                Return ResourceManager.GetString("MicroLayout_Symmetric", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Table-based.
        '''</summary>
        Friend Shared ReadOnly Property MicroLayout_TableBased() As String
            Get
                Return ResourceManager.GetString("MicroLayout_TableBased", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sub field.
        '''</summary>
        Friend Shared ReadOnly Property NewSubfieldName() As String
            Get
                Return ResourceManager.GetString("NewSubfieldName", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
