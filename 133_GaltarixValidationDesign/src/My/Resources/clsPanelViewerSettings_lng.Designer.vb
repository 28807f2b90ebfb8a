Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class clsPanelViewerSettings_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsPanelViewerSettings_lng", GetType(clsPanelViewerSettings_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property _Default() As String
            Get
                Return ResourceManager.GetString("Default", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllowUserDocking() As String
            Get
                Return ResourceManager.GetString("AllowUserDocking", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllowUserDockingDescription() As String
            Get
                Return ResourceManager.GetString("AllowUserDockingDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BestFit() As String
            Get
                Return ResourceManager.GetString("BestFit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Bottom() As String
            Get
                Return ResourceManager.GetString("Bottom", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CaptionInPlace() As String
            Get
                Return ResourceManager.GetString("CaptionInPlace", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CaptionInPlaceDescription() As String
            Get
                Return ResourceManager.GetString("CaptionInPlaceDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CaptionViewer() As String
            Get
                Return ResourceManager.GetString("CaptionViewer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CaptionViewerDescription() As String
            Get
                Return ResourceManager.GetString("CaptionViewerDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DockingInPlace() As String
            Get
                Return ResourceManager.GetString("DockingInPlace", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DockingInPlaceDescription() As String
            Get
                Return ResourceManager.GetString("DockingInPlaceDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DockingViewer() As String
            Get
                Return ResourceManager.GetString("DockingViewer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DockingViewerDescription() As String
            Get
                Return ResourceManager.GetString("DockingViewerDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FitToWidth() As String
            Get
                Return ResourceManager.GetString("FitToWidth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InPlaceVisbile() As String
            Get
                Return ResourceManager.GetString("InPlaceVisbile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InPlaceVisibleDescription() As String
            Get
                Return ResourceManager.GetString("InPlaceVisibleDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KatMisc() As String
            Get
                Return ResourceManager.GetString("KatMisc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Left() As String
            Get
                Return ResourceManager.GetString("Left", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Right() As String
            Get
                Return ResourceManager.GetString("Right", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TooltipVisible() As String
            Get
                Return ResourceManager.GetString("TooltipVisible", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TooltipVisibleDescription() As String
            Get
                Return ResourceManager.GetString("TooltipVisibleDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Top() As String
            Get
                Return ResourceManager.GetString("Top", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ViewerVisible() As String
            Get
                Return ResourceManager.GetString("ViewerVisible", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ViewerVisibleDescription() As String
            Get
                Return ResourceManager.GetString("ViewerVisibleDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoomToFPBL() As String
            Get
                Return ResourceManager.GetString("ZoomToFPBL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoomToFPBR() As String
            Get
                Return ResourceManager.GetString("ZoomToFPBR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoomToFPTL() As String
            Get
                Return ResourceManager.GetString("ZoomToFPTL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoomToFPTR() As String
            Get
                Return ResourceManager.GetString("ZoomToFPTR", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
