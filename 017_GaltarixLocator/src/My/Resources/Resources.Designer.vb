Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlKnowledgeBase_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.ctlKnowledgeBase_lng", GetType(ctlKnowledgeBase_lng).Assembly)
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
        
        Friend Shared ReadOnly Property AlgoGeneral() As String
            Get
                Return ResourceManager.GetString("AlgoGeneral", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlgoSpecific() As String
            Get
                Return ResourceManager.GetString("AlgoSpecific", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AskDeleteKB() As String
            Get
                Return ResourceManager.GetString("AskDeleteKB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CannotDeleteKB() As String
            Get
                Return ResourceManager.GetString("CannotDeleteKB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CannotRemoveKB() As String
            Get
                Return ResourceManager.GetString("CannotRemoveKB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CannotSelectInvalidKB() As String
            Get
                Return ResourceManager.GetString("CannotSelectInvalidKB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CannotUseKB() As String
            Get
                Return ResourceManager.GetString("CannotUseKB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ClassificationResult() As String
            Get
                Return ResourceManager.GetString("ClassificationResult", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KBFolderDoesNotExists() As String
            Get
                Return ResourceManager.GetString("KBFolderDoesNotExists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuCreate() As String
            Get
                Return ResourceManager.GetString("MenuCreate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuDelete() As String
            Get
                Return ResourceManager.GetString("MenuDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuDetails() As String
            Get
                Return ResourceManager.GetString("MenuDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuDisplayLicense() As String
            Get
                Return ResourceManager.GetString("MenuDisplayLicense", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuGenerateLicense() As String
            Get
                Return ResourceManager.GetString("MenuGenerateLicense", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuImport() As String
            Get
                Return ResourceManager.GetString("MenuImport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuInsertLicense() As String
            Get
                Return ResourceManager.GetString("MenuInsertLicense", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuList() As String
            Get
                Return ResourceManager.GetString("MenuList", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuSymbols() As String
            Get
                Return ResourceManager.GetString("MenuSymbols", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuUseKnowledgeBase() As String
            Get
                Return ResourceManager.GetString("MenuUseKnowledgeBase", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuView() As String
            Get
                Return ResourceManager.GetString("MenuView", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoBaseClass() As String
            Get
                Return ResourceManager.GetString("NoBaseClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OL_AskCreateDirectory() As String
            Get
                Return ResourceManager.GetString("OL_AskCreateDirectory", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OL_CannotCreateDirectory() As String
            Get
                Return ResourceManager.GetString("OL_CannotCreateDirectory", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OL_NoMappedDrivesAllowed() As String
            Get
                Return ResourceManager.GetString("OL_NoMappedDrivesAllowed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OL_NoRelativePathsAllowed() As String
            Get
                Return ResourceManager.GetString("OL_NoRelativePathsAllowed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OL_PathInvalid() As String
            Get
                Return ResourceManager.GetString("OL_PathInvalid", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OL_SelectDirectory() As String
            Get
                Return ResourceManager.GetString("OL_SelectDirectory", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StateActive() As String
            Get
                Return ResourceManager.GetString("StateActive", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StateInactive() As String
            Get
                Return ResourceManager.GetString("StateInactive", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StateInvalid() As String
            Get
                Return ResourceManager.GetString("StateInvalid", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Title_lblDescription() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Title_lblDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Title_lblDetailsHeader() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Title_lblDetailsHeader", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Title_lblModified() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Title_lblModified", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTIP_Title_lblOwner() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Title_lblOwner", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TypeAmount() As String
            Get
                Return ResourceManager.GetString("TypeAmount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TypeGeneral() As String
            Get
                Return ResourceManager.GetString("TypeGeneral", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TypeInvoiceDate() As String
            Get
                Return ResourceManager.GetString("TypeInvoiceDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TypeOrder() As String
            Get
                Return ResourceManager.GetString("TypeOrder", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WriteProtected() As String
            Get
                Return ResourceManager.GetString("WriteProtected", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlLocatorRegions_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.ctlLocatorRegions_lng", GetType(ctlLocatorRegions_lng).Assembly)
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
        
        Friend Shared ReadOnly Property AccessAllow() As String
            Get
                Return ResourceManager.GetString("AccessAllow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccessDeny() As String
            Get
                Return ResourceManager.GetString("AccessDeny", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GridZonesHeaderAccess() As String
            Get
                Return ResourceManager.GetString("GridZonesHeaderAccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GridZonesHeaderHeight() As String
            Get
                Return ResourceManager.GetString("GridZonesHeaderHeight", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GridZonesHeaderLeft() As String
            Get
                Return ResourceManager.GetString("GridZonesHeaderLeft", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GridZonesHeaderName() As String
            Get
                Return ResourceManager.GetString("GridZonesHeaderName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GridZonesHeaderPage() As String
            Get
                Return ResourceManager.GetString("GridZonesHeaderPage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GridZonesHeaderTop() As String
            Get
                Return ResourceManager.GetString("GridZonesHeaderTop", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GridZonesHeaderWidth() As String
            Get
                Return ResourceManager.GetString("GridZonesHeaderWidth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OptRegionExcludeAll() As String
            Get
                Return ResourceManager.GetString("OptRegionExcludeAll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OptRegionIncludeAll() As String
            Get
                Return ResourceManager.GetString("OptRegionIncludeAll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PageAll() As String
            Get
                Return ResourceManager.GetString("PageAll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PageComboString() As String
            Get
                Return ResourceManager.GetString("PageComboString", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PageFirst() As String
            Get
                Return ResourceManager.GetString("PageFirst", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PageFirst_Last() As String
            Get
                Return ResourceManager.GetString("PageFirst+Last", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PageLast() As String
            Get
                Return ResourceManager.GetString("PageLast", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PageMiddle() As String
            Get
                Return ResourceManager.GetString("PageMiddle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PageNone() As String
            Get
                Return ResourceManager.GetString("PageNone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RegionNameNew() As String
            Get
                Return ResourceManager.GetString("RegionNameNew", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlLocatorTest_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.ctlLocatorTest_lng", GetType(ctlLocatorTest_lng).Assembly)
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
        
        Friend Shared ReadOnly Property Confidence() As String
            Get
                Return ResourceManager.GetString("Confidence", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LocatorName() As String
            Get
                Return ResourceManager.GetString("LocatorName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PageIndex() As String
            Get
                Return ResourceManager.GetString("PageIndex", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RowCount() As String
            Get
                Return ResourceManager.GetString("RowCount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Text() As String
            Get
                Return ResourceManager.GetString("Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tooltip_EBC_BarcodeSource() As String
            Get
                Return ResourceManager.GetString("Tooltip_EBC_BarcodeSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tooltip_FineReader_BarcodeSource() As String
            Get
                Return ResourceManager.GetString("Tooltip_FineReader_BarcodeSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTP_KBFoundAlternative() As String
            Get
                Return ResourceManager.GetString("TOOLTP_KBFoundAlternative", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTP_TrainingDocFoundAlternative() As String
            Get
                Return ResourceManager.GetString("TOOLTP_TrainingDocFoundAlternative", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOLTP_TrainingDocFoundAlternative2() As String
            Get
                Return ResourceManager.GetString("TOOLTP_TrainingDocFoundAlternative2", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ctlTable_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.ctlTable_lng", GetType(ctlTable_lng).Assembly)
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
        
        Friend Shared ReadOnly Property Description() As String
            Get
                Return ResourceManager.GetString("Description", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Discount() As String
            Get
                Return ResourceManager.GetString("Discount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property INFOAutomatic() As String
            Get
                Return ResourceManager.GetString("INFOAutomatic", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property INFOManual() As String
            Get
                Return ResourceManager.GetString("INFOManual", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Manual() As String
            Get
                Return ResourceManager.GetString("Manual", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Position() As String
            Get
                Return ResourceManager.GetString("Position", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Quantity() As String
            Get
                Return ResourceManager.GetString("Quantity", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Single_Price() As String
            Get
                Return ResourceManager.GetString("Single Price", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_AllCells() As String
            Get
                Return ResourceManager.GetString("TOOL_AllCells", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_AllColumns() As String
            Get
                Return ResourceManager.GetString("TOOL_AllColumns", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_AllRows() As String
            Get
                Return ResourceManager.GetString("TOOL_AllRows", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_Toggle_contrasted_highlighting() As String
            Get
                Return ResourceManager.GetString("TOOL_Toggle contrasted highlighting", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Total_Price() As String
            Get
                Return ResourceManager.GetString("Total Price", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
