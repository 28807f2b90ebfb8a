<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlSettings_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.Table.ctlSettings_lng", GetType(ctlSettings_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property __none__() As String
        Get
            Return ResourceManager.GetString("< none >", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CannotUseProtectedFile() As String
        Get
            Return ResourceManager.GetString("CannotUseProtectedFile", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LimLoc_None() As String
        Get
            Return ResourceManager.GetString("LimLoc_None", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LimLoc_NoneChosen() As String
        Get
            Return ResourceManager.GetString("LimLoc_NoneChosen", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LimLoc_NoTableModel() As String
        Get
            Return ResourceManager.GetString("LimLoc_NoTableModel", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LimLoc_NotFound() As String
        Get
            Return ResourceManager.GetString("LimLoc_NotFound", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LimLoc_NotLimLoc() As String
        Get
            Return ResourceManager.GetString("LimLoc_NotLimLoc", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LimLoc_TableModelsMismatch() As String
        Get
            Return ResourceManager.GetString("LimLoc_TableModelsMismatch", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LocatorIsUsed() As String
        Get
            Return ResourceManager.GetString("LocatorIsUsed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property No_columns() As String
        Get
            Return ResourceManager.GetString("No columns", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property None() As String
        Get
            Return ResourceManager.GetString("None", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property not_available() As String
        Get
            Return ResourceManager.GetString("not_available", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property optModeAutomatic() As String
        Get
            Return ResourceManager.GetString("optModeAutomatic", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property optModeManual() As String
        Get
            Return ResourceManager.GetString("optModeManual", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step0auto() As String
        Get
            Return ResourceManager.GetString("Step0auto", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step0limloc() As String
        Get
            Return ResourceManager.GetString("Step0limloc", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step0man() As String
        Get
            Return ResourceManager.GetString("Step0man", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step1() As String
        Get
            Return ResourceManager.GetString("Step1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step2() As String
        Get
            Return ResourceManager.GetString("Step2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step3() As String
        Get
            Return ResourceManager.GetString("Step3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step3x() As String
        Get
            Return ResourceManager.GetString("Step3x", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step4() As String
        Get
            Return ResourceManager.GetString("Step4", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step42() As String
        Get
            Return ResourceManager.GetString("Step42", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step5() As String
        Get
            Return ResourceManager.GetString("Step5", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Step6() As String
        Get
            Return ResourceManager.GetString("Step6", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Use_current() As String
        Get
            Return ResourceManager.GetString("Use current", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WarningNoGCID10() As String
        Get
            Return ResourceManager.GetString("WarningNoGCID10", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WarningNoGCID9() As String
        Get
            Return ResourceManager.GetString("WarningNoGCID9", resourceCulture)
        End Get
    End Property
End Class
