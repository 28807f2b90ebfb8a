Option Strict Off
Option Explicit On

Imports System.Resources

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlDatabaseOptions_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Sub New()
        MyBase.New()
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlDatabaseOptions_lng", GetType(ctlDatabaseOptions_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property ASEDatabaseCreateFileError() As String
        Get
            Return ResourceManager.GetString("ASEDatabaseCreateFileError", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CannotRefreshDB() As String
        Get
            Return ResourceManager.GetString("CannotRefreshDB", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ConnectionNameColumn() As String
        Get
            Return ResourceManager.GetString("ConnectionNameColumn", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ConnectionTypeColumn() As String
        Get
            Return ResourceManager.GetString("ConnectionTypeColumn", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ConnTypeODBC() As String
        Get
            Return ResourceManager.GetString("ConnTypeODBC", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ConnTypeOracle() As String
        Get
            Return ResourceManager.GetString("ConnTypeOracle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ConnTypeSQL() As String
        Get
            Return ResourceManager.GetString("ConnTypeSQL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CscAssociativeSearchType() As String
        Get
            Return ResourceManager.GetString("CscAssociativeSearchType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CscLocalFUZZYType() As String
        Get
            Return ResourceManager.GetString("CscLocalFUZZYType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CscRemoteFUZZYType() As String
        Get
            Return ResourceManager.GetString("CscRemoteFUZZYType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CscSQLType() As String
        Get
            Return ResourceManager.GetString("CscSQLType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Data_source() As String
        Get
            Return ResourceManager.GetString("Data source", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Database_Name() As String
        Get
            Return ResourceManager.GetString("Database Name", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Database_Source() As String
        Get
            Return ResourceManager.GetString("Database Source", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Database_Type() As String
        Get
            Return ResourceManager.GetString("Database Type", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DBExists() As String
        Get
            Return ResourceManager.GetString("DBExists", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DBImport() As String
        Get
            Return ResourceManager.GetString("DBImport", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DBImportFileNotFound() As String
        Get
            Return ResourceManager.GetString("DBImportFileNotFound", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DBImportFileNotFoundDuringRename() As String
        Get
            Return ResourceManager.GetString("DBImportFileNotFoundDuringRename", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DBImportTitle() As String
        Get
            Return ResourceManager.GetString("DBImportTitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DefaultDBName() As String
        Get
            Return ResourceManager.GetString("DefaultDBName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DelConnection() As String
        Get
            Return ResourceManager.GetString("DelConnection", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DelDatabase() As String
        Get
            Return ResourceManager.GetString("DelDatabase", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DelDatabaseTitle() As String
        Get
            Return ResourceManager.GetString("DelDatabaseTitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DeleteDatabaseWithLocalFiles() As String
        Get
            Return ResourceManager.GetString("DeleteDatabaseWithLocalFiles", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Enter_DB_Name() As String
        Get
            Return ResourceManager.GetString("Enter DB Name", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrRenameDB() As String
        Get
            Return ResourceManager.GetString("ErrRenameDB", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Import_File() As String
        Get
            Return ResourceManager.GetString("Import File", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property InvalidRecordsAll() As String
        Get
            Return ResourceManager.GetString("InvalidRecordsAll", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property InvalidRecordsFirstN() As String
        Get
            Return ResourceManager.GetString("InvalidRecordsFirstN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property RefreshRemoteFuzzyDatabase() As String
        Get
            Return ResourceManager.GetString("RefreshRemoteFuzzyDatabase", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property The_name_is_invalid() As String
        Get
            Return ResourceManager.GetString("The name is invalid", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property This_is_not_a_valid_name() As String
        Get
            Return ResourceManager.GetString("This is not a valid name", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WriteProtected() As String
        Get
            Return ResourceManager.GetString("WriteProtected", resourceCulture)
        End Get
    End Property
End Class
