' Pushes XDoc values back into the KC batch model, and also provides helpers for file output and
' COM cleanup. Synchronization first copies the root XFolder's field text and validity into mapped
' batch fields. It then does the same for each folder through that folder's field mappings,
' refreshing display text, CSS and the valid and verified flags. Mapping lookups use lower-cased
' field names. HA_CreateTextFile retries file creation within a configured time budget when high
' availability is on, and FreeXRootFolder releases the shared root XFolder, so it belongs after
' any synchronization.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports System.Reflection

Imports Galtarix.Shared
Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.BatchDef
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.Cascade.CscXml
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.CscXmlApiLib
Imports Galtarix.Licensing
Imports Galtarix.Cascade.Project2
Imports LCC = Galtarix.AC7.Mailroom.Common.LogCatalogConst
Imports lc = Galtarix.AC7.Mailroom.Common.LogConst
Imports sc = Galtarix.AC7.Mailroom.Common.StringConst
Imports sc_en = Galtarix.AC7.Mailroom.Common.StringConst_en
Imports ej = Galtarix.AC7.Mailroom.Common.ErrorCatalogID

Partial Public Class MailroomBatch
    Inherits ACBatch

    'Holds the one and only XDoc project folder for the current ACBatch.

    ' ****************************************************************************
    ' * Name:
    ' *   SynchronizeXFolderFieldDataToKC
    ' *
    ' * Description:
    ' *   Synchronizes all field values from XDoc to KC.
    ' *   Folder and folder fields
    ' *   and batch fields and values.
    ' *
    ' * Parameters:
    ' *   bForceUpdate = true indicates that a save must happen.
    ' *   Updates and flag changes should force a save to KC.
    ' *
    ' * Returns:
    ' *   n/a
    ' ****************************************************************************
    Public Overloads Sub SynchronizeXFolderFieldDataToKC(ByVal bForceUpdate As Boolean)
        Dim oBF As ACFolderFieldMapping
        Dim BatchFields As DiagnosticSortedList(Of String, ACBatchField) = Me.ACBatchFields
        Dim XField As ICscXFolderField
        Dim ii As Integer
        Dim iFolder As Integer
        Dim oFolder As MailroomFolder
        Dim oFields As DiagnosticSortedList(Of String, ACIndexField)
        Dim jj As Integer
        Dim sXFolderFieldName As String

        ' Batch fields are walked by index over the sorted list's values, and each is looked up by
        ' its lower-cased name, so mapping keys must be lower-case to match. Unlike the folder
        ' loop below, this part runs on every call, whatever the value of bForceUpdate.
        For ii = 0 To BatchFields.Count - 1
            If Me.BatchMapping.BatchFieldMappings.ContainsKey(
                  BatchFields.Values.Item(ii).Name.ToLower) Then

                oBF = Me.BatchMapping.BatchFieldMappings.Item(
                  BatchFields.Values.Item(ii).Name.ToLower)
                ' An empty mapped XFolder field name means the batch field has no XDoc source, so
                ' it keeps its current value and validity.
                If Len(oBF.XFolderFieldName) > 0 Then
                    XField = Me.XRootFolder.Fields.ItemByName(oBF.XFolderFieldName)
                    BatchFields.Values.Item(ii).Value = XField.Text
                    BatchFields.Values.Item(ii).Valid = XField.Valid
                End If
            End If
        Next

        ' This reads the backing field directly, so this method must run before FreeXRootFolder
        ' clears it.
        IsValid = m_oXRootFolder.Valid
        IsVerified = m_oXRootFolder.Verified

        'update the DisplayText value for the batch (KC messes it up during save!)
        SetDisplayText()

        ' Folders are indexed from 1 to TotalACFolderCount inclusive. A folder is synchronized
        ' only when it is not deleted and either its XFolder reports changes or the caller forces
        ' the update. For example, an unmodified folder with bForceUpdate False is left untouched.
        For iFolder = 1 To TotalACFolderCount
            oFolder = GetIndexedACFolder(iFolder)
            If (Not oFolder.IsDeleted) And (oFolder.XFolder.Modified = True Or bForceUpdate) Then
                oFields = oFolder.GetFields
                For jj = 0 To oFields.Count - 1
                    'is there a defined translation for this folder field?
                    If oFolder.FolderMapping.FieldMappings.ContainsKey(
                      oFields.Values.Item(jj).Name.ToLower) Then

                        sXFolderFieldName =
                          oFolder.FolderMapping.FieldMappings.Item(
                          oFields.Values.Item(jj).Name.ToLower).XFolderFieldName

                        If Len(sXFolderFieldName) > 0 Then
                            oFields.Values.Item(jj).Value =
                              oFolder.XFolder.Fields.ItemByName(sXFolderFieldName).Text
                            oFields.Values.Item(jj).Valid =
                              oFolder.XFolder.Fields.ItemByName(sXFolderFieldName).Valid
                        End If
                    End If
                Next

                'update the DisplayText value for the folder (KC messes it up during save!)
                oFolder.SetDisplayText()

                ' CSS restoration and the validity flags are applied after the field values are
                ' copied, so they reflect the folder's final XDoc state.
                RestoreFolderCSSFromXValues(oFolder, oFolder.XFolder)
                oFolder.IsValid = oFolder.XFolder.Valid
                oFolder.IsVerified = oFolder.XFolder.Verified
            End If
        Next

    End Sub

    Public Function HA_CreateTextFile(ByVal sTextFilename As String) As StreamWriter
        Dim re As StreamWriter = Nothing

        ' With high availability on, CreateText is retried until it succeeds. The elapsed-time
        ' check runs only after a failure. For example, with MaxRetrySeconds of 30 and 500 ms
        ' between tries, there are about 60 attempts, and the first failure after more than 30
        ' seconds rethrows that attempt's exception.
        If SupportHighAvailability Then

            Dim iTimeout As Integer = ACBatchSetup.ACConfig.MaxRetrySeconds
            Dim bOK As Boolean = False
            Dim startTime As Date = Now
            While Not bOK
                Try
                    re = File.CreateText(sTextFilename)
                    bOK = True

                Catch ex As Exception
                    If Now.Subtract(startTime).TotalSeconds > iTimeout Then
                        Throw
                    End If

                End Try
                ' The sleep is skipped after a success, so a first attempt that works returns at
                ' once.
                If Not bOK Then Sleep(ACBatchSetup.ACConfig.MilliSecondsBetweenTries)
            End While

        Else
            ' Without high availability there is a single attempt, and any exception goes straight
            ' to the caller.
            re = File.CreateText(sTextFilename)
        End If

        Return re
    End Function

    ''' <summary>
    ''' This releases the COM reference to the root XFolder and clears the field, so a second call
    ''' does nothing.
    ''' </summary>
    Public Sub FreeXRootFolder()
        If Not m_oXRootFolder Is Nothing Then
            Marshal.ReleaseComObject(m_oXRootFolder)
            m_oXRootFolder = Nothing
        End If
    End Sub


End Class
