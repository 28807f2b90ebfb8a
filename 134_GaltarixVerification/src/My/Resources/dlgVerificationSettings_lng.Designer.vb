Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class dlgVerificationSettings_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Verification.dlgVerificationSettings_lng", GetType(dlgVerificationSettings_lng).Assembly)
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
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property TAB_BATCH() As String
            Get
                Return ResourceManager.GetString("TAB_BATCH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TAB_COLOR() As String
            Get
                Return ResourceManager.GetString("TAB_COLOR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TAB_MISC() As String
            Get
                Return ResourceManager.GetString("TAB_MISC", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
