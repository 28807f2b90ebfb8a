<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class dlgClassExceptions_lng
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgClassExceptions_lng", GetType(dlgClassExceptions_lng).Assembly)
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

    Friend Shared ReadOnly Property AddExceptionTooltip() As String
        Get
            Return ResourceManager.GetString("AddExceptionTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColumnCommentHeader() As String
        Get
            Return ResourceManager.GetString("ColumnCommentHeader", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColumnCommentTooltip() As String
        Get
            Return ResourceManager.GetString("ColumnCommentTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColumnDestinationClassHeader() As String
        Get
            Return ResourceManager.GetString("ColumnDestinationClassHeader", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColumnDestinationClassTooltip() As String
        Get
            Return ResourceManager.GetString("ColumnDestinationClassTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColumnExceptionStatusHeader() As String
        Get
            Return ResourceManager.GetString("ColumnExceptionStatusHeader", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColumnExceptionStatusTooltip() As String
        Get
            Return ResourceManager.GetString("ColumnExceptionStatusTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColumnSourceClassHeader() As String
        Get
            Return ResourceManager.GetString("ColumnSourceClassHeader", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ColumnSourceClassTooltip() As String
        Get
            Return ResourceManager.GetString("ColumnSourceClassTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property CtxMenuItemAddException() As String
        Get
            Return ResourceManager.GetString("CtxMenuItemAddException", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property CtxMenuItemDeleteException() As String
        Get
            Return ResourceManager.GetString("CtxMenuItemDeleteException", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DeleteExceptionTooltip() As String
        Get
            Return ResourceManager.GetString("DeleteExceptionTooltip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GridStatusComboItemAll() As String
        Get
            Return ResourceManager.GetString("GridStatusComboItemAll", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GridStatusComboItemUnclassified() As String
        Get
            Return ResourceManager.GetString("GridStatusComboItemUnclassified", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GridStatusComboItemValid() As String
        Get
            Return ResourceManager.GetString("GridStatusComboItemValid", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Message_ConfirmDeleteException() As String
        Get
            Return ResourceManager.GetString("Message_ConfirmDeleteException", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Message_ExceptionAlreadyExist() As String
        Get
            Return ResourceManager.GetString("Message_ExceptionAlreadyExist", resourceCulture)
        End Get
    End Property
End Class
