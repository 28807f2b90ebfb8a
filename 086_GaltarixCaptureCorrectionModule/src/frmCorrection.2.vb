' Handles the correction form's toolbar commands and stores its user, batch, window and
' toolbar-layout settings. Each tool click is routed by its key, either to the embedded correction
' control or to the batch module. After the command runs, the batch commands are refreshed.
' LoadUserSettings creates the settings objects, applies them, loads any saved toolbar layout and
' restores the window geometry from the registry. SaveUserSettings writes them back in the same
' groups. A reset requested during the session takes effect only at that save: stored values are
' deleted instead of written. The toolbar-change flags decide whether the XML layout file is
' rewritten.
Option Explicit On

Imports System.Data
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Galtarix.Cascade.Project
Imports Galtarix.Correction
Imports Galtarix.ProjectExtension
Imports System.IO
Imports System.Drawing
Imports Galtarix.Capture.Mailroom.Common.Extensions
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry

Partial Public Class frmCorrection
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Exposed read-only through the Project property so other forms can reach the loaded project.
	''' </summary>
	Private WithEvents m_oProject As CscProject
	Private WithEvents m_Script As frmScript

#Region "Public Construction and Destruction"

#Region "Public properties"

	''[TFS268901] - To allow access to the Project from outside forms
	Public ReadOnly Property Project As CscProject
		Get
			'return the internal project object
			Return m_oProject
		End Get
	End Property
	''[TFS268901] - end

	Public ReadOnly Property BatchSettings As BatchSettings
		Get
			' Stays Nothing until LoadUserSettings creates the settings object.
			Return _batchSettings
		End Get
	End Property

	' if set to true when closing the batch, the correction module also terminates regardless of
	' the settings of the selector symbol
	''' <summary>
	''' Checked only by the CloseBatch command.
	''' </summary>
	Public Property TerminateOnCloseBatch As Boolean
		Get
			' When True, the CloseBatch command closes the whole form instead of ending correction
			' and closing the batch.
			Return m_bTerminateOnCloseBatch
		End Get
		Set(ByVal Value As Boolean)
			m_bTerminateOnCloseBatch = Value
		End Set
	End Property
#End Region


#End Region

#Region "Public Methods"

#End Region

#Region "Private and Protected Methods"

#Region "Syskit event handler"

	'Don't delete this used by Syskit in the future...
	Private Sub Colorize()


	End Sub
#End Region

#Region "Command Handlers"

	''' <summary>
	''' Marks the layout as changed so SaveToolbarSettings writes it back to XML on save.
	''' </summary>
	Private Sub utmCor_ToolbarModified(ByVal sender As Object, ByVal e As ToolbarModifiedEventArgs) Handles utmCor.ToolbarModified
		m_bToolbarChanged = True

	End Sub

	''' <summary>
	''' The m_bIgnoreToolClicks guard returns before any logging or counting, so no click is
	''' recorded while it is set.
	''' </summary>
	Private Sub utmVal_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmCor.ToolClick
		' Used to avoid recursive calls of this toolclick function caused by reloading the default toolbar
		If m_bIgnoreToolClicks Then Exit Sub

		BatchLogging.Log(LogLevels.Trace, "frmCorrection.utmVal_ToolClick", String.Format("Tool bar clicked option: {0}", e.Tool.Key))

		' Editing and navigation tools count as one keystroke on the current field, added before
		' the command itself runs. No count is made when no field is current.
		Select Case e.Tool.Key
			Case "Cut", "Paste", "Delete", "Copy", "ShowFullImage", "Insert last value", "Insert OCR Value", "ClearCurrentField",
																			"Force Current Field", "Switch toFullKey", "First", "Last", "PreviousField", "NextField", "NextInvalidField"
				If Not CtlCorrection1.Current Is Nothing Then CtlCorrection1.Current.KeyStrokes += 1
		End Select

		Select Case e.Tool.Key
			Case "OpenBatch" : modBatch.OpenBatch()
			' Both statements after Then run when the flag is False: correction ends, then the
			' batch closes. When the flag is True, only Close runs.
			Case "CloseBatch" : If Not (m_bTerminateOnCloseBatch) Then CtlCorrection1.End() : modBatch.CloseBatch(True) Else Close()
			' Correction is ended before the batch is suspended, matching the CloseBatch order.
			Case "SuspendBatch" : CtlCorrection1.End() : modBatch.SuspendBatch(False)
			Case "Exit" : Close()

			Case "Cut" : CtlCorrection1.Cut()
			Case "Paste" : CtlCorrection1.Paste()
			Case "Delete" : CtlCorrection1.Delete()
			Case "Copy" : CtlCorrection1.Copy()

			Case "About" : Main._oem.ShowAbout(Me)
			Case "Contents" : Main._oem.ShowHelp(4000)
			Case "FirstPageTopLeft" : CtlCorrection1.FullPageZoomTo(ctlCorrection.eQuadrant.TopLeft)
			Case "FirstPageTopRight" : CtlCorrection1.FullPageZoomTo(ctlCorrection.eQuadrant.TopRight)
			Case "FirstPageBottomLeft" : CtlCorrection1.FullPageZoomTo(ctlCorrection.eQuadrant.BottomLeft)
			Case "FirstPageBottomRight" : CtlCorrection1.FullPageZoomTo(ctlCorrection.eQuadrant.BottomRight)

			' Full-image mode is switched only when a field is current. Leaving it also puts focus
			' back on the field. The view commands are refreshed even if nothing was switched.
			Case "ShowFullImage"
				If CtlCorrection1.IsInFullImageMode Then
					If CtlCorrection1.Current Is Nothing = False Then
						CtlCorrection1.HideFullImage()
						CtlCorrection1.SetFocusToField()
					End If
				Else
					If CtlCorrection1.Current Is Nothing = False Then CtlCorrection1.ShowFullImage()
				End If
				internalUpdateViewCommands()

			Case "Insert last value" : CtlCorrection1.PerformAutoDupe()
			Case "Insert OCR Value" : CtlCorrection1.AcceptOCRData()

			'---------- Bug 1653
			Case "First" : CtlCorrection1.NavigateFirst()
			Case "Last" : CtlCorrection1.NavigateLast()
			Case "PreviousField" : CtlCorrection1.NavigatePrevious()
			Case "NextField" : CtlCorrection1.NavigateNext()
			Case "NextInvalidField" : CtlCorrection1.NavigateFirstUnconfident()


			' Clears the field by assigning an empty string to the control's text property.
			Case "ClearCurrentField" : CtlCorrection1.CurrentFieldText = ""
			Case "Force Current Field" : CtlCorrection1.Force()

			Case "ZoomIn" : CtlCorrection1.FullImageZoomIn()
			Case "ZoomOut" : CtlCorrection1.FullImageZoomOut()
			Case "BestFit" : CtlCorrection1.FullImageZoomFit(MpsZoomMode.MPS_ZOOM_FIT_VIEW)

			Case "Switch toFullKey"
				'If the focus is on the Dupe or Force sections,
				'switch the focus to the main window.
				If Not Me.Focused Then Me.Focus()
				' now switch the focus within
				CtlCorrection1.SetFullKey()

			Case "Settings" : OnShowSettings()
			Case "SelectLanguage" : ShowLanguageDialog()

			' Only asks for confirmation and sets flags. Registry values are actually removed when
			' SaveUserSettings runs.
			Case "Reset Floating Windows" : ResetUserSettings()
			Case "ResetShortcuts" : ResetToolbarSettings()
		End Select

		' perform visibility settings, according to tool click

		internalUpdateBatchCommands(True)

	End Sub

	Private Sub utmVal_BeforeToolDropdown(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs) Handles utmCor.BeforeToolDropdown

		Select Case e.Tool.Key
			Case "Batch"
			Case "Folder"
			Case "Document"
			Case "Page"
			Case "CorrectionMode"
			Case "Field"
			Case "View"
			Case "Edit"
			Case "Options"
			Case "Help"
		End Select
	End Sub

	''' <summary>
	''' Closing the customize dialog is treated as a layout change whether or not anything was
	''' edited.
	''' </summary>
	Private Sub utmVal_AfterCustomizeDialogClosed(sender As Object, e As EventArgs) Handles utmCor.AfterCustomizeDialogClosed
		m_bToolbarChanged = True

	End Sub

#End Region

#Region "Init and close routines"

	''' <summary>
	''' Saves in the order: settings objects, then window geometry, then toolbar XML. It needs
	''' LoadUserSettings to have created _userSettings and _batchSettings first, or the first two
	''' calls have no object.
	''' </summary>
	Private Sub SaveUserSettings()

		ApplicationLogger.LogDebug("frmCorrection", "SaveUserSettings", "Save the Correction user settings to the registry", MethodStartEnd.None)

		_userSettings.Save()
		_batchSettings.Save()

		ApplicationLogger.LogDebug("frmCorrection", "SaveUserSettings", "Save the user application settings to registry", MethodStartEnd.None)

		InternalSaveUserSettings()

		ApplicationLogger.LogDebug("frmCorrection", "SaveUserSettings", "Save the toolbar settings to XML", MethodStartEnd.None)

		SaveToolbarSettings()

	End Sub

	''' <summary>
	''' Order matters: the settings objects must exist before ApplyUserSettings uses them.
	''' Navigation shortcuts are assigned before LoadToolbarSettings, so a saved XML layout is
	''' loaded on top of them. Window geometry is restored last, after the GUI is initialised.
	''' </summary>
	Friend Sub LoadUserSettings()

		ApplicationLogger.LogDebug("frmCorrection", "LoadUserSettings", "Loads all user settings", MethodStartEnd.Start)

		CtlCorrection1.MustSaveExternally = True

		_batchSettings = New BatchSettings("SOFTWARE\Galtarix\Transformation\4.0")
		_userSettings = New UserSettings("SOFTWARE\Galtarix\Transformation\4.0")

		' Key flags are combined with Or and cast to Shortcut. For example, Ctrl+PageUp goes to
		' the first field and PageDown to the next field.
		utmCor.Tools("First").SharedProps.Shortcut = CType(Keys.Control Or Keys.PageUp, Shortcut)
		utmCor.Tools("Last").SharedProps.Shortcut = CType(Keys.Control Or Keys.PageDown, Shortcut)
		utmCor.Tools("PreviousField").SharedProps.Shortcut = CType(Keys.PageUp, Shortcut)
		utmCor.Tools("NextField").SharedProps.Shortcut = CType(Keys.PageDown, Shortcut)
		utmCor.Tools("Force Current Field").SharedProps.Shortcut = CType(Keys.Control Or Keys.Enter, Shortcut)

		ApplyUserSettings()
		LoadToolbarSettings()

		Localize()

		InitGUI(False, My.Resources.frmCorrection_lng.TreeInfo_Loading, False) ' use the default toolbar and reset the status buttons
		LoadBackgroundImage()
		GetUserSettings()

		BatchLogging.Log(LogLevels.Trace, "frmCorrection.LoadUserSettings", "Logged in user " + Environment.UserName)

		ApplicationLogger.LogDebug("frmCorrection", "LoadUserSettings", "Loads all user settings", MethodStartEnd.Finish)

	End Sub

	''' <summary>
	''' With the reset flag set, the five geometry values are deleted, so GetUserSettings falls back
	''' to its defaults on the next start. Otherwise nothing is written while minimized, so a
	''' minimized state or position is never stored.
	''' </summary>
	Private Sub InternalSaveUserSettings()
		If _resetUserSettings Then
			RegistryAccessor.Instance.DeleteValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "XPos")
			RegistryAccessor.Instance.DeleteValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "YPos")
			RegistryAccessor.Instance.DeleteValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "Height")
			RegistryAccessor.Instance.DeleteValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "Width")
			RegistryAccessor.Instance.DeleteValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "WindowState")
		Else
			If WindowState <> FormWindowState.Minimized Then
				RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "XPos", CStr(Location.X))
				RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "YPos", CStr(Location.Y))
				RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "Height", CStr(Size.Height))
				RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "Width", CStr(Size.Width))
				' The state is stored as its integer value, e.g. a maximized form stores "2".
				RegistryAccessor.Instance.SetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "WindowState", CStr(CInt(WindowState)))
			End If
		End If
	End Sub

	''' <summary>
	''' Missing values come back as "-1" (or "0" for the state), which fails the &gt; 0 checks and
	''' leaves the designer location and size untouched. CInt throws if a stored value is not
	''' numeric.
	''' </summary>
	Private Sub GetUserSettings()
		Dim oSize As New System.Drawing.Size
		Dim oLoc As New System.Drawing.Point
		Dim l As Integer
		Dim t As Integer
		Dim iWidth As Integer
		Dim iHeight As Integer
		Dim oState As FormWindowState


		l = CInt(RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "XPos", "-1"))
		t = CInt(RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "YPos", "-1"))
		iHeight = CInt(RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "Height", "-1"))
		iWidth = CInt(RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "Width", "-1"))

		' Both coordinates must be positive. A saved position of X=0, Y=120 is ignored and the
		' form keeps its current location.
		If (l > 0 And t > 0) Then
			oLoc.X = l
			oLoc.Y = t
			Me.Location = oLoc
		End If

		If (iHeight > 0 And iWidth > 0) Then
			oSize.Height = iHeight
			oSize.Width = iWidth
			Me.Size = oSize
		End If

		' A missing WindowState yields 0, which is FormWindowState.Normal.
		oState = CType(CInt(RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\Correction\Settings", "WindowState", "0")), FormWindowState)
		Me.WindowState = oState
		' If the helper reports the form not visible, it is set to Normal, moved to the origin and
		' then maximized.
		If Not Galtarix.Shared.modMain.IsWindowVisible(Me) Then
			Me.WindowState = FormWindowState.Normal
			Me.Left = 0
			Me.Top = 0
			Me.WindowState = FormWindowState.Maximized
		End If
	End Sub

#End Region

#Region "Toolbar Settings Methods"

	''' <summary>
	''' Calls the UltraToolbarsManager.LoadFromXML method to load the toolbar layout from file XML
	''' </summary>
	''' <remarks></remarks>
	Private Sub LoadToolbarSettings()
		' An empty settings path or a missing file leaves the default toolbar in place. Any
		' exception from loading is logged and not rethrown.
		Try
			If Len(Main.UserSettingsPath) > 0 Then
				Dim sToolbarPath As String = Main.UserSettingsPath & "\" & GetToolbarFilename()
				If System.IO.File.Exists(sToolbarPath) Then
					utmCor.LoadFromXml(sToolbarPath)
				End If
			End If
		Catch ex As Exception
			ApplicationLogger.LogError("frmCorrection", "LoadToolbarSettings", String.Format("Exception: {0}", ex.Message))
		End Try

	End Sub

	''' <summary>
	''' Calls the UltraToolbarsManager.SaveAsXml method to save the toolbar layout to file XML
	''' </summary>
	''' <remarks></remarks>
	Private Sub SaveToolbarSettings()
		Try
			If Len(Main.UserSettingsPath) > 0 Then
				Dim sToolbarPath As String = Main.UserSettingsPath + "\" + GetToolbarFilename()
				If System.IO.File.Exists(sToolbarPath) And (_resetToolbarSettings Or m_bToolbarChanged) Then
					System.IO.File.Delete(sToolbarPath)
				End If

				' The existing layout file is deleted first when a toolbar reset was requested
				' or the layout changed this session; it is written back only when the layout
				' changed and no reset was requested, so after a reset the next start uses the
				' default toolbar.
				If Not (_resetToolbarSettings) And (m_bToolbarChanged = True) Then
					utmCor.SaveAsXml(sToolbarPath, True)
					' Clearing the flag means a later save in the same session rewrites the file
					' only after another change.
					m_bToolbarChanged = False
				End If
			End If
		Catch ex As Exception
			ApplicationLogger.LogError("frmCorrection", "SaveToolbarSettings", String.Format("Exception: {0}", ex.Message))
		End Try
	End Sub

	''' <summary>
	''' Gets toolbar file name
	''' </summary>
	''' <returns>Filename</returns>
	Private Shared Function GetToolbarFilename() As String
		' The name is the constant followed by the version number and ".xml", e.g. constant "Tb"
		' with version 3 gives "Tb3.xml". Changing the version makes layouts saved under the old
		' name be ignored.
		Return FILE_CORRECTIONTOOLBAR & FILE_CORRECTIONTOOLBAR_VERSION.ToString + ".xml"
	End Function
#End Region

	''' <summary>
	''' Must run after LoadUserSettings has created _userSettings.
	''' </summary>
	Private Sub ApplyUserSettings()
		CtlCorrection1.ApplyUserSettings(_userSettings)
	End Sub

	''' <summary>
	''' The confirmation defaults to No, and No leaves everything unchanged. On Yes, the two field
	''' states are set to Never in memory. They are persisted when SaveUserSettings calls
	''' _userSettings.Save, while the window geometry is deleted at the same save.
	''' </summary>
	Private Sub ResetUserSettings()
		If MessageBox.Show(My.Resources.frmCorrection_lng.INF_CustomizeConfirmWindowReset, My.Resources.frmCorrection_lng.INF_CustomizeConfirmWindowResetTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
		_userSettings.PreviousFieldState = UserSettings.eState.Never
		_userSettings.NextFieldState = UserSettings.eState.Never

		_resetUserSettings = True

		MessageBox.Show(String.Format(My.Resources.frmCorrection_lng.Msg_Info_SettingsReset, Main.m_sCaptureAppTitle), Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
	End Sub

#End Region

End Class
