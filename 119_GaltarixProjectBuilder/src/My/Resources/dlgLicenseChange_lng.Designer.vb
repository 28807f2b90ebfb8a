Option Strict Off
Option Explicit On

Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgLicenseChange_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '  Returns the cached ResourceManager instance used by this class.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgLicenseChange_lng", GetType(dlgLicenseChange_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property CompanyNeeded() As String
            Get
                Return ResourceManager.GetString("CompanyNeeded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DemoLicense() As String
            Get
                Return ResourceManager.GetString("DemoLicense", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EvaluationLicense() As String
            Get
                Return ResourceManager.GetString("EvaluationLicense", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidOrExpiredLicense() As String
            Get
                Return ResourceManager.GetString("InvalidOrExpiredLicense", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NameEqualsCompany() As String
            Get
                Return ResourceManager.GetString("NameEqualsCompany", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NameNeeded() As String
            Get
                Return ResourceManager.GetString("NameNeeded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoDongleNumber() As String
            Get
                Return ResourceManager.GetString("NoDongleNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoExpires() As String
            Get
                Return ResourceManager.GetString("NoExpires", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoLicense() As String
            Get
                Return ResourceManager.GetString("NoLicense", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoValidLicToActivate() As String
            Get
                Return ResourceManager.GetString("NoValidLicToActivate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PermanentLicense() As String
            Get
                Return ResourceManager.GetString("PermanentLicense", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ValidLicense() As String
            Get
                Return ResourceManager.GetString("ValidLicense", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
