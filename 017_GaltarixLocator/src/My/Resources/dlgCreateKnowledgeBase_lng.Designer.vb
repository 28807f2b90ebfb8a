Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class dlgCreateKnowledgeBase_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''   Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.dlgCreateKnowledgeBase_lng", GetType(dlgCreateKnowledgeBase_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''   Overrides the current thread's CurrentUICulture property for all
        '''   resource lookups using this strongly typed resource class.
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

        '''<summary>
        '''   Looks up a localized string similar to &lt;Default&gt;.
        '''</summary>
        Friend Shared ReadOnly Property _Default_() As String
            Get
                Return ResourceManager.GetString("<Default>", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Amount Knowledge Base.
        '''</summary>
        Friend Shared ReadOnly Property Amount_Knowledge_Base() As String
            Get
                Return ResourceManager.GetString("Amount Knowledge Base", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to The knowledge base was created successfully..
        '''</summary>
        Friend Shared ReadOnly Property CreateSuccess() As String
            Get
                Return ResourceManager.GetString("CreateSuccess", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to German general line level KB.
        '''</summary>
        Friend Shared ReadOnly Property GGLKB() As String
            Get
                Return ResourceManager.GetString("GGLKB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Add all document files from current folder.
        '''</summary>
        Friend Shared ReadOnly Property InfoAddCurrentFolder() As String
            Get
                Return ResourceManager.GetString("InfoAddCurrentFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Invoice Date Knowldege Base.
        '''</summary>
        Friend Shared ReadOnly Property Invoice_Date_Knowldege_Base() As String
            Get
                Return ResourceManager.GetString("Invoice Date Knowldege Base", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to General line level.
        '''</summary>
        Friend Shared ReadOnly Property KBAlgo_General() As String
            Get
                Return ResourceManager.GetString("KBAlgo_General", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Specific algorithm type.
        '''</summary>
        Friend Shared ReadOnly Property KBAlgo_Specific() As String
            Get
                Return ResourceManager.GetString("KBAlgo_Specific", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to No documents found for selected class in selected training directory..
        '''</summary>
        Friend Shared ReadOnly Property NoDocsFoundForSelectedClass() As String
            Get
                Return ResourceManager.GetString("NoDocsFoundForSelectedClass", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to No folder for training documents is selected..
        '''</summary>
        Friend Shared ReadOnly Property NoFolderSelected() As String
            Get
                Return ResourceManager.GetString("NoFolderSelected", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to No documents are selected for training.
        '''</summary>
        Friend Shared ReadOnly Property NoTrainDocs() As String
            Get
                Return ResourceManager.GetString("NoTrainDocs", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to No training base folder was set..
        '''</summary>
        Friend Shared ReadOnly Property NoTrainingBaseFolder() As String
            Get
                Return ResourceManager.GetString("NoTrainingBaseFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to No Trainings are set up.
        '''</summary>
        Friend Shared ReadOnly Property NoTrainingsSet() As String
            Get
                Return ResourceManager.GetString("NoTrainingsSet", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to No Type selected.
        '''</summary>
        Friend Shared ReadOnly Property NoTypeSelected() As String
            Get
                Return ResourceManager.GetString("NoTypeSelected", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Order Knowledge Base.
        '''</summary>
        Friend Shared ReadOnly Property Order_Knowledge_Base() As String
            Get
                Return ResourceManager.GetString("Order Knowledge Base", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to The knowledge base file &apos;{0}&apos; already exists. Do you want to overwrite it?.
        '''</summary>
        Friend Shared ReadOnly Property OverwriteText() As String
            Get
                Return ResourceManager.GetString("OverwriteText", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Create Knowledge Base.
        '''</summary>
        Friend Shared ReadOnly Property SaveAsTitle() As String
            Get
                Return ResourceManager.GetString("SaveAsTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to The path has more than 255 characters. Please shorten the knowledge base name or the folder path and try it again..
        '''</summary>
        Friend Shared ReadOnly Property VerifyPathLength() As String
            Get
                Return ResourceManager.GetString("VerifyPathLength", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
