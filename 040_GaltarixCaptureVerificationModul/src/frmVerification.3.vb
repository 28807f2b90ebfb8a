' Handles the verification form's lifecycle and the user preferences it keeps between sessions.
' LoadUserSettings builds the settings objects, restores the docking layout, rejection notes,
' localization, toolbars and batch view, and then calls GetUserSettings to read window geometry
' and batch pane state from a registry key named after the module. On closing, the form closes the
' batch (or only suspends it on a Windows shutdown), raises the script deinitialize event,
' disposes the batch manager and calls SaveUserSettings. InternalSaveUserSettings writes back the
' same registry values that GetUserSettings reads. FormClosed then releases the script project,
' the script window and the batch view's batch object.
Imports System.IO
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Project
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Logger
Imports Galtarix.ProjectExtension
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.Verification
Imports Galtarix.Validation
Imports Galtarix.Capture.Backend

Partial Public Class frmVerification
    Inherits System.Windows.Forms.Form

    '---- Flag to prevent the click event on the checkboxes during initialization

    '---- List of rejection notes

    '---- Flag if script has been already debugged

    '---- Flag if error occured during running the script

    '---- Flag if scripting IDE is visible

#Region "Properties"

    '=========================================================================
    '==== Properties
    '=========================================================================

    Private ReadOnly Property Ico_Rejected() As Object
        Get
            ' The OLE picture is built from the resource icon on first access only and cached in
            ' m_oInternalIcoRejected, so later reads return the same object without converting
            ' again.
            If (m_oInternalIcoRejected Is Nothing) Then
                m_oInternalIcoRejected = OLECvt.ToOLE_IPictureDisp(My.Resources.Ico_Rejected.ToBitmap)
            End If
            Return m_oInternalIcoRejected
        End Get
    End Property

#End Region

#Region "Form handling"
    Private Sub InternalSaveUserSettings()
        ApplicationLogger.LogDebug("frmVerification", "InternalSaveUserSettings", "Save user settings to registry", MethodStartEnd.None)

        '---- Is the batch content dockable pane pinned?
        Dim oPane As DockableControlPane = dockVal.PaneFromKey("Batch")
        ' An unpinned pane always stores PinBatchContent "0" with ShowBatchContent "1".
        ' GetUserSettings tests PinBatchContent first, so such a pane comes back shown and
        ' unpinned.
        If (oPane.Pinned = False) Then
            RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "PinBatchContent", "0")
            RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "ShowBatchContent", "1")
        Else
            '---- Retrieve the width of the dockable pane and save it to registry
            If (oPane.IsVisible) Then
                ' For a pinned pane, ShowBatchContent follows current visibility; a closed pinned
                ' pane stores "0" and is closed again on the next load.
                RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "ShowBatchContent", "1")
            Else
                RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "ShowBatchContent", "0")
            End If
            RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "PinBatchContent", "1")
        End If

        ' The width is taken from the pane's parent, not the pane, because GetUserSettings applies
        ' the stored width to oPane.Parent.Size.
        RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "BatchEditWidth", CStr(dockVal.PaneFromKey("Batch").Parent.Size.Width))

        '---- Save the application position and size.
        If WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
            ' Position and size are only written when the form is not minimized, so minimized
            ' geometry is never stored and the last saved values remain in the registry.
            RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "XPos", CStr(Location.X))
            RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "YPos", CStr(Location.Y))
            RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "Height", CStr(Size.Height))
            RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "Width", CStr(Size.Width))
            ' The FormWindowState is stored as its integer value, for example 0 for Normal or 2
            ' for Maximized, and GetUserSettings converts it back with CInt and CType.
            RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "WindowState", CStr(CInt(WindowState)))
            ' Viewer width is saved together with the window geometry, so it is also skipped while
            ' the form is minimized.
            RegistryAccessor.Instance.SetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "ViewerWidth", CStr(CtlVerification1.ViewerWidth))
        End If

        ApplicationLogger.LogDebug("frmVerification", "InternalSaveUserSettings", "User settings saved to registry", MethodStartEnd.None)
    End Sub

    Private Sub GetUserSettings()

        ApplicationLogger.LogDebug("frmVerification", "GetUserSettings", "Get user settings from registry", MethodStartEnd.None)
        '---- Is the batch content dockable pane visible..
        Dim oPane As DockableControlPane = dockVal.PaneFromKey("Batch")

        ' The BatchContent state button is kept in step with the pane state chosen below. It must
        ' already exist, so LoadToolbarSettings has to run before this method.
        Dim oBoolDock As StateButtonTool = Toolbars.Tools("BatchContent")

        ' Missing keys default to "1", so on a first run the pane is shown and pinned. The first
        ' test wins, and ShowBatchContent is only read when PinBatchContent is not "0".
        If (RegistryAccessor.Instance.GetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "PinBatchContent", "1").Equals("0") = True) Then
            oPane.Show()
            oPane.Unpin()
            ' m_bIgnoreToolClicks is True only while Checked is set from code and is reset
            ' directly afterwards. The same bracket is used in all three branches.
            m_bIgnoreToolClicks = True
            oBoolDock.Checked = True
            m_bIgnoreToolClicks = False
        ElseIf (RegistryAccessor.Instance.GetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "ShowBatchContent", "1").Equals("1") = True) Then
            oPane.Show()
            oPane.Pin()
            m_bIgnoreToolClicks = True
            oBoolDock.Checked = True
            m_bIgnoreToolClicks = False
        Else
            ' A pinned pane that was hidden when settings were saved is closed and its toolbar
            ' button unchecked.
            oPane.Close()
            m_bIgnoreToolClicks = True
            oBoolDock.Checked = False
            m_bIgnoreToolClicks = False
        End If

        '---- Get the width for the dockable pane.
        Dim oSize As Size
        oSize = New Size()
        oSize = oPane.Size
        ' The default is the parent's current width, so a missing BatchEditWidth leaves the width
        ' unchanged. A non-numeric stored value makes CInt throw.
        oSize.Width = CInt(RegistryAccessor.Instance.GetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "BatchEditWidth", CStr(dockVal.PaneFromKey("Batch").Parent.Size.Width)))
        oPane.Parent.Size = oSize

        '---- Get the application position and size.
        Dim x, y, h, w As Integer
        Dim oPoint As Point
        oPoint = New Point()
        ' The defaults of -1 together with the checks below mean that missing values leave the
        ' designer position and size in place.
        x = CInt(RegistryAccessor.Instance.GetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "XPos", "-1"))
        y = CInt(RegistryAccessor.Instance.GetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "YPos", "-1"))
        h = CInt(RegistryAccessor.Instance.GetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "Height", "-1"))
        w = CInt(RegistryAccessor.Instance.GetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "Width", "-1"))
        ' Both coordinates must be strictly positive. A saved X of 0, or of -1200 on a monitor
        ' left of the primary screen, is ignored and the current location is kept.
        If x > 0 And y > 0 Then
            oPoint.X = x
            oPoint.Y = y
            Location = oPoint
        End If
        If h > 0 And w > 0 Then
            ' oSize still holds the pane size read above, so both fields are overwritten before it
            ' is used as the form size.
            oSize.Height = h
            oSize.Width = w
            Size = oSize
        End If
        ' The default of 2 is FormWindowState.Maximized, so the form opens maximized when no state
        ' has been stored.
        Dim state As FormWindowState = CType(CInt(RegistryAccessor.Instance.GetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "WindowState", "2")), FormWindowState)
        WindowState = state

        CtlVerification1.ViewerWidth = CInt(RegistryAccessor.Instance.GetValue(String.Format("SOFTWARE\Galtarix\Transformation\4.0\{0}", _oem.ModuleName), "ViewerWidth", CStr(CtlVerification1.ViewerWidth)))

        ' This runs after location, size and state are applied, so it checks the final restored
        ' geometry.
        MakeSureWindowIsVisible(Me)

        ApplicationLogger.LogDebug("frmVerification", "GetUserSettings", "User settings retrieved from registry", MethodStartEnd.None)
    End Sub

    Private Sub SaveUserSettings()

        ApplicationLogger.LogDebug("frmVerification", "SaveUserSettings", "Save the Verification user settings to the registry", MethodStartEnd.None)
        ' Saving runs in a fixed order: the two settings objects, then the registry geometry, then
        ' the docking layout file in UserSettingsPath, then the toolbar.
        m_oUserSettings.Save()
        ApplicationLogger.LogDebug("frmVerification", "SaveUserSettings", "Save the Verification batch settings to the registry", MethodStartEnd.None)
        m_oBatchSettings.Save()

        ApplicationLogger.LogDebug("frmVerification", "SaveUserSettings", "Save the user application settings to registry", MethodStartEnd.None)
        InternalSaveUserSettings()

        ApplicationLogger.LogDebug("frmVerification", "SaveUserSettings", "Save the docking layout", MethodStartEnd.None)
        CtlVerification1.SaveDocking(Path.Combine(UserSettingsPath, GetDockingFilename()))

        ApplicationLogger.LogDebug("frmVerification", "SaveUserSettings", "Save changes to the toolbar", MethodStartEnd.None)
        SaveToolbarSettings()
    End Sub

    ''' <summary>
    ''' Load user settings
    ''' </summary>
    Friend Sub LoadUserSettings()

        ApplicationLogger.LogDebug("frmVerification", "LoadUserSettings", "Load user settings", MethodStartEnd.Start)

        '...Init user setings
        m_oBatchSettings = New BatchSettings(String.Format("SOFTWARE\Galtarix\Transformation\4.0"), _
                                               "BatchSettings")
        ' Batch settings live under the base Transformation key, while the verification user
        ' settings use its Verification subkey.
        m_oUserSettings = New VerificationUserSettings(String.Format("SOFTWARE\Galtarix\Transformation\4.0\Verification"), _
                                               "Settings")

        '...(Re)load docking manager config
        Try
            ApplicationLogger.LogDebug("frmVerification", "LoadUserSettings", "Initialize docking manager", MethodStartEnd.None)
            ' The docking layout file is read only if it exists. A load failure is logged as a
            ' warning and loading continues with the existing layout.
            If System.IO.File.Exists(System.IO.Path.Combine(UserSettingsPath, GetDockingFilename())) Then
                CtlVerification1.LoadDocking(System.IO.Path.Combine(UserSettingsPath, GetDockingFilename()))
            End If
        Catch ex As Exception
            ApplicationLogger.LogWarning("frmVerification", "LoadUserSettings", String.Format("Exception during dock manager initialization: {0}", ex.Message), MethodStartEnd.None)
        End Try

        '...Do this before localizing the form, as the BatchView is not yet localized here
        CtlVerification1.ApplyUserSettings(m_oUserSettings)

        '---- Disable the batch editing facility of the batch view
        BatchView1.AllowBatchEditing = False

        '---- Get list of internal and custom rejection notes
        Dim rejectionNotes = CaptureBackend.Default.Configuration.RejectionNotes
        ' Notes come from the backend configuration entry "Galtarix.Verification". A missing entry
        ' or an empty list falls back to the default rejection notes for the same key.
        m_sRejectionNotes = If(rejectionNotes.ContainsKey("Galtarix.Verification"), rejectionNotes("Galtarix.Verification").ToList(), New List(Of String))
        If (m_sRejectionNotes.Count = 0) Then
            m_sRejectionNotes = DefaultRejectionNotes.GetRejectionNotes("Galtarix.Verification")
        End If

        '...Read the inifiles and localize form
        ApplicationLogger.LogDebug("frmVerification", "LoadUserSettings", "Localize menu", MethodStartEnd.None)
        ' Localize runs after ApplyUserSettings, which the existing comment requires to see the
        ' batch view before it is localized.
        Localize()

        '...Read the inifiles and initialize toolbarmanager
        ApplicationLogger.LogDebug("frmVerification", "LoadUserSettings", "Load toolbar settings", MethodStartEnd.None)
        LoadToolbarSettings()

        '...Set verification control user settings
        Dim oBoolZoom As StateButtonTool = Me.Toolbars.Tools("AutomaticZoom")
        ' AutomaticFocus is taken from the AutomaticZoom toolbar state, so it must follow
        ' LoadToolbarSettings.
        CtlVerification1.AutomaticFocus = oBoolZoom.Checked

        '...Init batch view control
        BatchView1.Init(_oem.MsgBoxTitle)
        ' StateMode is set after Init, and the header and row-number columns are turned off for
        ' the verification view.
        BatchView1.StateMode = BatchView.Mode.Verification
        BatchView1.DisplayColumnHeaders = False
        BatchView1.DisplayRowNumbers = False

        ApplicationLogger.LogDebug("frmVerification", "LoadUserSettings", "Set oem information to verification library", MethodStartEnd.None)
        '....Set some oem information to the verification library
        Galtarix.Verification.Main.Init(_oem.OemVerification, _oem.PrivateFolder)

        ApplicationLogger.LogDebug("frmVerification", "LoadUserSettings", "Initialize GUI", MethodStartEnd.None)

        '...Init GUI
        InitGUI(False, My.Resources.frmVerification_lng.TreeInfo_Loading)

        ApplicationLogger.LogDebug("frmVerification", "LoadUserSettings", "Load background image", MethodStartEnd.None)
        LoadBackgroundImage()

        ApplicationLogger.LogDebug("frmVerification", "LoadUserSettings", "Get user settings from registry", MethodStartEnd.None)
        ' GetUserSettings runs near the end because it needs both the toolbar tools and the
        ' docking pane to exist already.
        GetUserSettings()

        ' OpenBatch is enabled only when the batch must not terminate on close and the script IDE
        ' is not visible; either flag disables it.
        Toolbars.Tools("OpenBatch").SharedProps.Enabled = Not m_bTerminateOnCloseBatch And Not m_bScriptVisible

        ' InsertMode starts as the opposite of Keyboard.InsertKeyPressed, and
        ' frmVerification_KeyDown then flips it on each Insert key press.
        CtlVerification1.InsertMode = Not Keyboard.InsertKeyPressed

        Logging.BatchLogging.Log(LogLevels.Information, "frmVerification.LoadUserSettings", "Logged in user " & Environment.UserName, 0, False)
        ApplicationLogger.LogDebug("frmVerification", "LoadUserSettings", "Load user settings", MethodStartEnd.[End])
    End Sub

    Private Sub LoadBackgroundImage()
        ' Background images are looked for in the folder of the executing assembly.
        Dim sImagePath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim sFilename As String = sImagePath & "\Background.bmp"
        Dim oBitmap As Bitmap = Nothing
        '...Load *.bmp
        If System.IO.File.Exists(sFilename) Then
            Try
                ' A bitmap that exists but fails to load is only logged; the jpg is tried only
                ' when no Background.bmp file exists at all.
                oBitmap = New Bitmap(sFilename)
            Catch ex As Exception
                ApplicationLogger.LogWarning("frmVerification", "LoadBackgroundImage", String.Format("Load background image warning: {0}", ex.Message), MethodStartEnd.None)
            End Try
        Else
            '...Load *.jpg, if bmp is not available
            sFilename = sImagePath & "\Background.jpg"
            If System.IO.File.Exists(sFilename) Then
                Try
                    ' A jpg that fails to load leaves the panel without a background, and a
                    ' warning is logged.
                    oBitmap = New Bitmap(sFilename)
                Catch ex As Exception
                    ApplicationLogger.LogWarning("frmVerification", "LoadBackgroundImage", String.Format("Load background image warning: {0}", ex.Message), MethodStartEnd.None)
                End Try
            End If
        End If

        '...Set loaded image as panel background
        If oBitmap IsNot Nothing Then
            Try
                ' Assigning the image is guarded separately and logged as an error, since the
                ' bitmap itself loaded without an exception.
                CtlVerification1_Panel.BackgroundImage = oBitmap
            Catch ex As Exception
                ApplicationLogger.LogError("frmVerification", "LoadBackgroundImage", String.Format("Load background image error: {0}", ex.Message), MethodStartEnd.None)
            End Try
        End If
    End Sub

    Private Sub frmVerification_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '... Init screen and start timer for batch display
        Logging.BatchLogging.Log(LogLevels.Debug, "frmVerification.frmVerification_Load", Main.BatchID, 0, False)

        ' The batch itself is not loaded here. Load only arms TimerStart and clears the status bar
        ' message.
        ApplicationLogger.LogDebug("frmVerification", "frmVerification_Load", String.Format("Load batch, BatchId: {0}", Main.BatchID), MethodStartEnd.Start)

        TimerStart.Interval = FILE_VERIFICATIONTOOLBAR_VERSION
        TimerStart.Enabled = True

        SetStatusbarInfoMessage("")

        ApplicationLogger.LogDebug("frmVerification", "frmVerification_Load", String.Format("Load batch, BatchId: {0}", Main.BatchID), MethodStartEnd.[End])
    End Sub

    Private Sub frmVerification_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The project is cleared and its script engine deinitialized before the reference is
        ' dropped, so a second close finds Nothing and skips this.
        If m_oProject IsNot Nothing Then
            m_oProject.Clear()
            m_oProject.DeinitScriptEngine()
            m_oProject = Nothing
        End If

        If m_Script IsNot Nothing Then
            ' The script window is only closed when visible, but its reference is released in
            ' either case.
            If m_Script.Visible Then
                m_Script.Close()
            End If
            m_Script = Nothing
        End If

        BatchView1.ClearBatchObject()

        ApplicationLogger.LogDebug("frmVerification", "frmVerification_FormClosed", "Closed Verification form", MethodStartEnd.None)
    End Sub

    Private Sub frmVerification_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' On a Windows shutdown the batch is only suspended and the handler returns at once, so
        ' the script deinitialize event, disposal and settings saving do not run.
        If (e.CloseReason = CloseReason.WindowsShutDown) Then
            ApplicationLogger.LogDebug("frmVerification", "FormClosing", "Closing Verification form", MethodStartEnd.None)
            Call SuspendBatch(True)
            ApplicationLogger.LogDebug("frmVerification", "FormClosing", "Verification form closed", MethodStartEnd.None)
            Return
        End If

        ' If CloseBatch returns False the close is cancelled and the form stays open with its
        ' batch.
        If Not CloseBatch(True, False) Then
            e.Cancel = True
            ApplicationLogger.LogDebug("frmVerification", "FormClosing", "Verification form closed", MethodStartEnd.None)
            Return
        End If

        e.Cancel = False

        CtlVerification1.KillFloatingWindows()

        ' The deinitialize script is skipped once m_bErrorOccured is set, so after a script
        ' failure a later close goes straight to cleanup.
        If m_oProject IsNot Nothing And m_bErrorOccured = False Then
            ' The debugging flag is read before the script event runs so the catch block can act
            ' on it.
            Dim bAllowScriptDebugging As Boolean = m_oProject.AllowScriptDebugging
            Try
                m_oProject.RaiseEventApplicationDeinitializeScript()
            Catch ex As Exception
                m_bErrorOccured = True
                ' The message and error log happen only on the first failure. When debugging is
                ' allowed, m_bDebugged is set and the close is cancelled so the script can be
                ' debugged. The next close then skips the script through m_bErrorOccured.
                If m_bDebugged = False Then
                    '...Script error...
                    MessageBox.Show(ex.Message,
                                    _oem.MsgBoxTitle,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                    BatchManager.WriteErrorLog(0, 0, 0, _oem.ModuleName & " frmVerification_FormClosing", 0, ex.Message, False)
                    ApplicationLogger.LogError("frmVerification", "frmVerification_FormClosing", String.Format("Error: {0}", ex.Message), MethodStartEnd.None)

                    If bAllowScriptDebugging = True Then
                        m_bDebugged = True
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End Try
        End If

        ' The batch view is deinitialized and BatchManager disposed before settings are saved;
        ' SaveUserSettings does not use BatchManager in the shown code.
        BatchView1.DeInit()
        BatchManager.Dispose()
        BatchManager = Nothing

        Call SaveUserSettings()
    End Sub

    Private Sub frmVerification_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each Insert key press flips the verification control's insert mode.
        If e.KeyCode = Keys.Insert Then
            CtlVerification1.InsertMode = Not CtlVerification1.InsertMode
        End If
        If (BatchView1.XDocInfo IsNot Nothing) Then
            ' Every key is counted against the current document information, but only when the
            ' batch view has a current document.
            Call HelperFunctions.CountKeyStroke(BatchView1.XDocInfo, e)
        End If
    End Sub

#End Region

End Class
