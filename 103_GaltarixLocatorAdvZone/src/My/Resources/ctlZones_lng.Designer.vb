Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlZones_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.ctlZones_lng", GetType(ctlZones_lng).Assembly)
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
        
        Friend Shared ReadOnly Property BRNeedsReg() As String
            Get
                Return ResourceManager.GetString("BRNeedsReg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DefaultOcr() As String
            Get
                Return ResourceManager.GetString("DefaultOcr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DefaultOmr() As String
            Get
                Return ResourceManager.GetString("DefaultOmr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Group() As String
            Get
                Return ResourceManager.GetString("Group", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Last() As String
            Get
                Return ResourceManager.GetString("Last", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MemberOf() As String
            Get
                Return ResourceManager.GetString("MemberOf", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NameEmpty() As String
            Get
                Return ResourceManager.GetString("NameEmpty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NameExists() As String
            Get
                Return ResourceManager.GetString("NameExists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NameNoDotAllowed() As String
            Get
                Return ResourceManager.GetString("NameNoDotAllowed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property None() As String
            Get
                Return ResourceManager.GetString("None", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoSampleDocument() As String
            Get
                Return ResourceManager.GetString("NoSampleDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OmrGroupZoneNamePrefix() As String
            Get
                Return ResourceManager.GetString("OmrGroupZoneNamePrefix", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OmrZoneNamePrefix() As String
            Get
                Return ResourceManager.GetString("OmrZoneNamePrefix", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OptAutomatic() As String
            Get
                Return ResourceManager.GetString("OptAutomatic", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OptNone() As String
            Get
                Return ResourceManager.GetString("OptNone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OptOCR() As String
            Get
                Return ResourceManager.GetString("OptOCR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TextZoneNamePrefix() As String
            Get
                Return ResourceManager.GetString("TextZoneNamePrefix", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TGridHeaderName() As String
            Get
                Return ResourceManager.GetString("TGridHeaderName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TGridHeaderPage() As String
            Get
                Return ResourceManager.GetString("TGridHeaderPage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TGridHeaderProfile() As String
            Get
                Return ResourceManager.GetString("TGridHeaderProfile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TGridHeaderType() As String
            Get
                Return ResourceManager.GetString("TGridHeaderType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Voting() As String
            Get
                Return ResourceManager.GetString("Voting", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VotingOnlyForOcr() As String
            Get
                Return ResourceManager.GetString("VotingOnlyForOcr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VotingWith() As String
            Get
                Return ResourceManager.GetString("VotingWith", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WarnAboutTooFewSamples() As String
            Get
                Return ResourceManager.GetString("WarnAboutTooFewSamples", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoneName() As String
            Get
                Return ResourceManager.GetString("ZoneName", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
