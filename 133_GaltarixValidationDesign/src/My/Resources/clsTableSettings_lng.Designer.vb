Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class clsTableSettings_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsTableSettings_lng", GetType(clsTableSettings_lng).Assembly)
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

        Friend Shared ReadOnly Property _ReadOnly() As String
            Get
                Return ResourceManager.GetString("ReadOnly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Anchoring() As String
            Get
                Return ResourceManager.GetString("Anchoring", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AnchoringDescription() As String
            Get
                Return ResourceManager.GetString("AnchoringDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AutoFit() As String
            Get
                Return ResourceManager.GetString("AutoFit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AutoFitDescription() As String
            Get
                Return ResourceManager.GetString("AutoFitDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Caption() As String
            Get
                Return ResourceManager.GetString("Caption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CaptionDescription() As String
            Get
                Return ResourceManager.GetString("CaptionDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CollectionDialogCaption() As String
            Get
                Return ResourceManager.GetString("CollectionDialogCaption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Column() As String
            Get
                Return ResourceManager.GetString("Column", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnName() As String
            Get
                Return ResourceManager.GetString("ColumnName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnNameDescription() As String
            Get
                Return ResourceManager.GetString("ColumnNameDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Columns() As String
            Get
                Return ResourceManager.GetString("Columns", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnsProperties() As String
            Get
                Return ResourceManager.GetString("ColumnsProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnWidth() As String
            Get
                Return ResourceManager.GetString("ColumnWidth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnWidthDescription() As String
            Get
                Return ResourceManager.GetString("ColumnWidthDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Combo() As String
            Get
                Return ResourceManager.GetString("Combo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComboDescription() As String
            Get
                Return ResourceManager.GetString("ComboDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CscValidationTableColumnStyleCheckbox() As String
            Get
                Return ResourceManager.GetString("CscValidationTableColumnStyleCheckbox", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CscValidationTableColumnStyleCombobox() As String
            Get
                Return ResourceManager.GetString("CscValidationTableColumnStyleCombobox", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CscValidationTableColumnStyleStandard() As String
            Get
                Return ResourceManager.GetString("CscValidationTableColumnStyleStandard", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property KatColumns() As String
            Get
                Return ResourceManager.GetString("KatColumns", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property KatMisc() As String
            Get
                Return ResourceManager.GetString("KatMisc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Location() As String
            Get
                Return ResourceManager.GetString("Location", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LocationDescription() As String
            Get
                Return ResourceManager.GetString("LocationDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property membersLabel() As String
            Get
                Return ResourceManager.GetString("membersLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property properties() As String
            Get
                Return ResourceManager.GetString("properties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property propertiesLabel() As String
            Get
                Return ResourceManager.GetString("propertiesLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyDescription() As String
            Get
                Return ResourceManager.GetString("ReadOnlyDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Size() As String
            Get
                Return ResourceManager.GetString("Size", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SizeDescription() As String
            Get
                Return ResourceManager.GetString("SizeDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Style() As String
            Get
                Return ResourceManager.GetString("Style", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StyleDescription() As String
            Get
                Return ResourceManager.GetString("StyleDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TbVis() As String
            Get
                Return ResourceManager.GetString("TbVis", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TbVisDescription() As String
            Get
                Return ResourceManager.GetString("TbVisDescription", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
