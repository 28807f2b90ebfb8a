'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class dlgCompareClassBenchmarks_lng

    ''' <summary>
    ''' Starts as Nothing and is filled on the first read of ResourceManager, so every string
    ''' property below shares this one manager for the life of the process.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' While this is Nothing, GetString resolves each lookup against the current thread's
    ''' CurrentUICulture; a non-Nothing value set through Culture pins all lookups to that culture.
    ''' </summary>
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    ''' Every member is Shared, so an instance is never needed for a lookup.
    ''' </summary>
    Friend Sub New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' ReferenceEquals compares references directly, bypassing any equality operator; only
            ' the first call builds a manager and later calls return the cached one.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the name of the embedded .resources data in the
                ' assembly that holds this type. A mismatch does not fail here; it surfaces as a
                ' MissingManifestResourceException on the first GetString call.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgCompareClassBenchmarks_lng", GetType(Global.Galtarix.ProjectBuilder.dlgCompareClassBenchmarks_lng).Assembly)
                ' Building into a local first means the shared field is only ever assigned a fully
                ' constructed manager.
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
            ' Returns Nothing until a caller assigns a culture, which means thread-culture lookup
            ' is in effect.
            Return resourceCulture
        End Get
        Set
            ' Takes effect for every later lookup through any property of this class; assigning
            ' Nothing restores thread-culture lookup.
            resourceCulture = value
        End Set
    End Property

    ''' <summary>
    ''' Each property passes a literal key, so renaming the property leaves the key unchanged, while
    ''' renaming the key requires the same rename in the resource file. GetString falls back from
    ''' the specific culture to its neutral parent and then to the invariant resources, and it
    ''' returns Nothing if no level has the key.
    ''' </summary>
    Friend Shared ReadOnly Property Grid1_Column_Benchmark1() As String
        Get
            Return ResourceManager.GetString("Grid1_Column_Benchmark1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid1_Column_Benchmark2() As String
        Get
            Return ResourceManager.GetString("Grid1_Column_Benchmark2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid1_Column_Difference() As String
        Get
            Return ResourceManager.GetString("Grid1_Column_Difference", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid1_Column_Value() As String
        Get
            Return ResourceManager.GetString("Grid1_Column_Value", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The three Grid1_Item keys name the rows of the first grid, and the Grid1_Column keys above
    ''' name its columns.
    ''' </summary>
    Friend Shared ReadOnly Property Grid1_Item_Precision() As String
        Get
            Return ResourceManager.GetString("Grid1_Item_Precision", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid1_Item_Recall() As String
        Get
            Return ResourceManager.GetString("Grid1_Item_Recall", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid1_Item_ThresholdSettings() As String
        Get
            Return ResourceManager.GetString("Grid1_Item_ThresholdSettings", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Grid2 keeps one key per benchmark and metric pair, so a translation can word precision and
    ''' recall differently for each benchmark.
    ''' </summary>
    Friend Shared ReadOnly Property Grid2_Column_Benchmark1_Precision() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Benchmark1_Precision", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid2_Column_Benchmark1_Recall() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Benchmark1_Recall", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid2_Column_Benchmark2_Precision() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Benchmark2_Precision", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid2_Column_Benchmark2_Recall() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Benchmark2_Recall", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Text for the column in the second grid that identifies each compared row.
    ''' </summary>
    Friend Shared ReadOnly Property Grid2_Column_Class() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Class", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid2_Column_Precision_Difference() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Precision_Difference", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Grid2_Column_Recall_Difference() As String
        Get
            Return ResourceManager.GetString("Grid2_Column_Recall_Difference", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Each Message key is a separate entry, so the two loading errors can be worded independently.
    ''' </summary>
    Friend Shared ReadOnly Property Message_ErrorLoadingBenchmark() As String
        Get
            Return ResourceManager.GetString("Message_ErrorLoadingBenchmark", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Message_ErrorLoadingBenchmarkGraph() As String
        Get
            Return ResourceManager.GetString("Message_ErrorLoadingBenchmarkGraph", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' A lookup like the others; any placeholder text inside the stored string is passed back
    ''' unchanged.
    ''' </summary>
    Friend Shared ReadOnly Property Message_ResultMatrixNotExist() As String
        Get
            Return ResourceManager.GetString("Message_ResultMatrixNotExist", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Tooltip body and title are stored as separate keys, here and in the master checkbox pair, so
    ''' each can be translated on its own.
    ''' </summary>
    Friend Shared ReadOnly Property Tooltip_BenchmarkGraphButton() As String
        Get
            Return ResourceManager.GetString("Tooltip_BenchmarkGraphButton", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Tooltip_MasterCheckbox() As String
        Get
            Return ResourceManager.GetString("Tooltip_MasterCheckbox", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Tooltip_TitleBenchmarkGraphButton() As String
        Get
            Return ResourceManager.GetString("Tooltip_TitleBenchmarkGraphButton", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The key spells "CheckBox" with a capital B while the body key at the master checkbox tooltip
    ''' uses "Checkbox"; lookups are made with these exact strings, so resource entries must match
    ''' each spelling as written.
    ''' </summary>
    Friend Shared ReadOnly Property Tooltip_TitleMasterCheckBox() As String
        Get
            Return ResourceManager.GetString("Tooltip_TitleMasterCheckBox", resourceCulture)
        End Get
    End Property
End Class
