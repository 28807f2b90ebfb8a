Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class dlgFieldsEditor_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.dlgFieldsEditor_lng", GetType(dlgFieldsEditor_lng).Assembly)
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

        Friend Shared ReadOnly Property Destination() As String
            Get
                Return ResourceManager.GetString("Destination", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Destination_tooltip() As String
            Get
                Return ResourceManager.GetString("Destination_tooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ImmediateSearch_tooltip_fuzzy() As String
            Get
                Return ResourceManager.GetString("ImmediateSearch_tooltip_fuzzy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ImmediateSearch_tooltip_relational() As String
            Get
                Return ResourceManager.GetString("ImmediateSearch_tooltip_relational", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InitQuery() As String
            Get
                Return ResourceManager.GetString("InitQuery", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InitQuery_tooltip() As String
            Get
                Return ResourceManager.GetString("InitQuery_tooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InitQueryForAllColumn() As String
            Get
                Return ResourceManager.GetString("InitQueryForAllColumn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InitQueryForAllColumn_tooltip() As String
            Get
                Return ResourceManager.GetString("InitQueryForAllColumn_tooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Invalid_Initial_search() As String
            Get
                Return ResourceManager.GetString("Invalid_Initial_search", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Invalid_Initial_search_1() As String
            Get
                Return ResourceManager.GetString("Invalid_Initial_search_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Missing_Mapping() As String
            Get
                Return ResourceManager.GetString("Missing_Mapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SearchAllColumns_tooltip() As String
            Get
                Return ResourceManager.GetString("SearchAllColumns_tooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SearchByCell_tooltip() As String
            Get
                Return ResourceManager.GetString("SearchByCell_tooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Source() As String
            Get
                Return ResourceManager.GetString("Source", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Source_tooltip() As String
            Get
                Return ResourceManager.GetString("Source_tooltip", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
