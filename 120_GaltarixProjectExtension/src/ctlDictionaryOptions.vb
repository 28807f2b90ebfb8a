' A user control that lists the project's dictionaries in a two-column grid showing each name and
' its import file, and marks import files it cannot find with a picture. It lets the user add,
' rename, remove, edit and reimport dictionaries. Initialize must run first: it stores the
' project, applies the read-only state and fills the grid. Each handler writes straight into
' m_Project.Dictionaries and then raises events so the host knows settings changed. Each grid row
' keeps its dictionary name in ItemDataString, which is the key used to find the entry again in
' the project's collection.
Option Explicit On
Imports System.Windows.Forms
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Public Class ctlDictionaryOptions
    Implements IProjectSettingsTabViewModel

#Region " Dims "
    ''' <summary>
    ''' Set only by Initialize; every handler and GetUniqueDBName dereference it, so they depend on
    ''' Initialize having run.
    ''' </summary>
    Private m_Project As Cascade.Project.CscProject
    ''' <summary>
    ''' True only while Initialize runs LocalizeControls and InitControlsFromProject.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Cached so UpdateButtonStates keeps Remove, Rename, Properties and Import disabled when
    ''' Initialize found the project read-only.
    ''' </summary>
    Private m_ProjectIsReadOnly As Boolean
#End Region

#Region " Events "
    ''' <summary>
    ''' SettingsChanged and SettingsChanged2 are raised as a pair after a successful rename, remove,
    ''' add or confirmed properties dialog; ProjectDependenciesModified is raised only by the Import
    ''' button.
    ''' </summary>
    Public Event SettingsChanged()
    Public Event SettingsChanged2()
    Public Event ProjectDependenciesModified()
#End Region

#Region " New and Initialize "
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Initialisierungen nach dem Aufruf InitializeComponent() hinzufügen
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or _
                ControlStyles.UserPaint, True)
        Me.BackColor = System.Drawing.Color.Transparent
    End Sub

    Public Sub Initialize(ByVal project As Cascade.Project.CscProject, ByVal ioem As Galtarix.OEM.IOEM_ProjectBuilder, ByVal projectType As TransConf.Repository.Interface.ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        m_ProjectIsReadOnly = project.ReadOnly
        ' A read-only project disables the list and all buttons. UpdateButtonStates never
        ' re-enables btnAdd, so it stays off for the lifetime of the control.
        If project.ReadOnly Then
            lblWriteProtection.Text = ctlDictionaryOptions_lng.WriteProtected
            Me.MpsDBList.Enabled = False
            Me.btnAdd.Enabled = False
            Me.btnImport.Enabled = False
            Me.btnProperties.Enabled = False
            Me.btnRemove.Enabled = False
            Me.btnRename.Enabled = False
        Else
            lblWriteProtection.Text = ""
        End If

        ' The project must be stored before InitControlsFromProject, which reads its Dictionaries.
        m_Project = project
        m_bDuringLoad = True
        LocalizeControls()
        InitControlsFromProject()
        m_bDuringLoad = False
    End Sub

#End Region

    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function

    ''' <summary>
    ''' Nothing to do here, since rename, add, remove and properties already write their changes
    ''' into m_Project as they happen.
    ''' </summary>
    Public Sub Save() Implements IProjectSettingsTabViewModel.Save

    End Sub

    Private Sub InitControlsFromProject()
        Dim i As Integer
        Dim oDBEntry As Cascade.Project.CscDictionary
        Dim iIndex As Integer

        ' Rebuilds the grid from scratch: column 0 holds the name (editable through
        ' ItemClickAgain) and column 1 holds the import file path.
        MpsDBList.Clear()
        MpsDBList.Columns = 2
        MpsDBList.OpenEnded = True
        MpsDBList.ColumnText(0) = ctlDictionaryOptions_lng.Dictionary_Name
        MpsDBList.ColumnText(1) = ctlDictionaryOptions_lng.Import_File
        MpsDBList.RowHeaderAppearance = Memphis.TreeGrid.RowHeaderAppearanceConstants.mcsHap2Normal
        With m_Project.Dictionaries
            For i = 0 To .Count - 1
                oDBEntry = .ItemByIndex(i)
                iIndex = MpsDBList.AddItem(oDBEntry.Name)
                MpsDBList.CellText(iIndex, 1) = oDBEntry.ImportFilename
                ' Holds the name as stored in the project. AfterEdit compares against it because
                ' the cell text is already being edited at that point.
                MpsDBList.ItemDataString(iIndex) = oDBEntry.Name
                Try
                    ' New Uri throws on a relative path such as data\names.txt. The Catch treats
                    ' that the same as a missing file and shows the not-found picture.
                    If Not modFiles.Exists(New Uri(oDBEntry.ImportFilename), oDBEntry.Credentials) Then
                        MpsDBList.CellPicture(iIndex, 1) = Me.picFileNotFound.Image
                    End If
                Catch
                    MpsDBList.CellPicture(iIndex, 1) = Me.picFileNotFound.Image
                End Try
            Next
        End With
        UpdateButtonStates()
    End Sub

    Private Sub UpdateButtonStates()
        ' Buttons that act on a row are enabled only when the project is writable and the grid has
        ' at least one row.
        If Not m_ProjectIsReadOnly And MpsDBList.ListCount > 0 Then
            btnRemove.Enabled = True
            btnRename.Enabled = True
            btnProperties.Enabled = True
            btnImport.Enabled = True
        Else
            btnRemove.Enabled = False
            btnRename.Enabled = False
            btnProperties.Enabled = False
            btnImport.Enabled = False
        End If
        ' Reselects the first row when nothing is selected, for example after the selected row was
        ' removed, so a dictionary stays selected while the list is non-empty.
        If MpsDBList.ListCount > 0 AndAlso MpsDBList.SelCount = 0 Then
            MpsDBList.Selected(0) = True
        End If
    End Sub

    Private Sub LocalizeControls()

    End Sub

#Region " UI Event Handlers "

    Private Sub MpsDBList_AfterEdit(ByVal sender As Object, ByVal e As Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles MpsDBList.AfterEdit
        Dim sOldValue As String
        Dim sNewValue As String

        ' The old name comes from ItemDataString, not the cell, so it still matches the key in
        ' m_Project.Dictionaries.
        sOldValue = MpsDBList.ItemDataString(e.index)
        sNewValue = e.newString
        ' An unchanged name ends the edit without cancelling it and without raising events.
        If sOldValue = sNewValue Then Return
        If Not Galtarix.Transformation.Shared.IO.NameChecker.IsValidFilename(sNewValue) Then
            MsgBox(ctlDictionaryOptions_lng.This_is_not_a_valid_name, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
            e.cancel = True
            Return
        End If
        ' Blanks are rejected on top of the filename check, as btnAdd_Click does for new names.
        If InStr(sNewValue, " ") > 0 Then
            MsgBox(ctlDictionaryOptions_lng.blanks, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
            e.cancel = True
            Return
        End If
        Try
            ' Cancelling the edit puts the grid cell back to the old text, so grid and project
            ' stay in step on duplicate names or when Rename throws.
            If m_Project.Dictionaries.ItemExists(sNewValue) Then
                e.cancel = True
                MsgBox(String.Format(ctlDictionaryOptions_lng.DictExists, sOldValue), , modMain.MsgBoxTitle)
            Else
                m_Project.Dictionaries.Rename(sOldValue, sNewValue)
                ' The row key is updated only after the project rename succeeds, so later lookups
                ' by name still find the entry.
                MpsDBList.ItemDataString(e.index) = sNewValue
                RaiseEvent SettingsChanged()
                RaiseEvent SettingsChanged2()
            End If
        Catch ex As Exception
            e.cancel = True
            MsgBox(ex.Message, , modMain.MsgBoxTitle)
        End Try
    End Sub

    Private Sub MpsDBList_ItemClickAgain(ByVal sender As Object, ByVal e As Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles MpsDBList.ItemClickAgain
        ' Only the name column starts an in-place edit; the import file changes through the
        ' properties dialog.
        If e.index >= 0 And e.colNum = 0 Then
            MpsDBList.StartEdit(e.index, e.colNum)
        End If
    End Sub

    Private Sub MpsDBList_ItemDblClick(ByVal sender As Object, ByVal e As Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles MpsDBList.ItemDblClick
        DoProperties()
    End Sub

    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If MpsDBList.ListIndex >= 0 Then
            Try
                ' Any failure to start the edit is swallowed, so the button just does nothing.
                MpsDBList.StartEdit(MpsDBList.ListIndex, 0)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim sName As String

        If MpsDBList.ListIndex >= 0 Then
            sName = MpsDBList.ItemDataString(MpsDBList.ListIndex)
            If MsgBox(String.Format(ctlDictionaryOptions_lng.DelDictionary, sName), MsgBoxStyle.YesNo, modMain.MsgBoxTitle) = MsgBoxResult.Yes Then
                ' The entry leaves the project first, then the grid row at the same index is
                ' removed, and UpdateButtonStates disables buttons if the list is now empty.
                m_Project.Dictionaries.RemoveByName(sName)
                MpsDBList.RemoveItem(MpsDBList.ListIndex)
                UpdateButtonStates()
                RaiseEvent SettingsChanged()
                RaiseEvent SettingsChanged2()
            End If
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim oDBEntry As Cascade.Project.CscDictionary = New Cascade.Project.CscDictionaryClass
        Dim iIndex As Integer
        Dim oDlg As dlgDictionarySettings
        Dim sName As String
        Dim bOK As Boolean

        ' The suggested default is already unique, using the same numbering as GetUniqueDBName.
        sName = Galtarix.Shared.InputDialog.InputBox(ctlDictionaryOptions_lng.Enter_Dict_Name, modMain.MsgBoxTitle, _
                GetUniqueDBName(ctlDictionaryOptions_lng.DefaultDictName))
        If sName Is Nothing OrElse sName.Length = 0 Then Exit Sub
        If Not Galtarix.Transformation.Shared.IO.NameChecker.IsValidFilename(sName) Then
            MsgBox(ctlDictionaryOptions_lng.This_is_not_a_valid_name, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
            Exit Sub
        End If
        If InStr(sName, " ") > 0 Then
            MsgBox(ctlDictionaryOptions_lng.blanks, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
            Exit Sub
        End If
        ' GetUniqueDBName returns its input unchanged only when no dictionary has that name, so
        ' any difference means the name is taken.
        If GetUniqueDBName(sName) <> sName Then
            MsgBox(String.Format(ctlDictionaryOptions_lng.The_name_is_invalid, sName), , modMain.MsgBoxTitle)
            Exit Sub
        End If

        oDlg = New dlgDictionarySettings
        ' The dialog fills the new entry before it gets its name. On cancel the entry is dropped
        ' and the project is left untouched.
        bOK = oDlg.ShowNewDictionary(Me, oDBEntry)
        oDlg.Dispose()
        If Not bOK Then Exit Sub

        oDBEntry.Name = sName
        m_Project.Dictionaries.Add(oDBEntry)
        iIndex = MpsDBList.AddItem(sName)
        MpsDBList.CellText(iIndex, 1) = oDBEntry.ImportFilename
        MpsDBList.ItemDataString(iIndex) = sName
        UpdateButtonStates()
        RaiseEvent SettingsChanged()
        RaiseEvent SettingsChanged2()
        ' A newly added dictionary is imported right after it joins the project and the grid.
        InternalImport(oDBEntry)
    End Sub

    Private Sub btnProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProperties.Click
        DoProperties()
    End Sub

    Private Sub DoProperties()
        Dim sName As String
        Dim oDBEntry As Cascade.Project.CscDictionary
        Dim dlg As dlgDictionarySettings
        Dim bOK As Boolean

        If MpsDBList.ListIndex >= 0 Then
            sName = MpsDBList.ItemDataString(MpsDBList.ListIndex)
            oDBEntry = m_Project.Dictionaries.ItemByName(sName)

            dlg = New dlgDictionarySettings
            ' The dialog edits oDBEntry in place. The file cell and its picture are refreshed
            ' whether or not it returns OK, and the picture is cleared when the file now exists.
            bOK = dlg.ShowDictionarySettings(Me, oDBEntry)
            dlg.Dispose()

            MpsDBList.CellText(MpsDBList.ListIndex, 1) = oDBEntry.ImportFilename
            Try
                If modFiles.Exists(New Uri(oDBEntry.ImportFilename), oDBEntry.Credentials) Then
                    MpsDBList.CellPicture(MpsDBList.ListIndex, 1) = Nothing
                Else
                    MpsDBList.CellPicture(MpsDBList.ListIndex, 1) = Me.picFileNotFound.Image
                End If
            Catch ex As Exception
                MpsDBList.CellPicture(MpsDBList.ListIndex, 1) = Me.picFileNotFound.Image
            End Try

            ' Events and a reimport follow only when the dialog was confirmed.
            If bOK Then
                RaiseEvent SettingsChanged()
                RaiseEvent SettingsChanged2()
                InternalImport(oDBEntry)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the import dialog for one dictionary and reports errors through the error dialog
    ''' instead of throwing. The cursor is reset in case the import left a wait cursor, and the
    ''' dialog is disposed on both paths.
    ''' </summary>
    Private Sub InternalImport(ByVal oDictionary As Cascade.Project.CscDictionary)
        Dim dlg As dlgImportDatabase = Nothing
        Try
            dlg = New dlgImportDatabase
            dlg.StartDictionaryImport(Me, oDictionary)
            dlg.Dispose()
            dlg = Nothing
        Catch err As Exception
            Cursor = Cursors.Default
            If Not dlg Is Nothing Then
                dlg.Dispose()
                dlg = Nothing
            End If
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(err, "", "")
        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim sName As String
        Dim oDB As Cascade.Project.CscDictionary

        Try
            If MpsDBList.ListIndex < 0 Then Exit Sub
            sName = MpsDBList.ItemDataString(MpsDBList.ListIndex)

            ' The prompt offers Yes, No and Cancel; only Yes goes on to import.
            If MsgBox(String.Format(ctlDictionaryOptions_lng.DictImport, sName), MsgBoxStyle.YesNoCancel, modMain.MsgBoxTitle) <> MsgBoxResult.Yes Then Exit Sub
            oDB = m_Project.Dictionaries.ItemByName(sName)
            InternalImport(oDB)

            ' InternalImport handles its own errors, so this event is raised once it returns,
            ' whether or not the import succeeded.
            RaiseEvent ProjectDependenciesModified()
        Catch err As Exception
            Cursor = Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(err, "", "")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns DBName itself if it is free; otherwise it appends 1, 2, … until it finds a free
    ''' name. For example, with Dict and Dict1 taken, it tries Dict1 and then Dict2, and returns
    ''' Dict2.
    ''' </summary>
    Private Function GetUniqueDBName(ByVal DBName As String) As String
        If Not m_Project.Dictionaries.ItemExists(DBName) Then Return DBName
        Dim i As Integer = 1, bExists As Boolean = False, sName As String
        Do
            sName = DBName & i.ToString
            i = i + 1
            bExists = m_Project.Dictionaries.ItemExists(sName)
        Loop While bExists
        Return sName
    End Function

    Private Sub MpsDBList_CaretChange(ByVal sender As System.Object, ByVal e As Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles MpsDBList.CaretChange

    End Sub

End Class
