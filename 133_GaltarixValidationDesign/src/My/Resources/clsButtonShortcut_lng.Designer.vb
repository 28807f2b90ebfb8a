Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class clsButtonShortcut_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsButtonShortcut_lng", GetType(clsButtonShortcut_lng).Assembly)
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

        Friend Shared ReadOnly Property F10() As String
            Get
                Return ResourceManager.GetString("F10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property F11() As String
            Get
                Return ResourceManager.GetString("F11", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property F12() As String
            Get
                Return ResourceManager.GetString("F12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property F5() As String
            Get
                Return ResourceManager.GetString("F5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property F6() As String
            Get
                Return ResourceManager.GetString("F6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property F7() As String
            Get
                Return ResourceManager.GetString("F7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property F8() As String
            Get
                Return ResourceManager.GetString("F8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property F9() As String
            Get
                Return ResourceManager.GetString("F9", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SHIFT_F() As String
            Get
                Return ResourceManager.GetString("SHIFT_F", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STRG_F() As String
            Get
                Return ResourceManager.GetString("STRG_F", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STRG_SHIFT_F() As String
            Get
                Return ResourceManager.GetString("STRG_SHIFT_F", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
