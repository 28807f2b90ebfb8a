<System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCode()> _
Friend Class dlgStandardValidation_lng

    Private Shared resourceMan As System.Resources.ResourceManager

    Private Shared resourceCulture As System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgStandardValidation_lng", GetType(dlgStandardValidation_lng).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property FieldValid() As String
        Get
            Return ResourceManager.GetString("FieldValid", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TTI_Header() As String
        Get
            Return ResourceManager.GetString("TTI_Header", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TTI_Text() As String
        Get
            Return ResourceManager.GetString("TTI_Text", resourceCulture)
        End Get
    End Property
End Class
