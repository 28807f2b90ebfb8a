Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class dlgImportKnowledgeBase_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.dlgImportKnowledgeBase_lng", GetType(dlgImportKnowledgeBase_lng).Assembly)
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
        '''   Looks up a localized string similar to All Files (*.*)|*.*.
        '''</summary>
        Friend Shared ReadOnly Property AllFiles() As String
            Get
                Return ResourceManager.GetString("AllFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to All Files (*.*)|*.*.
        '''</summary>
        Friend Shared ReadOnly Property AllKBFiles() As String
            Get
                Return ResourceManager.GetString("AllKBFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Amount Knowledge Base Files (*.xml)|*.xml.
        '''</summary>
        Friend Shared ReadOnly Property AmountKBFiles() As String
            Get
                Return ResourceManager.GetString("AmountKBFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Knowledge Base File.
        '''</summary>
        Friend Shared ReadOnly Property BrowseKBTitle() As String
            Get
                Return ResourceManager.GetString("BrowseKBTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to The current Standard Amount Knowledge Base can not be imported, because the selected file is the same!.
        '''</summary>
        Friend Shared ReadOnly Property CannotImportSameFile() As String
            Get
                Return ResourceManager.GetString("CannotImportSameFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Cannot load knowledge base:.
        '''</summary>
        Friend Shared ReadOnly Property CannotLoadKB() As String
            Get
                Return ResourceManager.GetString("CannotLoadKB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Cannot remove knowledge base external file: .
        '''</summary>
        Friend Shared ReadOnly Property CannotRemoveKB() As String
            Get
                Return ResourceManager.GetString("CannotRemoveKB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Cannot use knowledge base: .
        '''</summary>
        Friend Shared ReadOnly Property CannotUseKB() As String
            Get
                Return ResourceManager.GetString("CannotUseKB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Invoice Date Knowledge Base Files (*.xml)|*.xml.
        '''</summary>
        Friend Shared ReadOnly Property DateKBFiles() As String
            Get
                Return ResourceManager.GetString("DateKBFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Cannot import the knowledge base external file. Do you want to use it anyway?.
        '''</summary>
        Friend Shared ReadOnly Property ErrorImportKB() As String
            Get
                Return ResourceManager.GetString("ErrorImportKB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Invoice Knowledge Base Files (*.xml)|*.xml.
        '''</summary>
        Friend Shared ReadOnly Property InvoiceKBFiles() As String
            Get
                Return ResourceManager.GetString("InvoiceKBFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Order Knowledge Base Files (*.xml)|*.xml.
        '''</summary>
        Friend Shared ReadOnly Property OrderKBFiles() As String
            Get
                Return ResourceManager.GetString("OrderKBFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Table Knowledge Base Files (*.xml)|*.xml.
        '''</summary>
        Friend Shared ReadOnly Property TableKBFiles() As String
            Get
                Return ResourceManager.GetString("TableKBFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Trainable Property Field Information Base Files (*.xml)|*.xml.
        '''</summary>
        Friend Shared ReadOnly Property TrainableKBFiles() As String
            Get
                Return ResourceManager.GetString("TrainableKBFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Amount.
        '''</summary>
        Friend Shared ReadOnly Property TypeAmount() As String
            Get
                Return ResourceManager.GetString("TypeAmount", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Invoice Date.
        '''</summary>
        Friend Shared ReadOnly Property TypeInvoiceDate() As String
            Get
                Return ResourceManager.GetString("TypeInvoiceDate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Order.
        '''</summary>
        Friend Shared ReadOnly Property TypeOrder() As String
            Get
                Return ResourceManager.GetString("TypeOrder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Trainable.
        '''</summary>
        Friend Shared ReadOnly Property TypeTrainable() As String
            Get
                Return ResourceManager.GetString("TypeTrainable", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
