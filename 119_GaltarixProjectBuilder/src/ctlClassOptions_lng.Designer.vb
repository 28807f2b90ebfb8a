'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module ctlClassOptions_lng
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlClassOptions_lng", GetType(ctlClassOptions_lng).Assembly)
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
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend ReadOnly Property DefaultNote() As String
        Get
            Return ResourceManager.GetString("DefaultNote", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property DisabledOnProject() As String
        Get
            Return ResourceManager.GetString("DisabledOnProject", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property DocSepNone() As String
        Get
            Return ResourceManager.GetString("DocSepNone", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property InvalidConfidence() As String
        Get
            Return ResourceManager.GetString("InvalidConfidence", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property InvalidDistance() As String
        Get
            Return ResourceManager.GetString("InvalidDistance", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property NoChildClasses() As String
        Get
            Return ResourceManager.GetString("NoChildClasses", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property NoRedirection() As String
        Get
            Return ResourceManager.GetString("NoRedirection", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property NoRestriction() As String
        Get
            Return ResourceManager.GetString("NoRestriction", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property NotValidClsAndRedir() As String
        Get
            Return ResourceManager.GetString("NotValidClsAndRedir", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property NotValidClsAndSubtree() As String
        Get
            Return ResourceManager.GetString("NotValidClsAndSubtree", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property nudDocSepFPLError() As String
        Get
            Return ResourceManager.GetString("nudDocSepFPLError", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property optDocSep0() As String
        Get
            Return ResourceManager.GetString("optDocSep0", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property optDocSep1() As String
        Get
            Return ResourceManager.GetString("optDocSep1", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property optDocSep2() As String
        Get
            Return ResourceManager.GetString("optDocSep2", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property SubTreeDisabled() As String
        Get
            Return ResourceManager.GetString("SubTreeDisabled", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property UseDefault() As String
        Get
            Return ResourceManager.GetString("UseDefault", resourceCulture)
        End Get
    End Property
End Module
