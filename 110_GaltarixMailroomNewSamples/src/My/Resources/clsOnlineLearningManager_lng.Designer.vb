Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class clsOnlineLearningManager_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Mailroom.NewSamples.clsOnlineLearningManager_lng", GetType(clsOnlineLearningManager_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property CorruptKB() As String
            Get
                Return ResourceManager.GetString("CorruptKB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CouldNotAccessDirectory() As String
            Get
                Return ResourceManager.GetString("CouldNotAccessDirectory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CouldNotGetGeneration() As String
            Get
                Return ResourceManager.GetString("CouldNotGetGeneration", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CouldNotLoadDSKB() As String
            Get
                Return ResourceManager.GetString("CouldNotLoadDSKB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CouldNotLockDirectory() As String
            Get
                Return ResourceManager.GetString("CouldNotLockDirectory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DirectoryIsLocked() As String
            Get
                Return ResourceManager.GetString("DirectoryIsLocked", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorClosingDB() As String
            Get
                Return ResourceManager.GetString("ErrorClosingDB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorConversionTimeStamp() As String
            Get
                Return ResourceManager.GetString("ErrorConversionTimeStamp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorCopyingModelFile() As String
            Get
                Return ResourceManager.GetString("ErrorCopyingModelFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorTrainingFailed() As String
            Get
                Return ResourceManager.GetString("ErrorTrainingFailed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GenInfo() As String
            Get
                Return ResourceManager.GetString("GenInfo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LogErrorDuringConversion() As String
            Get
                Return ResourceManager.GetString("LogErrorDuringConversion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LogErrorXDocumentNotExistingInFileSystem() As String
            Get
                Return ResourceManager.GetString("LogErrorXDocumentNotExistingInFileSystem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LogInfoConvertingOllDir() As String
            Get
                Return ResourceManager.GetString("LogInfoConvertingOllDir", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LogInfoDeletingOldDirectories() As String
            Get
                Return ResourceManager.GetString("LogInfoDeletingOldDirectories", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewIncrementalModel() As String
            Get
                Return ResourceManager.GetString("NewIncrementalModel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewPermanentModel() As String
            Get
                Return ResourceManager.GetString("NewPermanentModel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SavedKB() As String
            Get
                Return ResourceManager.GetString("SavedKB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartModelCreation() As String
            Get
                Return ResourceManager.GetString("StartModelCreation", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
