Option Explicit On
Option Strict On

Namespace dlgGlobalMenuSettingsResources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module dlgGlobalMenuSettings_lng

        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgGlobalMenuSettings_lng", GetType(dlgGlobalMenuSettings_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property Cancel() As String
            Get
                Return ResourceManager.GetString("Cancel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Caption() As String
            Get
                Return ResourceManager.GetString("Caption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property err_DelDefaultLanguage() As String
            Get
                Return ResourceManager.GetString("err_DelDefaultLanguage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property err_LanguageAlreadyDefined() As String
            Get
                Return ResourceManager.GetString("err_LanguageAlreadyDefined", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property err_MissingTranslation() As String
            Get
                Return ResourceManager.GetString("err_MissingTranslation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property err_UnassignedLanguage() As String
            Get
                Return ResourceManager.GetString("err_UnassignedLanguage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Language() As String
            Get
                Return ResourceManager.GetString("Language", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property err_NoMoreLng() As String
            Get
                Return ResourceManager.GetString("err_NoMoreLng", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FuncCaption() As String
            Get
                Return ResourceManager.GetString("FuncCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property labelFuncCaption() As String
            Get
                Return ResourceManager.GetString("labelFuncCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MenuCaption() As String
            Get
                Return ResourceManager.GetString("MenuCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property labelMenuCaption() As String
            Get
                Return ResourceManager.GetString("labelMenuCaption", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
