Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgLocZone_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.dlgLocZone_lng", GetType(dlgLocZone_lng).Assembly)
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
        
        Friend Shared ReadOnly Property CopyPasteNameExtension() As String
            Get
                Return ResourceManager.GetString("CopyPasteNameExtension", resourceCulture)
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
        
        Friend Shared ReadOnly Property DeleteGroupSingle() As String
            Get
                Return ResourceManager.GetString("DeleteGroupSingle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeleteGroupWithoutMembersSingle() As String
            Get
                Return ResourceManager.GetString("DeleteGroupWithoutMembersSingle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeleteParentSingle() As String
            Get
                Return ResourceManager.GetString("DeleteParentSingle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeleteZoneSingle() As String
            Get
                Return ResourceManager.GetString("DeleteZoneSingle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Last() As String
            Get
                Return ResourceManager.GetString("Last", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoReferenceImage() As String
            Get
                Return ResourceManager.GetString("NoReferenceImage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RegConf() As String
            Get
                Return ResourceManager.GetString("RegConf", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RegInfoNullText() As String
            Get
                Return ResourceManager.GetString("RegInfoNullText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RegPage() As String
            Get
                Return ResourceManager.GetString("RegPage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SubfieldPrefix() As String
            Get
                Return ResourceManager.GetString("SubfieldPrefix", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabAnchoring() As String
            Get
                Return ResourceManager.GetString("TabAnchoring", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabGeneral() As String
            Get
                Return ResourceManager.GetString("TabGeneral", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabOCRProfiles() As String
            Get
                Return ResourceManager.GetString("TabOCRProfiles", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabRegistration() As String
            Get
                Return ResourceManager.GetString("TabRegistration", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabSubfields() As String
            Get
                Return ResourceManager.GetString("TabSubfields", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabTestResults() As String
            Get
                Return ResourceManager.GetString("TabTestResults", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TabZones() As String
            Get
                Return ResourceManager.GetString("TabZones", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoneName() As String
            Get
                Return ResourceManager.GetString("ZoneName", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
