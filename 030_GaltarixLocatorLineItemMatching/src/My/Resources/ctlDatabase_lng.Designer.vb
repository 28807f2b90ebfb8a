Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ctlDatabase_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.LineItemMatching.ctlDatabase_lng", GetType(ctlDatabase_lng).Assembly)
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

        Friend Shared ReadOnly Property DBMapping_ColAdditional() As String
            Get
                Return ResourceManager.GetString("DBMapping_ColAdditional", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBMapping_ColContent() As String
            Get
                Return ResourceManager.GetString("DBMapping_ColContent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBMapping_ColDBColumn() As String
            Get
                Return ResourceManager.GetString("DBMapping_ColDBColumn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Default_none() As String
            Get
                Return ResourceManager.GetString("Default_none", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Error_DatabaseInvalid() As String
            Get
                Return ResourceManager.GetString("Error_DatabaseInvalid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tooltip_DatabaseInfo() As String
            Get
                Return ResourceManager.GetString("Tooltip_DatabaseInfo", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
