Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class clsMailroomDocument_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.AC7.Mailroom.BatchData.clsMailroomDocument_lng", GetType(clsMailroomDocument_lng).Assembly)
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

        Friend Shared ReadOnly Property DocState_NotModified() As String
            Get
                Return ResourceManager.GetString("DocState_NotModified", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocState_NoXDoc() As String
            Get
                Return ResourceManager.GetString("DocState_NoXDoc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocState_PagesAdded() As String
            Get
                Return ResourceManager.GetString("DocState_PagesAdded", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocState_PagesChanged() As String
            Get
                Return ResourceManager.GetString("DocState_PagesChanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocState_PagesDeleted() As String
            Get
                Return ResourceManager.GetString("DocState_PagesDeleted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocState_PagesModificationDateChanged() As String
            Get
                Return ResourceManager.GetString("DocState_PagesModificationDateChanged", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Error_FileDoesNotExist() As String
            Get
                Return ResourceManager.GetString("Error_FileDoesNotExist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Error_IndexFieldNotExisting() As String
            Get
                Return ResourceManager.GetString("Error_IndexFieldNotExisting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Error_SaveField() As String
            Get
                Return ResourceManager.GetString("Error_SaveField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Error_SaveTableCell() As String
            Get
                Return ResourceManager.GetString("Error_SaveTableCell", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
