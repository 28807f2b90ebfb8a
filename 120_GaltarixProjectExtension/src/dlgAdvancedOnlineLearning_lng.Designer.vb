<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class dlgAdvancedOnlineLearning_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgAdvancedOnlineLearning_lng", GetType(dlgAdvancedOnlineLearning_lng).Assembly)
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

    Friend Shared ReadOnly Property ClassificationOnlineLearningSettingsText() As String
        Get
            Return ResourceManager.GetString("ClassificationOnlineLearningSettingsText", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ClassificationOnlineLearningText() As String
        Get
            Return ResourceManager.GetString("ClassificationOnlineLearningText", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DocumentSeparationClassificationOnlineLearningText() As String
        Get
            Return ResourceManager.GetString("DocumentSeparationClassificationOnlineLearningText", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DynamicClassifiersDuringClassificationOLClassificationText() As String
        Get
            Return ResourceManager.GetString("DynamicClassifiersDuringClassificationOLClassificationText", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DynamicClassifiersDuringClassificationOLSeparationText() As String
        Get
            Return ResourceManager.GetString("DynamicClassifiersDuringClassificationOLSeparationText", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TranslationForCommentProblem() As String
        Get
            Return ResourceManager.GetString("TranslationForCommentProblem", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property UseClassificationOnlineLearningText() As String
        Get
            Return ResourceManager.GetString("UseClassificationOnlineLearningText", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property UseDynamicClassifiersDuringClassificationOnlineLearningText() As String
        Get
            Return ResourceManager.GetString("UseDynamicClassifiersDuringClassificationOnlineLearningText", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Warning_DynamicClassifiersCombinedWithDocumentSeparation() As String
        Get
            Return ResourceManager.GetString("Warning_DynamicClassifiersCombinedWithDocumentSeparation", resourceCulture)
        End Get
    End Property
End Class
