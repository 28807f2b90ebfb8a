' Loads, saves, copies and checks project files for the main window, and keeps a list of the ten
' most recent projects. LoadProject drives the load: it locks the file, decides read-only state,
' binds every editor control to m_Project and then records the file as most recent. Saving goes
' through OnSaveProject or OnSaveProjectAs, then SaveProject, which commits the edits held in the
' controls before calling m_Project.Save. The recent-project array m_RecentProjects is shared by
' all the recent-list methods and must stay packed toward slot 0.
Imports Galtarix.Cascade.Project

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow
    Implements Galtarix.ProjectExtension.IApplication
    Implements IDisable


    ' Array enthaelt Liste der letzten projekte



   Private Sub LoadProject(ByVal Filename As String, Optional ByVal bReadOnly As Boolean = False, Optional ByVal bUpdateApplicationMode As Boolean = True)
      Dim sLLFilename As String
      Dim bReadOnlyLocal As Boolean
      Dim bReloadWithSkipMode As Boolean

      bReadOnlyLocal = False
      bReloadWithSkipMode = False

      ' Lets pending paint messages run so the form redraws before the long load begins and the
      ' wait cursor shows.
      System.Windows.Forms.Application.DoEvents()
      Me.Cursor = Cursors.WaitCursor

      ' Stays True for the whole load and is cleared on both exit paths. m_bErrorInProjectLoad
      ' stays True after a load that skipped errors, so SaveProject can warn before saving.
      m_bOnLoadProject = True
      m_bErrorInProjectLoad = False

' Jump target for the one retry after a failed load. ClearProject runs again on each pass, so no
' partly loaded state survives into the retry.
_LoadProject:
		ClearProject()
      DisplayStatusMessage(FrmMainResources.frmMain_lng.STATUS_LoadingProject)

      If Not bReadOnly Then
         ' If the lock cannot be taken, the project still opens, but as read-only. The menus and
         ' cursor are reset here because TryLock has already failed.
         If TryLock(Filename) = False Then
            DisplayStatusMessage("")
            DisableProjMenuItems()
            Me.Cursor = Cursors.Default
            bReadOnlyLocal = True
         End If
      Else
         bReadOnlyLocal = True
      End If

      Dim fi As New System.IO.FileInfo(Filename)
      ' A read-only file attribute also forces read-only mode, even when the lock was taken.
      If (fi.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
         bReadOnlyLocal = True
		End If

		ProjectFilename = Filename

      Try

         ' On the first pass load errors are fatal. On the retry pass SkipLoadErrors lets the load
         ' continue, and the project is marked as loaded with errors.
         If bReloadWithSkipMode = False Then
            m_Project.SkipLoadErrors = False
         Else
            m_Project.SkipLoadErrors = True
            m_bErrorInProjectLoad = True
         End If

         Try
            m_Project.Load(Filename)
         Catch ex As System.Exception
            ' The user is asked only on the first failure, and only when a password prompt was not
            ' cancelled. Answering Yes sets skip mode and restarts at _LoadProject. Any other case
            ' rethrows to the outer Catch.
            If bReloadWithSkipMode = False And m_bReadPasswordCanceled = False Then
               Dim sError As String = String.Format(FrmMainResources.frmMain_lng.WARNING_LoadProjectError1, Filename)
               sError &= vbNewLine & ex.Message
               If MsgBox(sError, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, m_IOEM.MsgBoxTitle) = MsgBoxResult.Yes Then
                  bReloadWithSkipMode = True
               Else
                  Throw
               End If

               m_bErrorInProjectLoad = True

               GoTo _LoadProject
            Else
               ' The retry itself failed, so skip mode is cleared before the exception goes to the
               ' outer Catch.
               bReloadWithSkipMode = False
               Throw
            End If
         End Try

         m_Project.LoadAllLocalizations()
         ' Localizations must be loaded before the design language can become the active language.
         m_Project.ActiveLanguage = m_Project.DesignLanguage

         'Load the CTL region and Shells after the localizations have already been loaded
         Dim sOldActiveCTL As String = m_Project.ActiveLanguage
         ' Setting the application UI language can change ActiveLanguage, so the value saved just
         ' before is restored afterwards.
         m_Project.SetApplicationUILanguage(Galtarix.Shared.Culture.GetActiveLanguage("SOFTWARE\Galtarix\Transformation\4.0"))
         m_Project.ActiveLanguage = sOldActiveCTL

         m_Project.ReadOnly = bReadOnlyLocal

         If bReadOnlyLocal Then
            m_Project.ReadOnly = True
            DisplayLockIcon2()
         Else
            ' When a write password exists but was not entered, the lock is released, so the file
            ' stays free for others while this session cannot write.
            If m_Project.HasWritePassword Then
               If m_Project.WritePasswordEntered = True Then
                  DisplayKeyIcon()
               Else
                  DisplayLockIcon()
                  ReleaseLock()
               End If
            Else
               DisplayNoIcon()
            End If
         End If

         If bReloadWithSkipMode Then
            MsgBox(FrmMainResources.frmMain_lng.WARNING_LoadProjectError2, MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
         End If

         ' A project with an unentered write password is forced to read-only, whatever the lock
         ' and attribute checks decided above.
         If m_Project.HasWritePassword And Not m_Project.WritePasswordEntered Then
            m_Project.ReadOnly = True
            MessageBox.Show(FrmMainResources.frmMain_lng.MESSAGE_PasswordNotEntered, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
         End If

			' The menu customization file is loaded only if it exists and is neither read-only nor
			' hidden. Otherwise m_DRMenuCustomization keeps its previous value.
			sLLFilename = Galtarix.Shared.MenuCustomization.CreateCustomXMLFilename(Filename, False)
			If System.IO.File.Exists(sLLFilename) Then
            Dim fii As New System.IO.FileInfo(sLLFilename)
            If (fii.Attributes And System.IO.FileAttributes.ReadOnly) <> System.IO.FileAttributes.ReadOnly Then
               If (fii.Attributes And System.IO.FileAttributes.Hidden) <> System.IO.FileAttributes.Hidden Then
                  m_DRMenuCustomization = New Galtarix.Shared.MenuCustomization
                  m_DRMenuCustomization.LoadXML(sLLFilename, m_Project, False, True)
               End If
            End If
			End If

      Catch ex As System.Exception
         ' Every load failure ends here. The UI is reset to the no-project state and the method
         ' returns before the path is saved or the recent list is updated.
         Me.Cursor = Cursors.Default
         MsgBox(ex.Message, MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
         DisableProjMenuItems()
         DisplayStatusMessage("")
         DisplayNoIcon()
         DisplayAppTitle("", False)
         m_bOnLoadProject = False

         Exit Sub
		End Try

      ' Only a successful load is stored as the last project path in the user settings.
      Galtarix.Shared.Registry.Instance.SaveUserSettings(Galtarix.Locator.modInfo.REG_ROOT, Galtarix.Locator.modInfo.REG_SEC_SETTINGS, "ProjectPath", Filename)

      InitTestValidationTools()

		Dim bUpdateFolderTree As Boolean = True

      CtlFileLists.Project = m_Project
      CtlFileLists.SetClass(Nothing)

      ' Versuche den letzten Testfolder zu latden
      If m_Project.LastTestFolder.Length > 0 Then
         ' DocType is set to ftAuto and then read back. An ftXFD result is checked as a file;
         ' anything else is checked as a directory. The folder is restored only if that path still
         ' exists.
         Dim TestFolder As clsTestFolder = clsTestFolder.FromString(m_Project.LastTestFolder)

         With TestFolder
            .DocType = clsTestFolder.eFileType.ftAuto
            If .DocType = clsTestFolder.eFileType.ftXFD Then
               If System.IO.File.Exists(.Path) Then
                  LoadTestFolder(TestFolder)
                  bUpdateFolderTree = False
               End If
            Else
               If System.IO.Directory.Exists(.Path) Then
                  LoadTestFolder(TestFolder)
                  bUpdateFolderTree = False
               End If
            End If
         End With
      End If

      ' If no saved test folder could be restored, the file list rebuilds its foldering itself.
      If bUpdateFolderTree Then
         CtlFileLists.CheckFoldering()
		End If


      If bUpdateApplicationMode Then
         UpdateApplicationModeFromProject()
      End If

      DisplayAppTitle(Filename, m_Project.ReadOnly)
      DisplayStatusMessage("")


      ' Class-based editors start on the root class and folder-based editors on the root folder.
      ' CtlInstructions starts with no class selected.
      CtlFieldDef.SetProject(m_Project)
      CtlFieldDef.SetClass(m_Project.RootClass)

      CtlFolderFieldDef.SetProject(m_Project)
      CtlFolderFieldDef.SetFolder(m_Project.RootFolder)

      CtlInstructions.SetProject(m_Project)
      CtlInstructions.SetClass(Nothing)


      CtlValidationRules.SetProject(m_Project)
      CtlValidationRules.SetClass(m_Project.RootClass)

      CtlDocumentReviewRules.SetEnableDisable(True)
      CtlDocumentReviewRules.SetProject(m_Project)
      CtlDocumentReviewRules.SetClass(m_Project.RootClass)

      CtlFolderValidationRules.SetProject(m_Project)
      CtlFolderValidationRules.SetFolder(m_Project.RootFolder)

      CtlDocReviewFolderRules.SetEnableDisable(True)
      CtlDocReviewFolderRules.SetProject(m_Project)
      CtlDocReviewFolderRules.SetFolder(m_Project.RootFolder, True)

      LoadAllViews()

      ' Views leeren
      If Not m_Project.ReadOnly Then
         ' Learnsets are cleaned only when the project can be written; with False they are saved
         ' only if cleaning changed something.
         CleanAllViews(False)
      End If

      UpdateFolderTree()
      UpdateClassTree()
      UpdateFolderingEnabled()

      ' The load flag is cleared before the menus are enabled, so the handlers that run next see a
      ' finished load.
      m_bOnLoadProject = False
      Me.Cursor = Cursors.Default

      EnableProjMenuItems()
      MakeInvoiceMenuItemsVisible(m_Project.IsInvoiceProject)

      PushRecentProject(Filename)
      UpdateRecentTestFolderMenu()
      CheckLoadWarnings()
	End Sub


	''' <summary>
	''' Builds the window caption. With no file it shows only the product and module names. Example:
	''' product P, module M, file "C:\X\Demo.fpr", read-only, design language "de-DE" gives "P - M -
	''' Demo.fpr (readonly caption) - " followed by that culture's display name.
	''' </summary>
	Private Sub DisplayAppTitle(ByVal sProjectFilename As String, ByVal bReadonly As Boolean)
		Dim sTitle As String
		If sProjectFilename.Length = 0 Then
			If Len(m_IOEM.ProductName) > 0 Then
				Text = m_IOEM.ProductName & " - " & m_IOEM.ModuleName
			Else
				Text = m_IOEM.ModuleName
			End If
		Else
			Dim sFName As String
			' InStrRev returns 0 when there is no backslash, so the whole string is used as the
			' file name.
			sFName = Mid(sProjectFilename, InStrRev(sProjectFilename, "\") + 1)
			sTitle = ""
			If Len(m_IOEM.ProductName) > 0 Then sTitle = m_IOEM.ProductName & " - "
			sTitle = sTitle & m_IOEM.ModuleName & " - " & sFName
			If bReadonly Then sTitle &= " (" & FrmMainResources.frmMain_lng.CAPTION_Readonly & ")"

			If Not String.IsNullOrEmpty(m_Project.DesignLanguage) Then
				sTitle &= " - " & System.Globalization.CultureInfo.GetCultureInfo(m_Project.DesignLanguage).DisplayName
			End If

			Text = sTitle
		End If
	End Sub

	''' <summary>
	''' Moves Filename to slot 0 and shifts the entries above it down by one. Example: list
	''' [A,B,C,...], open C (index 2), giving [C,A,B,...]. An unknown file starts the shift at index
	''' 9, so the oldest entry drops off.
	''' </summary>
	Private Sub PushRecentProject(ByVal Filename As String)
		Dim n As Integer
		Dim iIndex As Integer
		' find
		iIndex = 9
		For n = 0 To 9
			' The comparison ignores case. If the name appears more than once, the last matching
			' slot is the one moved.
			If LCase(m_RecentProjects(n)) = LCase(Filename) Then
				iIndex = n
			End If
		Next n

		' push
		For n = iIndex - 1 To 0 Step -1
			m_RecentProjects(n + 1) = m_RecentProjects(n)
		Next n
		m_RecentProjects(0) = Filename

		' Display Menu-Entry
		UpdateRecentProjectMenu()
	End Sub

	''' <summary>
	''' Reads up to ten names from the user settings. Only names whose files still exist are packed
	''' to the front, in stored order.
	''' </summary>
	Private Sub InitializeRecentProject()
		Dim i As Integer
		Dim Put As Integer
		Dim sFName As String

		' read from registry
		Put = 0
		For i = 0 To 9
			sFName = Galtarix.Shared.Registry.Instance.GetUserSettings(Galtarix.Locator.modInfo.REG_ROOT, Galtarix.Locator.modInfo.REG_SEC_SETTINGS, "RecentProject" & i, "")
			If Len(sFName) > 0 Then
				If System.IO.File.Exists(sFName) Then
					m_RecentProjects(Put) = sFName
					Put = Put + 1
				End If
			Else
				m_RecentProjects(Put) = ""
			End If
		Next

		'initialize numering
		For i = 0 To 8
			' "&1 " to "&9 " make the digits menu accelerators. Slot 9 uses "1&0 ", so 0 is its
			' accelerator.
			m_RecProjMenuPrefix(i) = "&" & (i + 1) & " "
		Next i
		m_RecProjMenuPrefix(9) = "1&0 "

		UpdateRecentProjectMenu()
	End Sub

	''' <summary>
	''' Syncs tools "RecentProj0" to "RecentProj9" and the explorer bar with the array. Empty slots
	''' are hidden.
	''' </summary>
	Private Sub UpdateRecentProjectMenu()
		Dim i As Integer
		Dim sFName As String
		Dim sKey As String

		For i = 0 To 9

			sFName = m_RecentProjects(i)
			sKey = "RecentProj" & i.ToString
			If Len(sFName) > 0 Then
				utmMain.Tools.Item(sKey).SharedProps.Visible = True
				utmMain.Tools.Item(sKey).SharedProps.Caption = m_RecProjMenuPrefix(i) & sFName
				CtlProjectExBar.SetRecentProject(i, sFName, True)
			Else
				utmMain.Tools.Item(sKey).SharedProps.Visible = False
				CtlProjectExBar.SetRecentProject(i, "", False)
			End If
		Next i

		' Relies on the list being packed: an empty slot 0 means the list is empty, so the submenu
		' and group are disabled.
		If Len(m_RecentProjects(0)) = 0 Then
			utmMain.Tools.Item("RecentProjects").SharedProps.Enabled = False
			CtlProjectExBar.SetRecentGroupVisible(False)
		Else
			utmMain.Tools.Item("RecentProjects").SharedProps.Enabled = True
			CtlProjectExBar.SetRecentGroupVisible(True)
		End If

	End Sub

	''' <summary>
	''' Writes each filled slot back to the user settings. For an empty slot the stored value is
	''' deleted, but only if one exists; the default "-1" marks a missing value. Any error during
	''' that delete is ignored.
	''' </summary>
	Private Sub SaveRecentProjects()
		Dim i As Integer
		Dim sFName As String
		Dim sOld As String

		' write to registry
		For i = 0 To 9
			sFName = m_RecentProjects(i)
			If Len(sFName) > 0 Then
				Galtarix.Shared.Registry.Instance.SaveUserSettings(Galtarix.Locator.modInfo.REG_ROOT, Galtarix.Locator.modInfo.REG_SEC_SETTINGS, "RecentProject" & i, sFName)
			Else
				Try
					sOld = Galtarix.Shared.Registry.Instance.GetUserSettings(Galtarix.Locator.modInfo.REG_ROOT, Galtarix.Locator.modInfo.REG_SEC_SETTINGS, "RecentProject" & i, "-1")
					If Not sOld = "" And Not sOld = "-1" Then
						Galtarix.Shared.Registry.Instance.DeleteUserSettings(Galtarix.Locator.modInfo.REG_ROOT, Galtarix.Locator.modInfo.REG_SEC_SETTINGS, "RecentProject" & i)
					End If
				Catch ex As System.Exception

				End Try

			End If
		Next
	End Sub

	''' <summary>
	''' If the user cancels saving the current project, nothing is opened.
	''' </summary>
	Private Sub OnRecentProj(ByVal FileIndex As Integer)
		Dim i As Integer

		If (AskForSavingProject() = System.Windows.Forms.DialogResult.Cancel) Then
			Exit Sub
		End If

		Try
			LoadProject(m_RecentProjects(FileIndex))
		Catch ex As System.Exception
			' A project that fails to load is removed from the list: later entries move up one
			' slot and slot 9 is cleared, which keeps the list packed.
			For i = FileIndex To 8
				m_RecentProjects(i) = m_RecentProjects(i + 1)
			Next i
			m_RecentProjects(9) = ""
			UpdateRecentProjectMenu()
			Me.Cursor = Cursors.Default
			Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "", False)
		End Try
	End Sub


	Public Sub OnValidateLicense()

      Dim frm As New dlgValidateLicence
      frm.Start(m_Project)

	End Sub

	''' <summary>
	''' ValidateDefinition runs first, so that GetWarningCount reflects the current definition. Zero
	''' warnings shows an OK message; otherwise the warnings dialog opens.
	''' </summary>
	Public Sub OnValidateProject()
		Dim Txt As String = ""
		If m_Project Is Nothing Then
			Exit Sub
		End If

		m_Project.ValidateDefinition(Txt)

		If m_Project.GetWarningCount() = 0 Then
			MsgBox(FrmMainResources.frmMain_lng.MESSAGE_ProjektOk, MsgBoxStyle.Information, m_IOEM.MsgBoxTitle)
		Else
         Dim Frm As New frmWarnings
         Frm.Start(m_Project, Me)
         Frm.Dispose()
		End If
	End Sub


	Public Sub OnSaveProjectAs()
		Dim FNamePart As String
		Dim savedialog As dlgSaveAs
      Dim optResult As Windows.Forms.DialogResult
      Dim Filename As String
      Dim bIsInvoiceProject As Boolean

      If m_Project Is Nothing Then
         Exit Sub
      End If

      ' A project protected by a write password that was not entered cannot be copied.
      If m_Project.HasWritePassword AndAlso Not m_Project.WritePasswordEntered Then
         MsgBox(FrmMainResources.frmMain_lng.WARNING_WriteProtected, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
         Exit Sub
      End If

      If Not CheckVersion() Then
         Exit Sub
      End If

      Dim fi As System.IO.FileInfo = New IO.FileInfo(m_Project.FileName)
      ' Drops the last four characters, the extension: "Demo.fpr" becomes "Demo", the suggested
      ' new name. The suggested location is the parent of the project's folder.
      Dim sName As String = Strings.Left(fi.Name, fi.Name.Length - 4)
      FNamePart = ""
      Filename = ""

      savedialog = New dlgSaveAs

      ' Ask the user for a new Project Name
      optResult = savedialog.Start(m_Project, sName, fi.Directory.Parent.FullName, Filename, FNamePart, bIsInvoiceProject)

      savedialog.Dispose()

      If optResult <> Windows.Forms.DialogResult.OK Then
         Exit Sub
      End If

      ' Filename and FNamePart start empty and are read back after the dialog. An empty name stops
      ' the copy, even when the dialog returned OK.
      If Filename Is Nothing OrElse Filename.Length = 0 Then
         Exit Sub
      End If

      'Determine path to write the copies of the *.dat files to
      Dim sPath As String = FNamePart
      ' Target folder is FNamePart\Filename. Example: "D:\Projects" and "Copy" give
      ' "D:\Projects\Copy", and the project file becomes "D:\Projects\Copy\Copy.fpr".
      If Not sPath.EndsWith("\") Then
         sPath &= "\"
      End If
      sPath &= Filename

      System.IO.Directory.CreateDirectory(sPath)

      DisplayStatusMessage(FrmMainResources.frmMain_lng.STATUS_SavingProject)

      Dim i As Integer

      Dim Dict As CscDictionary
      ' Dictionary text files are copied flat into the new folder and made writable.
      For i = 0 To m_Project.Dictionaries.Count - 1
         Dict = m_Project.Dictionaries.Item(i)
         fi = New IO.FileInfo(Dict.TextFilename)
         Galtarix.Shared.FileFunctions.CopyFileAndMakeWriteable(Dict.TextFilename, sPath & "\" & fi.Name)
      Next

      Dim db As CscDatabase
      For i = 0 To m_Project.Databases.Count - 1
         ' Only XML databases carry a text file to copy, and only if that file exists.
         If m_Project.Databases.Item(i).DatabaseType = CscDatabaseType.cscDtXmlDatabase Then
            db = m_Project.Databases.Item(i)

            fi = New System.IO.FileInfo(db.TextFilename)
            If fi.Exists Then
               Galtarix.Shared.FileFunctions.CopyFileAndMakeWriteable(db.TextFilename, sPath & "\" & fi.Name)
            End If
         End If
      Next

      fi = New IO.FileInfo(m_Project.FileName)

      ' Each of these known subfolders is copied recursively, but only if it exists beside the
      ' current project file.
      If System.IO.Directory.Exists(fi.Directory.FullName & "\Learn") Then
         Galtarix.Shared.FileFunctions.CopyDirectory(fi.Directory.FullName & "\Learn", sPath & "\Learn")
      End If

      If System.IO.Directory.Exists(fi.Directory.FullName & "\Samples") Then
         Galtarix.Shared.FileFunctions.CopyDirectory(fi.Directory.FullName & "\Samples", sPath & "\Samples")
      End If

      If System.IO.Directory.Exists(fi.Directory.FullName & "\UEModels") Then
         Galtarix.Shared.FileFunctions.CopyDirectory(fi.Directory.FullName & "\UEModels", sPath & "\UEModels")
      End If

      If System.IO.Directory.Exists(fi.Directory.FullName & "\Data") Then
         Galtarix.Shared.FileFunctions.CopyDirectory(fi.Directory.FullName & "\Data", sPath & "\Data")
      End If

      If System.IO.Directory.Exists(fi.Directory.FullName & "\KnowledgeBase") Then
         Galtarix.Shared.FileFunctions.CopyDirectory(fi.Directory.FullName & "\KnowledgeBase", sPath & "\KnowledgeBase")
      End If

      If System.IO.Directory.Exists(fi.Directory.FullName & "\Training") Then
         Galtarix.Shared.FileFunctions.CopyDirectory(fi.Directory.FullName & "\Training", sPath & "\Training")
      End If

      If System.IO.Directory.Exists(fi.Directory.FullName & "\Benchmarks") Then
         Galtarix.Shared.FileFunctions.CopyDirectory(fi.Directory.FullName & "\Benchmarks", sPath & "\Benchmarks")
      End If

      ' Save all Views
      m_ProjOptions.ProjBasePath = sPath
      SaveAllViews()

      ' Initiate a save
      Dim sFile As String = sPath & "\" & Filename & ".fpr"
      SaveDRMenuCustomization(sFile)
      ' The lock moves from the old file to the new one before the save.
      ReleaseLock()
      TryLock(sFile)

      If bIsInvoiceProject Then
         m_Project.IsInvoiceProject = False
      End If

      ' Initiate a save
      m_Project.Save(sFile)
      ' Reloading the new file makes it the current project and refreshes the lock, caption,
      ' controls and recent list.
      LoadProject(sFile)

      DisplayStatusMessage("")
   End Sub


	Public Function OnSaveProject(ByVal bIsNewProject As Boolean, Optional ByVal sProjectFilename As String = "") As Boolean

		' A read-only project returns True after the warning, so callers carry on as if the save
		' had been handled.
		If m_Project.ReadOnly Then
			MsgBox(FrmMainResources.frmMain_lng.WARNING_WriteProtected, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
         Return True
		ElseIf Not bIsNewProject Then
         ' The version check runs only for existing projects. A new project has no older format to
         ' protect.
         If Not CheckVersion() Then
            Return False
         End If

		End If

		' File name fallback order: the argument, then the project's own file name, then
		' ProjBasePath\ProjName.fpr.
		If Len(sProjectFilename) = 0 Then
         sProjectFilename = m_Project.FileName
         If Len(sProjectFilename) = 0 Then
            sProjectFilename = m_ProjOptions.ProjBasePath & "\" & m_ProjOptions.ProjName & ".fpr"
         End If
		End If

		Me.Cursor = Cursors.WaitCursor
		If Not SaveProject(sProjectFilename) Then
			Me.Cursor = Cursors.Default
			Return False
		End If

		' Save all Views
		SaveAllViews()

		Me.Cursor = Cursors.Default

		Return True

	End Function

	''' <summary>
	''' FName is never changed here. An empty value asks for a name through the save dialog, and
	''' cancelling that dialog returns False.
	''' </summary>
	Private Function SaveProject(ByRef FName As String) As Boolean
		Dim Filename As String

		If Len(FName) = 0 Then
			Filename = AskForProjectName("")
			If Len(Filename) = 0 Then
				Return False
			End If
		Else
			Filename = FName
		End If

      ' A project that was loaded while skipping errors may be incomplete, so saving it needs
      ' explicit consent.
      If m_bErrorInProjectLoad Then
         If MsgBox(FrmMainResources.frmMain_lng.WARNING_SaveProjectWithError, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle) <> MsgBoxResult.Yes Then
            Return False
         End If
      End If

      ' Update Projectdefinitions
      CtlFieldDef.SaveChanges()
      CtlFolderFieldDef.SaveChanges()
		CtlValidationRules.SaveChanges()
      CtlDocumentReviewRules.SaveChanges()
      CtlFolderValidationRules.SaveChanges()
      CtlDocReviewFolderRules.SaveChanges()
		CtlFileLists.SaveChanges()

      DisplayStatusMessage(FrmMainResources.frmMain_lng.STATUS_SavingProject)

      ' Initiate a save
      If Len(m_Project.FileName) = 0 Then
         ' at first save setup the Lock immediatly
         TryLock(Filename)
      End If

		Try
			m_Project.Save(Filename)
			SaveDRMenuCustomization(Filename)
		Catch ex As System.Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
			Return False
		End Try

      If m_Project.WritePasswordEntered Then
         DisplayKeyIcon()
      End If

      ' These steps run only after a successful save. They clear the modified and load-error flags
      ' and make the file most recent.
      ProjectNotModified()
      m_bErrorInProjectLoad = False

      PushRecentProject(Filename)

      DisplayStatusMessage("")

      Return True
	End Function

   ''' <summary>
   ''' Asks before saving when the software version is newer than the project version. Example:
   ''' project 3.2 with software 3.5 asks, project 3.9 with software 4.0 asks, and equal versions do
   ''' not ask. Cancel returns False.
   ''' </summary>
   Private Function CheckVersion() As Boolean
      Dim CurrMajor As Long
      Dim CurrMinor As Long
      Dim SoftMajor As Long
      Dim SoftMinor As Long
      Dim Resp As DialogResult

      CurrMajor = m_Project.ProjectVersionMajor
      CurrMinor = m_Project.ProjectVersionMinor
      SoftMajor = m_Project.SoftwareVersionMajor
      SoftMinor = m_Project.SoftwareVersionMinor
      Resp = DialogResult.OK

      If SoftMajor > CurrMajor Or (SoftMajor = CurrMajor And SoftMinor > CurrMinor) Then
         Resp = MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_SaveNewerVersion, m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
      End If

      Return Resp = DialogResult.OK

   End Function

   ''' <summary>
   ''' Returns "" on Cancel. Otherwise it returns the chosen path, with "NewProj.fpr" offered when
   ''' DefName is empty.
   ''' </summary>
   Private Function AskForProjectName(ByRef DefName As String) As String

      With SaveFileDialog
         .Title = FrmMainResources.frmMain_lng.CAPTION_SaveProject
         .Filter = FrmMainResources.frmMain_lng.FILEFILTER_ProjectFilterString
         .FilterIndex = 1
         If Len(DefName) > 0 Then
            .FileName = DefName
         Else
            .FileName = "NewProj.fpr"
         End If
      End With

      If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
         Return ""
      Else
         Return SaveFileDialog.FileName
      End If
   End Function


   ''' <summary>
   ''' With no customization loaded, an existing customization file for this project is removed
   ''' together with its whole folder. Otherwise the customization is written to the path built with
   ''' the True flag.
   ''' </summary>
   Private Sub SaveDRMenuCustomization(ProjectFilename As String)
      If IsNothing(m_DRMenuCustomization) Then
         Dim sLLFilename As String
         sLLFilename = Galtarix.Shared.MenuCustomization.CreateCustomXMLFilename(ProjectFilename, False)

         If System.IO.File.Exists(sLLFilename) Then
            System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(sLLFilename), True)
         End If
      Else
         Dim sLLFilename As String
			sLLFilename = Galtarix.Shared.MenuCustomization.CreateCustomXMLFilename(ProjectFilename, True)
         m_DRMenuCustomization.SaveXML(sLLFilename)
      End If

   End Sub

   ''' <summary>
   ''' m_ViewOptions is read from index 1 to Count. Only learnsets in copy or reference mode are
   ''' checked.
   ''' </summary>
   Private Sub CleanAllViews(ByVal bMustSave As Boolean)
      Dim i As Integer
      Dim Options As clsViewOptions
      Dim Learnset As CscFileDocSet

      For i = 1 To m_ViewOptions.Count
         Options = m_ViewOptions.Item(i)
         If Not Options.Learnset Is Nothing Then
            If Options.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy Or Options.LearnsetManagement = clsViewOptions.eLSManagement.eLSMReference Then
               Try
                  ' A learnset without a root document is reported by view name and not saved.
                  If Options.Learnset.RootDoc Is Nothing Then
                     MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.Error_CheckingViews, Options.ViewName), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                  Else
                     ' The learnset is saved to ProjBasePath\ViewName.xml when
                     ' InternalCleanDocNode returns True or when bMustSave forces it. A failure is
                     ' shown and the loop moves on to the next view.
                     If InternalCleanDocNode(Options.Learnset.RootDoc) Or bMustSave Then
                        Learnset = Options.Learnset
                        Learnset.Save(m_ProjOptions.ProjBasePath & "\" & Options.ViewName & ".xml")
                     End If
                  End If
               Catch ex As System.Exception
                  MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
               End Try

            End If
         End If
      Next
   End Sub


End Class
