''' <summary>
'''   Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class dlgLocTable_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Sub New()
        MyBase.New()
    End Sub
    
    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.Table.dlgLocTable_lng", GetType(dlgLocTable_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property DeliveryNoteNumber() As String
        Get
            Return ResourceManager.GetString("DeliveryNoteNumber", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Model_does_not_exist() As String
        Get
            Return ResourceManager.GetString("Model does not exist", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NoAmountLoc() As String
        Get
            Return ResourceManager.GetString("NoAmountLoc", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NoTableModel() As String
        Get
            Return ResourceManager.GetString("NoTableModel", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Ordernumber() As String
        Get
            Return ResourceManager.GetString("Ordernumber", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_Advanced() As String
        Get
            Return ResourceManager.GetString("TAB_Advanced", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_Cells() As String
        Get
            Return ResourceManager.GetString("TAB_Cells", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_ColumnHeaders() As String
        Get
            Return ResourceManager.GetString("TAB_ColumnHeaders", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_Columns() As String
        Get
            Return ResourceManager.GetString("TAB_Columns", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_MasterItem() As String
        Get
            Return ResourceManager.GetString("TAB_MasterItem", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_Settings() As String
        Get
            Return ResourceManager.GetString("TAB_Settings", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAB_Test() As String
        Get
            Return ResourceManager.GetString("TAB_Test", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TabKnowledgeBase() As String
        Get
            Return ResourceManager.GetString("TabKnowledgeBase", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TrainingCaption() As String
        Get
            Return ResourceManager.GetString("TrainingCaption", resourceCulture)
        End Get
    End Property
End Class
