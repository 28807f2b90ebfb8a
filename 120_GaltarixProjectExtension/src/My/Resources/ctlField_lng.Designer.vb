Option Strict Off
Option Explicit On
Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlField_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlField_lng", GetType(ctlField_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property INFO_InvalidLineItemTemplate() As String
        Get
            Return ResourceManager.GetString("INFO_InvalidLineItemTemplate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property INFO_LineItemTemplate() As String
        Get
            Return ResourceManager.GetString("INFO_LineItemTemplate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property INFO_NoTable() As String
        Get
            Return ResourceManager.GetString("INFO_NoTable", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property INFO_NRows() As String
        Get
            Return ResourceManager.GetString("INFO_NRows", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TTConfidence() As String
        Get
            Return ResourceManager.GetString("TTConfidence", resourceCulture)
        End Get
    End Property
End Class
End Namespace
