Option Strict On
Option Explicit On


<Global.Microsoft.VisualBasic.HideModuleName()> _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Module CscResultsGraph_lng

#Region "PROPERTY Galtarix.ProjectBuilder.CscResultsGraph_lng.resourceMan"

    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    '''   Returns the cached ResourceManager instance used by this class.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.CscResultsGraph_lng", GetType(Global.Galtarix.ProjectBuilder.CscResultsGraph_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

#End Region

#Region "PROPERTY Galtarix.ProjectBuilder.CscResultsGraph_lng.resourceCulture"

    Private resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    '''   Overrides the current thread's CurrentUICulture property for all
    '''   resource lookups using this strongly typed resource class.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

#End Region

#Region "PROPERTY Galtarix.ProjectBuilder.CscResultsGraph_lng._Class"

    Friend ReadOnly Property _Class() As String
        Get
            Return ResourceManager.GetString("Class", resourceCulture)
        End Get
    End Property

#End Region
    Friend ReadOnly Property classdeleted() As String
        Get
            Return ResourceManager.GetString("classdeleted", resourceCulture)
        End Get
    End Property

End Module
