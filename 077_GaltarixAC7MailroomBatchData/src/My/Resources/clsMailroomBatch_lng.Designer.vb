Option Strict On
Option Explicit On

Namespace My.Resources
Partial Friend Class clsMailroomBatch_lng

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.AC7.Mailroom.BatchData.clsMailroomBatch_lng", GetType(clsMailroomBatch_lng).Assembly)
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

    Friend Shared ReadOnly Property BatchRejectMsg() As String
        Get
            Return ResourceManager.GetString("BatchRejectMsg", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Child_BatchRejectMsg() As String
        Get
            Return ResourceManager.GetString("Child_BatchRejectMsg", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DocRoutingBatchClassNotFound() As String
        Get
            Return ResourceManager.GetString("DocRoutingBatchClassNotFound", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DocRoutingNotSupported() As String
        Get
            Return ResourceManager.GetString("DocRoutingNotSupported", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DocRoutingWithBatchClassChangeNotSupported() As String
        Get
            Return ResourceManager.GetString("DocRoutingWithBatchClassChangeNotSupported", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property FolderRoutingNotSupported() As String
        Get
            Return ResourceManager.GetString("FolderRoutingNotSupported", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property FolderRoutingWithBatchClassChangeNotSupported() As String
        Get
            Return ResourceManager.GetString("FolderRoutingWithBatchClassChangeNotSupported", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Err_ClosingChildBatchWithModuleIDFailed() As String
        Get
            Return ResourceManager.GetString("Msg_Err_ClosingChildBatchWithModuleIDFailed", resourceCulture)
        End Get
    End Property
End Class
End Namespace
