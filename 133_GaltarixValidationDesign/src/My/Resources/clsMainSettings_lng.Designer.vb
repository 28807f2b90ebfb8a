Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Class clsMainSettings_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsMainSettings_lng", GetType(clsMainSettings_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property ActiveLanguage() As String
            Get
                Return ResourceManager.GetString("ActiveLanguage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActiveLanguageDescription() As String
            Get
                Return ResourceManager.GetString("ActiveLanguageDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllowCharacterExactEditing() As String
            Get
                Return ResourceManager.GetString("AllowCharacterExactEditing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllowCharacterExactEditingDescription() As String
            Get
                Return ResourceManager.GetString("AllowCharacterExactEditingDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllowForceValid() As String
            Get
                Return ResourceManager.GetString("AllowForceValid", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllowForceValidDescription() As String
            Get
                Return ResourceManager.GetString("AllowForceValidDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BackColor() As String
            Get
                Return ResourceManager.GetString("BackColor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BackColor2() As String
            Get
                Return ResourceManager.GetString("BackColor2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BackColor2Description() As String
            Get
                Return ResourceManager.GetString("BackColor2Description", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BackColorDescription() As String
            Get
                Return ResourceManager.GetString("BackColorDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DefaultLanguage() As String
            Get
                Return ResourceManager.GetString("DefaultLanguage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DetailedFieldStatus() As String
            Get
                Return ResourceManager.GetString("DetailedFieldStatus", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DetailedFieldStatusDescription() As String
            Get
                Return ResourceManager.GetString("DetailedFieldStatusDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Horizontal() As String
            Get
                Return ResourceManager.GetString("Horizontal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HorizontalDescription() As String
            Get
                Return ResourceManager.GetString("HorizontalDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KatMisc() As String
            Get
                Return ResourceManager.GetString("KatMisc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Masking() As String
            Get
                Return ResourceManager.GetString("Masking", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MaskingDescription() As String
            Get
                Return ResourceManager.GetString("MaskingDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SeparatorStyle() As String
            Get
                Return ResourceManager.GetString("SeparatorStyle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SeparatorStyleDescription() As String
            Get
                Return ResourceManager.GetString("SeparatorStyleDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShowTabHeaderFieldDetails() As String
            Get
                Return ResourceManager.GetString("ShowTabHeaderFieldDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShowTabHeaderFieldDetailsDescription() As String
            Get
                Return ResourceManager.GetString("ShowTabHeaderFieldDetailsDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UseGradient() As String
            Get
                Return ResourceManager.GetString("UseGradient", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UseGradientDescription() As String
            Get
                Return ResourceManager.GetString("UseGradientDescription", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
