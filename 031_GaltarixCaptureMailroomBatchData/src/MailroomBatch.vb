' Exposes batch-level settings, mostly read straight from the batch mapping, and holds the
' in-memory root folder tree for the batch. ReloadRootFolder reads Folder.xfd from the batch image
' path inside HighAvailability.TryFileOperation and stores the result as the current root. It then
' hands that tree to SetNewRootFolder and returns the outcome of synchronizing it with the KC
' batch tree.
Imports System
Imports System.Collections.Generic
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Reporting.Integration
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Cascade.Image
Imports System.IO
Imports Galtarix.Mailroom.Common

Namespace Galtarix.Capture.Mailroom.BatchData
Partial Public Class MailroomBatch
    Inherits ACBatch

    Private m_bApplyKTMforFormsLicense As Boolean
    Private m_oXRootFolder As CscXFolder
    Private m_oACBatchMapping As ACBatchMapping
    Private m_bSaveTextOfFieldsOnly As Boolean
    Private m_oDocsToProcess As List(Of MailroomDocument)
    Private m_listVolumeIDs As List(Of Integer)

#Region "Properties"

    Public ReadOnly Property SuppressReporting As Boolean
        Get
            ' Several properties read from m_oACBatchMapping, so that field must be set before
            ' they are called, or the read throws a NullReferenceException.
            Return m_oACBatchMapping.CSS_SuppressReporting
        End Get
    End Property

    Public ReadOnly Property CanApplyKtmForFormsLicense As Boolean
        Get
            Return m_bApplyKTMforFormsLicense
        End Get
    End Property

    Public ReadOnly Property SaveTextOfFieldsOnly As Boolean
        Get
            Return m_bSaveTextOfFieldsOnly
        End Get
    End Property

    Public ReadOnly Property FirstServerDoesExtraction As Boolean
        Get
            Return m_oACBatchMapping.CSS_1stServerDoExtraction
        End Get
    End Property

    Public ReadOnly Property RepeatAutoFolderingIn2ndServer As Boolean
        Get
            Return m_oACBatchMapping.CSS_2ndServerRepeatAutoFoldering
        End Get
    End Property

    Public ReadOnly Property ImportPDF As Boolean
        Get
            Return m_oACBatchMapping.CSS_ImportPDF
        End Get
    End Property

    Public ReadOnly Property DocsToProcess() As List(Of MailroomDocument)
        Get
            ' Hands out the stored list itself, so a caller that adds or removes documents changes
            ' the batch's own list.
            Return m_oDocsToProcess
        End Get
    End Property

    Public ReadOnly Property KCVolumeIDs As List(Of Integer)
        Get
            ' The list is created on first read, so callers never get Nothing and can add IDs
            ' straight away.
            If m_listVolumeIDs Is Nothing Then
                m_listVolumeIDs = New List(Of Integer)
            End If
            Return m_listVolumeIDs
        End Get
    End Property

    Public ReadOnly Property XRootFolder() As CscXFolder
        Get
            Return m_oXRootFolder
        End Get
    End Property


    ''' <summary>
    ''' Reload the CscFolder tree from the Folder.xfd file and sync with the KC batch tree
    ''' </summary>
    Public Function ReloadRootFolder(modifiedInfo As ModifiedInfo, batchOpenedEvent As Boolean, childRootFolder As Boolean) As Boolean

        InternalLog(LogLevels.Info, "MailroomBatch.ReloadRootFolder", "START Reload root folder", False)

        ' The field is assigned as soon as the load returns, so XRootFolder shows the new tree
        ' even when the later synchronization returns False.
        m_oXRootFolder = HighAvailability.TryFileOperation(Of CscXFolder)(
                    Function()
                        Dim oResult As New CscXFolderClass()
                        CType(oResult, ICscXFolder).Load(Path.Combine(MyBase.BatchImagePath, "Folder.xfd"))
                        Return oResult
                    End Function)

        ' The new tree is installed before synchronization runs, and the Boolean from
        ' SynchronizeXRootFolderToKCBatch becomes this method's result.
        SetNewRootFolder(m_oXRootFolder)
        InternalLog(LogLevels.Info, "MailroomBatch.ReloadRootFolder", "END   Reload root folder", False)
        Return SynchronizeXRootFolderToKCBatch(modifiedInfo, batchOpenedEvent, childRootFolder)

    End Function

#End Region

End Class
End Namespace
