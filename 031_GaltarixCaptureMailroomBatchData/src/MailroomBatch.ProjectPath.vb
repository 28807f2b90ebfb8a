Imports System.IO
Imports Galtarix.Capture.Mailroom.Common

Namespace Galtarix.Capture.Mailroom.BatchData
Partial Public Class MailroomBatch

    ''' <summary>
    ''' The project file of the batch's class (TM.Project), as the servers load it: from the given published data folder,
    ''' else (or where that folder lacks the file) from the class's publish folder (TM.PublishFolder); a class that does
    ''' not copy its project names the file itself. The environment variable TMServerProjectOverload names another.
    ''' </summary>
    Public ReadOnly Property ProjectPath(ByVal sCustomDataFolder8 As String) As String
        Get
            Dim sOverload As String = Environment.GetEnvironmentVariable("TMServerProjectOverload")
            If sOverload IsNot Nothing Then Return sOverload

            Dim sProjectFile As String = ACBatchSetup.GetBatchClassCSSValue(CSS_BC_PROJECT)
            If Not m_oACBatchMapping.CSS_CopyProject Then Return sProjectFile

            Dim sPublished As String = PublishPath() & Path.DirectorySeparatorChar & ACBatchSetup.GetBatchClassCSSValue(CSS_BC_PUBLISHFOLDER) & Path.DirectorySeparatorChar & sProjectFile
            If String.IsNullOrEmpty(sCustomDataFolder8) Then Return sPublished
            Dim sCustom As String = sCustomDataFolder8 & Path.DirectorySeparatorChar & sProjectFile
            ' The publish folder is taken only where it has the file and the custom folder has not.
            Return If(Not File.Exists(sCustom) AndAlso File.Exists(sPublished), sPublished, sCustom)
        End Get
    End Property

End Class
End Namespace
