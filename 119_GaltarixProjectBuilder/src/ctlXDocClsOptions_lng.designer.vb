<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlXDocClsOptions_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlXDocClsOptions_lng", GetType(ctlXDocClsOptions_lng).Assembly)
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

    Friend Shared ReadOnly Property AFC() As String
        Get
            Return ResourceManager.GetString("AFC", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DefClassUnclassified() As String
        Get
            Return ResourceManager.GetString("DefClassUnclassified", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property InvalidConfidence() As String
        Get
            Return ResourceManager.GetString("InvalidConfidence", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property InvalidDistance() As String
        Get
            Return ResourceManager.GetString("InvalidDistance", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optContent0() As String
        Get
            Return ResourceManager.GetString("optContent0", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optContent1() As String
        Get
            Return ResourceManager.GetString("optContent1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optContent2() As String
        Get
            Return ResourceManager.GetString("optContent2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optContent3() As String
        Get
            Return ResourceManager.GetString("optContent3", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optContentTrainingAllPages() As String
        Get
            Return ResourceManager.GetString("optContentTrainingAllPages", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optContentTrainingFirstPageOnly() As String
        Get
            Return ResourceManager.GetString("optContentTrainingFirstPageOnly", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optEvaluation0() As String
        Get
            Return ResourceManager.GetString("optEvaluation0", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optEvaluation1() As String
        Get
            Return ResourceManager.GetString("optEvaluation1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optLayout0() As String
        Get
            Return ResourceManager.GetString("optLayout0", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optLayout1() As String
        Get
            Return ResourceManager.GetString("optLayout1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optLayout2() As String
        Get
            Return ResourceManager.GetString("optLayout2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ReallyResetContentClassifier() As String
        Get
            Return ResourceManager.GetString("ReallyResetContentClassifier", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ReallyResetLayoutClassifier() As String
        Get
            Return ResourceManager.GetString("ReallyResetLayoutClassifier", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextClassifier() As String
        Get
            Return ResourceManager.GetString("TextClassifier", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ThisWillResetTheContentClassifier() As String
        Get
            Return ResourceManager.GetString("ThisWillResetTheContentClassifier", resourceCulture)
        End Get
    End Property
End Class
