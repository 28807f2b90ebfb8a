'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module dlgProgress_lng
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgProgress_lng", GetType(dlgProgress_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend ReadOnly Property folder_write_protected() As String
        Get
            Return ResourceManager.GetString("folder write protected", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property folderreadonly() As String
        Get
            Return ResourceManager.GetString("folderreadonly", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property MaxTrainingDocsReached() As String
        Get
            Return ResourceManager.GetString("MaxTrainingDocsReached", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property No_documents_to_classify_() As String
        Get
            Return ResourceManager.GetString("No documents to classify.", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property No_documents_to_process_OCR_() As String
        Get
            Return ResourceManager.GetString("No documents to process OCR.", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Overwrite_OCR_() As String
        Get
            Return ResourceManager.GetString("Overwrite OCR?", resourceCulture)
        End Get
    End Property
    
    Friend ReadOnly Property Progress_dialog_already_active_() As String
        Get
            Return ResourceManager.GetString("Progress dialog already active.", resourceCulture)
        End Get
    End Property
End Module
