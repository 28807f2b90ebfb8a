' Looks up the verification controls for fields and labels by a name prefix joined to the item
' name, and handles the events that drive field entry, the document viewer, the toolbar and
' XDoc/XFolder change notices. Document-owned items live in the tabbed panels of m_Panels, whose
' Tag gives the tab index; folder-owned items live in PanelFields. Several flags (m_bEvalEnter,
' m_bAutomaticChanges, m_bAutomaticZoneAdd, m_bEvaluateMouseUp) are set around programmatic
' changes so that the handlers they trigger return early. Text box handlers must be removed with
' DisconnectTextboxHandlers before a text box is wired again with AddTextboxHandlers, or each
' event is handled twice. When the floating document window closes, its viewer state is copied
' into the docked Viewer and m_DocViewer is switched over to it.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Mailroom.Common
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Validation
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Shared
Imports Galtarix.Memphis.AxViewer

Partial Public Class ctlVerification
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Document-owned items are searched in each panel of m_Panels in order, and the first panel
    ''' holding the key NormalType + item name wins; IndexOfTab is then set from that panel's Tag.
    ''' Folder-owned items are looked up only in PanelFields under FolderType + name, and IndexOfTab
    ''' is left as the caller passed it. Returns Nothing when no control has the key. Example: a
    ''' document item named "Total" found in the panel tagged 2 returns that control and sets
    ''' IndexOfTab to 2.
    ''' </summary>
    Private Function GetVerificationControl(ByVal oVerItem As ICscXDocVerificationItem, ByVal NormalType As String, ByVal FolderType As String, Optional ByRef IndexOfTab As Integer = -1) As Control
        Dim oFound As Control = Nothing
        Dim oPanel As Panel

        If oVerItem.OwnerType = CscValidationItemOwnerType.CscOwnerDocument Then
            For Each oPanel In m_Panels
                oFound = oPanel.Controls.Item(NormalType + oVerItem.Name)
                If Not oFound Is Nothing Then
                    ' CInt needs the panel Tag to hold a value convertible to an integer;
                    ' GetForcedIcon later uses this value as an index into m_Panels.
                    IndexOfTab = CInt(oPanel.Tag)
                    Exit For
                End If
            Next oPanel
        Else
            oFound = PanelFields.Controls.Item(FolderType + oVerItem.Name)
        End If

        Return oFound
    End Function

    ''' <summary>
    ''' Uses the class and folder field prefixes; returns Nothing both when no control matches and
    ''' when the matched control fails IsVerificationTextbox.
    ''' </summary>
    Private Function GetTextBox(ByVal oVerItem As ICscXDocVerificationItem, Optional ByRef IndexOfTab As Integer = -1) As VerificationTextBox
        Dim oFound As Control
        Dim oTextBox As VerificationTextBox = Nothing

        oFound = GetVerificationControl(oVerItem, "§$§CLASSFIELD§$§_", "§$§FOLDERFIELD§$§_", IndexOfTab)
        If oFound IsNot Nothing Then
            If IsVerificationTextbox(oFound) Then
                oTextBox = DirectCast(oFound, VerificationTextBox)
            End If
        End If

        If Not oTextBox Is Nothing Then
            Return oTextBox
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Labels are not verification items, so the owner type is passed in separately and the name is
    ''' read through ICscVerificationLabel. The lookup repeats the search of GetVerificationControl
    ''' with the label prefixes. DirectCast throws if a control of another type carries the label
    ''' key.
    ''' </summary>
    Private Function GetLabel(ByVal oVL As CscVerificationLabel, ByVal OwnerType As CscValidationItemOwnerType, Optional ByRef IndexOfTab As Integer = -1) As UltraLabel
        Dim oULabel As UltraLabel = Nothing
        Dim oFound As Control
        Dim oPanel As Panel

        oFound = Nothing
        If OwnerType = CscValidationItemOwnerType.CscOwnerDocument Then
            For Each oPanel In m_Panels
                oFound = oPanel.Controls.Item("§$§CLASSLABEL§$§_" + DirectCast(oVL, ICscVerificationLabel).Name)
                If Not oFound Is Nothing Then
                    IndexOfTab = CInt(oPanel.Tag)
                    Exit For
                End If
            Next oPanel

            If oFound IsNot Nothing Then
                oULabel = DirectCast(oFound, UltraLabel)
            End If

            If Not oULabel Is Nothing Then
                Return oULabel
            End If
        Else
            oFound = PanelFields.Controls.Item("§$§FOLDERLABEL§$§_" + DirectCast(oVL, ICscVerificationLabel).Name)
            If Not oFound Is Nothing Then
                oULabel = DirectCast(oFound, UltraLabel)
            End If

            If Not oULabel Is Nothing Then
                Return oULabel
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Same lookup with the icon prefixes; DirectCast throws rather than returning Nothing if the
    ''' matched control is not an UltraPictureBox.
    ''' </summary>
    Private Function GetIcon(ByVal oVerItem As ICscXDocVerificationItem, Optional ByRef IndexOfTab As Integer = -1) As UltraPictureBox
        Dim oFound As Control
        Dim oIcon As UltraPictureBox
        oFound = GetVerificationControl(oVerItem, "§$§CLASSICON§$§_", "§$§FOLDERICON§$§_", IndexOfTab)

        If oFound IsNot Nothing Then
            oIcon = DirectCast(oFound, UltraPictureBox)
        Else
            oIcon = Nothing
        End If

        If Not oIcon Is Nothing Then
            Return oIcon
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Besides the forced icon, returns through owner the container that holds it, so callers can
    ''' work with the icon inside its parent. owner is assigned only when an icon is found.
    ''' </summary>
    Private Function GetForcedIcon(ByVal oVerItem As ICscXDocVerificationItem, Optional ByRef owner As Control = Nothing, Optional ByRef IndexOfTab As Integer = -1) As UltraPictureBox

        ' Reset first because the folder branch of GetVerificationControl never sets IndexOfTab; a
        ' caller value left here would otherwise be read as a tab index and pick the wrong owner.
        IndexOfTab = -1
        Dim oFound As Control
        Dim oIcon As UltraPictureBox
        oFound = GetVerificationControl(oVerItem, "§$§CLASSFORCEDICON§$§_", "§$§FOLDERFORCEDICON§$§_", IndexOfTab)

        If oFound IsNot Nothing Then
            oIcon = DirectCast(oFound, UltraPictureBox)
        Else
            oIcon = Nothing
        End If

        If Not oIcon Is Nothing Then
            ' Example: a document icon found in the panel tagged 1 gives owner = m_Panels(1); a
            ' folder icon keeps -1 and gives PanelFields.
            If IndexOfTab > -1 Then
                owner = m_Panels(IndexOfTab)
            Else
                owner = PanelFields
            End If

            Return oIcon
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Must stay the exact mirror of AddTextboxHandlers. Removing a handler that is not attached
    ''' has no effect, so this can run on a text box that was never wired.
    ''' </summary>
    Private Sub DisconnectTextboxHandlers(ByVal oTextbox As VerificationTextBox)
        RemoveHandler oTextbox.Enter, AddressOf FieldTextbox_Enter
        RemoveHandler oTextbox.Leave, AddressOf FieldTextbox_Leave
        RemoveHandler oTextbox.KeyPress, AddressOf FieldTextbox_KeyPress
        RemoveHandler oTextbox.KeyDown, AddressOf FieldTextbox_KeyDown
        RemoveHandler oTextbox.TextChanged, AddressOf FieldTextbox_TextChanged
    End Sub

    ''' <summary>
    ''' Adding to a text box that is already wired makes each event fire its handler twice.
    ''' </summary>
    Private Sub AddTextboxHandlers(ByVal oTextbox As VerificationTextBox)
        AddHandler oTextbox.Enter, AddressOf FieldTextbox_Enter
        AddHandler oTextbox.Leave, AddressOf FieldTextbox_Leave
        AddHandler oTextbox.KeyPress, AddressOf FieldTextbox_KeyPress
        AddHandler oTextbox.KeyDown, AddressOf FieldTextbox_KeyDown
        AddHandler oTextbox.TextChanged, AddressOf FieldTextbox_TextChanged
    End Sub

    ''' <summary>
    ''' Only verification text boxes are unwired; every other control in the panel is left alone.
    ''' </summary>
    Private Sub DisconnectHandler(ByVal oPanel As Panel, ByVal bRemoveFromFolderStuff As Boolean)
        Dim oControl As Control
        Dim bDisconnect As Boolean
        Dim i As Integer

        ' disconnect all the existing handlers - avoids double handling when reconstructing
        For i = oPanel.Controls.Count - 1 To 0 Step -1
            ' The index runs from the end of the collection down to 0.
            oControl = oPanel.Controls(i)

            If bRemoveFromFolderStuff = True Then
                bDisconnect = True
            Else
                ' CInt of a missing Tag gives 0, so untagged controls are disconnected too.
                ' Example: with bRemoveFromFolderStuff False, a text box tagged 3 keeps its
                ' handlers and one tagged 0 loses them.
                bDisconnect = CInt(oControl.Tag) = 0 ' we are called only with non-zero index when just field stuff needs to be refreshed
            End If

            If IsVerificationTextbox(oControl) Then
                Dim oTextbox As VerificationTextBox = DirectCast(oControl, VerificationTextBox)
                If bDisconnect = True Then
                    DisconnectTextboxHandlers(oTextbox)
                End If
            End If
        Next
    End Sub

#Region " Field Textbox Functions "
    ''' <summary>
    ''' Up calls FocusNextField with False and Down with True; all other keys reach the text box
    ''' unchanged.
    ''' </summary>
    Private Sub FieldTextbox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If m_oXDoc Is Nothing Then Exit Sub
        Dim oTextbox As VerificationTextBox
        oTextbox = DirectCast(sender, VerificationTextBox)

        If e.KeyCode = Keys.Up Then
            FocusNextField(False, Nothing, False)
        ElseIf e.KeyCode = Keys.Down Then
            FocusNextField(True, Nothing, False)
        End If
    End Sub

    ''' <summary>
    ''' Enter or line feed confirms the field; every other key except Backspace and Ctrl+V goes
    ''' through the overtype handling at the end.
    ''' </summary>
    Private Sub FieldTextbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If m_bEvalEnter = False Then Exit Sub
        If m_oXDoc Is Nothing Then Exit Sub

        Dim oTextbox As VerificationTextBox
        Dim oVerItem As ICscXDocVerificationItem
        Dim iLeft As Integer
        Dim iTop As Integer
        Dim iWidth As Integer
        Dim iHeight As Integer
        Dim bVerified As Boolean
        Dim sText As String
        Dim iPage As Integer
        Dim bVerifyReturn As Boolean

        oTextbox = DirectCast(sender, VerificationTextBox)
        oVerItem = GetVerItem(oTextbox)

        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(10) Then
            ' Marking the key handled keeps the Enter character out of the text box text.
            e.Handled = True

            m_bEvalEnter = False ' Do not try again

            ' The prior text and verified state are kept so m_bDocModified also reflects what this
            ' confirmation changed.
            iLeft = oVerItem.Left
            iTop = oVerItem.Top
            iWidth = oVerItem.Width
            iHeight = oVerItem.Height
            iPage = oVerItem.PageIndex
            sText = oVerItem.Text
            bVerified = oVerItem.Verified


            ' VerifyItem decides whether the typed text is accepted; when it returns False,
            ' nothing below changes the item, and only the error message is refreshed.
            bVerifyReturn = VerifyItem(oVerItem, oTextbox.Text)
            If bVerifyReturn = True Then
                If oVerItem.Text <> oTextbox.Text Then
                    ' While the flag is set, FieldTextbox_TextChanged returns at once, so a text
                    ' box update caused by writing the item text does not clear Verified or record
                    ' a user change.
                    m_bAutomaticChanges = True
                    oVerItem.Text = oTextbox.Text
                    m_bAutomaticChanges = False
                End If
                ' The field is reported as verified to the class for document items, or to the
                ' folder definition for folder items.
                Select Case oVerItem.OwnerType
                    Case CscValidationItemOwnerType.CscOwnerDocument
                        m_oClass.FieldVerified(m_oXDoc, oVerItem.Index)
                    Case CscValidationItemOwnerType.CscOwnerFolder
                        m_oFolderDef.FieldVerified(m_oXFolder, oVerItem.Index)
                End Select

                FireAfterFieldConfirmed(oVerItem)

                ' Folder verification runs bottom-up: for document items only once the whole XDoc
                ' is verified and a folder definition exists, for folder items every time. A
                ' failure is shown in a message box and does not stop the status updates below.
                Try
                    Select Case oVerItem.OwnerType
                        Case CscValidationItemOwnerType.CscOwnerDocument
                            If m_oXDoc.Verified = True Then
                                ' FolderDefStuff:
                                If Not m_oFolderDef Is Nothing Then
                                    VerifyFolderBottomUp(m_oProj, m_oXFolder)
                                End If
                            End If
                        Case CscValidationItemOwnerType.CscOwnerFolder
                            VerifyFolderBottomUp(m_oProj, m_oXFolder)
                    End Select
                Catch ex As Exception
                    MsgBox(ex.Message, , Main.m_sMsgBoxTitle)
                End Try

                ' Status, icon and the all-fields check run only after the item and folder states
                ' above are final.
                UpdateFieldStatus()
                UpdateIcon(oVerItem)

                CheckAllFieldsVerified(oVerItem)
            End If

            ' The flag is only ever raised here. Example: confirming unchanged text on an item
            ' that was already verified leaves it as it was.
            m_bDocModified = m_bDocModified OrElse (sText <> oVerItem.Text) OrElse (bVerified <> oVerItem.Verified)

            If True Then
                ' DirectCast of Nothing gives Nothing, so the cast does not throw when no field is
                ' current, and the OrElse then skips reading FieldName.
                Dim oVT As VerificationTextBox = DirectCast(m_CurrentControl, VerificationTextBox)

                ' Check error text and state
                If m_CurrentControl Is Nothing OrElse oVerItem.Name = oVT.FieldName Then
                    ' The error message is refreshed only when the confirmed item is the focused
                    ' field or no field has focus.
                    UpdateErrorMessage(oVerItem)
                End If
            End If

            ' Re-enabled only after the whole confirmation has run, so an Enter raised during it
            ' is ignored.
            m_bEvalEnter = True
        ElseIf e.KeyChar = ChrW(8) Then ' Backspace   
            Return
        ElseIf e.KeyChar = ChrW(22) Then ' Ctrl+v
            Return
        Else
            ' Overtype: outside insert mode, with no selection and the caret before the end, one
            ' character is selected so the typed key replaces it. Example: "1234" with the caret
            ' at 1 becomes "1934" when 9 is typed; with the caret at 4 the 9 is appended.
            If (m_bInsertMode = False) Then
                If (oTextbox.SelectionLength = 0) Then
                    If oTextbox.SelectionStart < oTextbox.TextLength Then
                        oTextbox.SelectionLength = 1
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When m_bEvalFieldsLeave is set, the whole text is selected on leaving, so it is shown
    ''' selected when the field is entered again; errors while setting the selection are ignored.
    ''' </summary>
    Private Sub FieldTextbox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_oXDoc Is Nothing Then Exit Sub

        Dim oTextbox As VerificationTextBox
        Dim iSelStart As Integer

        If m_bEvalFieldsLeave = False Then Exit Sub

        oTextbox = DirectCast(sender, VerificationTextBox)

        iSelStart = oTextbox.SelectionStart

        Try
            oTextbox.SelectionStart = 0
            oTextbox.SelectionLength = oTextbox.Text.Length
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' m_bControlEnterCalled is set before the XDoc check, so it is recorded even when no document
    ''' is loaded.
    ''' </summary>
    Private Sub FieldTextbox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        m_bControlEnterCalled = True

        If m_oXDoc Is Nothing Then Exit Sub

        ' The got-focus event fires before m_CurrentControl is updated, so its handlers still see
        ' the previously focused control.
        FireAfterFieldGotFocus(GetVerItem(DirectCast(sender, TextBox)))

        m_CurrentControl = DirectCast(sender, Control)
        ' The verify-attempt state is reset for each field entered.
        m_sTryToVerify = Nothing
        m_TriesToVerify = 0
        m_DocViewer.AllowInsert = True

        Dim oVT As VerificationTextBox = DirectCast(m_CurrentControl, VerificationTextBox)

        UpdateFieldControl(oVT)
    End Sub

    ''' <summary>
    ''' Any edit that is not programmatic un-verifies the item, raises the changed event, records a
    ''' user change in the session statistics and marks the document modified.
    ''' </summary>
    Private Sub FieldTextbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_bAutomaticChanges Then
            Exit Sub
        End If

        If m_oXDoc Is Nothing Then Exit Sub

        Dim oTextbox As VerificationTextBox
        oTextbox = DirectCast(sender, VerificationTextBox)
        Dim oVerItem As ICscXDocVerificationItem
        oVerItem = GetVerItem(oTextbox)

        oVerItem.Verified = False

        FireAfterFieldChanged(oVerItem)

        SetUserChanged(oVerItem)

        m_bDocModified = True
    End Sub
#End Region

    ''' <summary>
    ''' Document fields are recorded in the field statistics of m_oXDocInfo; folder fields are
    ''' recorded in the statistics of the folder that FindDefinitionFolder returns for the field
    ''' name. It does nothing when the needed object is missing, and other item types are ignored.
    ''' </summary>
    Private Sub SetUserChanged(ByVal oVerItem As ICscXDocVerificationItem)
        If TypeOf (oVerItem) Is CscXDocField Then
            If m_oXDocInfo Is Nothing Then Exit Sub
            Dim oField As CscXDocField
            oField = DirectCast(oVerItem, CscXDocField)
            m_oXDocInfo.ActiveSessionStatistics.FieldStatistics.SetUserChanged(oField.Name, True)
        ElseIf TypeOf (oVerItem) Is CscXFolderField Then
            If m_oXFolder Is Nothing Then Exit Sub
            Dim oField As CscXFolderField
            oField = DirectCast(oVerItem, CscXFolderField)
            Dim oDefFolder As CscXFolder
            oDefFolder = m_oXFolder.FindDefinitionFolder(oField.Name)
            If oDefFolder IsNot Nothing Then
                oDefFolder.ActiveSessionStatistics.XFolderFieldStatistics.SetUserChanged(oField.Name, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colors are applied before the toolbar is initialised.
    ''' </summary>
    Private Sub ctlVerification_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oULabel As New UltraLabel
        RefreshUltraLabel(oULabel)
        SetColors()
        InitToolbar()
    End Sub

    Private Sub ctlVerification_SystemColorsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        SetColors()
    End Sub

    ''' <summary>
    ''' Runs on every Paint. Example: with a parent 800 wide, a viewer 785 wide (below 790) gets a
    ''' ZoomIn followed by a ZoomOut; a viewer 795 wide is left alone.
    ''' </summary>
    Private Sub CheckTheViewer()
        If Not m_DocViewer Is Nothing Then
            ' Check if viewer indeed is out of sync
            If Not m_DocViewer.Parent Is Nothing Then ' because of UltraDockManager
                If m_DocViewer.Width < (m_DocViewer.Parent.Width - 10) Then
                    m_DocViewer.ZoomIn()
                    m_DocViewer.ZoomOut()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' m_bCanShowField is set on the first paint only.
    ''' </summary>
    Private Sub ctlVerification_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If m_bFirstTime = True Then
            m_bCanShowField = True
            m_bFirstTime = False
        End If

        CheckTheViewer()
    End Sub

    ''' <summary>
    ''' The window geometry is saved whenever m_bDocumentWindowAllowClose is False, even when the
    ''' owner is closing; only the re-docking below is skipped in that case.
    ''' </summary>
    Private Sub m_oDocumentWindow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles m_oDocumentWindow.FormClosing
        ' restore viewer only if OUR process is being closed, not the form
        If m_bDocumentWindowAllowClose = False Then
            ' save settings
            m_oSettings.ViewerHeight = m_oDocumentWindow.Height
            m_oSettings.ViewerWidth = m_oDocumentWindow.Width
            m_oSettings.ViewerLeft = m_oDocumentWindow.Left
            m_oSettings.ViewerTop = m_oDocumentWindow.Top

            ' restore the viewer
            ' DO NOT restore the viewer if the form is closing due to program being closed
            If (e.CloseReason <> CloseReason.FormOwnerClosing) Then
                ' Cancelling keeps the floating window alive; it is only hidden.
                e.Cancel = True
                Dim i As Integer

                m_oDocumentWindow.Hide()
                m_oSettings.ViewerDocked = True

                ' Document, zoom step, zoom and scroll position are copied in this order, and the
                ' zoom is set before the scroll offsets.
                Viewer.Document = m_DocViewer.Document
                Viewer.ZoomStep = m_DocViewer.ZoomStep
                Viewer.Zoom = m_DocViewer.Zoom
                Viewer.ScrollTo(m_DocViewer.ScrollOffsetX, m_DocViewer.ScrollOffsetY)
                ' The docked viewer's zones are cleared and rebuilt with the floating viewer's
                ' rectangles and styles.
                Viewer.Zones.Clear()
                For i = 0 To m_DocViewer.Zones.Count - 1
                    ' Set only around Append, so m_DocViewer_ZoneAdded returns at once and does
                    ' not remove the copied zone or zoom to it.
                    m_bAutomaticZoneAdd = True
                    Dim oZone As MpsSelectionZone
                    oZone = Viewer.Zones.Append(m_DocViewer.Zones(i).Left, m_DocViewer.Zones(i).Top, m_DocViewer.Zones(i).Width, m_DocViewer.Zones(i).Height, "")
                    m_bAutomaticZoneAdd = False
                    oZone.BackgroundColor = m_DocViewer.Zones(i).BackgroundColor
                    oZone.Transparent = m_DocViewer.Zones(i).Transparent
                    oZone.BorderWidth = m_DocViewer.Zones(i).BorderWidth
                    oZone.BorderVisible = m_DocViewer.Zones(i).BorderVisible
                Next

                ' Runs while AnnotationProvider1 still points at the floating viewer; after the
                ' switch, annotations are loaded into the docked viewer only when an XDoc is
                ' loaded and m_CurrentPage is not negative.
                AnnotationProvider1.SyncViewerToXDoc(False)

                ' m_DocViewer is a WithEvents field, so this assignment moves its Handles handlers
                ' to the docked Viewer.
                m_DocViewer = Viewer
                m_DocViewer.Visible = True

                UltraDockManager1.PaneFromControl(PanelViewer).Show()

                AnnotationProvider1.Viewer = m_DocViewer

                If Not Me.m_oXDoc Is Nothing Then
                    If m_CurrentPage >= 0 Then
                        AnnotationProvider1.SyncXDocToViewer(Me.m_oXDoc, Me.m_CurrentPage, False)
                    End If
                End If

                m_DocViewer.Refresh()

                RaiseEvent ViewerDockingChanged()

                InternalUpdateDockingMenus(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives focus back to the current field unless focus is already inside it, then raises the
    ''' docking event.
    ''' </summary>
    Private Sub OnViewerDockingChanged()
        If m_CurrentControl IsNot Nothing Then
            If m_CurrentControl.ContainsFocus = False Then
                m_CurrentControl.Focus()
            End If
        End If
        RaiseEvent ViewerDockingChanged()
    End Sub

    ''' <summary>
    ''' Zoom changes are saved to the settings and passed on unless m_bIgnoreZoomChanged is set.
    ''' </summary>
    Private Sub m_DocViewer_ZoomChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_DocViewer.ZoomChanged
        If m_bIgnoreZoomChanged Then Exit Sub
        m_oSettings.ViewerZoomValue = m_DocViewer.Zoom
        RaiseEvent ZoomChanged(m_DocViewer.Zoom)
    End Sub

    Private Sub m_DocViewer_MouseDownEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseDownEvent) Handles m_DocViewer.MouseDownEvent
        m_bAltPressed = Keyboard.AltKeyPressed()
        Dim i As Integer

        Dim x As Integer
        Dim y As Integer
        x = e.x
        y = e.y
        ' Client2Doc converts x and y in place to document coordinates for the annotation hit
        ' test.
        m_DocViewer.Client2Doc(x, y)

        ' A right press (button 2) over no annotation (-1) opens the viewer popup, owned by the
        ' floating window when one exists.
        If e.button = 2 Then
            ' Check if we are over an annotation
            i = m_DocViewer.GetAnnotationAt(x, y)
            If i = -1 Then
                ' We are not
                If m_oDocumentWindow Is Nothing Then
                    UltraToolbarsManager1.ShowPopup("PopupMenuViewer")
                Else
                    UltraToolbarsManager1.ShowPopup("PopupMenuViewer", m_oDocumentWindow)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first mouse-up after a double click is skipped, and the flag is reset so the next one is
    ''' evaluated.
    ''' </summary>
    Private Sub m_DocViewer_MouseUpEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseUpEvent) Handles m_DocViewer.MouseUpEvent
        Dim i As Integer

        m_bAltPressed = Keyboard.AltKeyPressed()

        If m_bEvaluateMouseUp = False Then
            m_bEvaluateMouseUp = True
            Exit Sub
        End If
        If e.button = 2 Then
            Dim x As Integer
            Dim y As Integer
            x = e.x
            y = e.y
            m_DocViewer.Client2Doc(x, y)
            i = m_DocViewer.GetAnnotationAt(x, y)
            ' A right release on empty space hides the annotation context menu.
            If i = -1 Then
                AnnotationProvider1.HideContextMenu()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A zone drawn by the user is read and then removed at once, so it never stays in the viewer.
    ''' In zoom mode it becomes a zoom rectangle only if both sides exceed 10. Example: 8 by 200 is
    ''' ignored, 50 by 40 zooms.
    ''' </summary>
    Private Sub m_DocViewer_ZoneAdded(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneAddedEvent) Handles m_DocViewer.ZoneAdded
        If m_bAutomaticZoneAdd Then Exit Sub
        Dim oMpsSelectionZone As MpsSelectionZone
        oMpsSelectionZone = m_DocViewer.Zones(e.zoneIndex)
        m_DocViewer.Zones.Remove(e.zoneIndex)

        Select Case m_DefaultLeftMouseAction
            Case VerificationUserSettings.eLeftMouseAction.LeftMouseActionZoom
                If (oMpsSelectionZone.Width > 10) And (oMpsSelectionZone.Height > 10) Then
                    m_DocViewer.ZoomToRectangle(oMpsSelectionZone.Left, oMpsSelectionZone.Top, oMpsSelectionZone.Width, oMpsSelectionZone.Height)
                End If
        End Select
    End Sub

    Private Sub m_DocViewer_MouseDoubleClickEvent(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseDoubleClickEvent) Handles m_DocViewer.MouseDoubleClickEvent
        ' Set on every double click, handled or not, so the mouse-up that follows is skipped.
        m_bEvaluateMouseUp = False
        If e.bHandled = False Then
            If m_oXDoc Is Nothing Then Exit Sub

            ' A left double click (button 1) toggles automatic focus and reports the new state.
            If e.button = 1 Then
                m_bAutomaticFocus = Not m_bAutomaticFocus
                RaiseEvent AutomaticFocusChanged(m_bAutomaticFocus)
            End If
        End If
    End Sub

    Private Sub m_DocViewer_KeyPressEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_KeyPressEvent) Handles m_DocViewer.KeyPressEvent
        If Keyboard.CtrlKeyPressed() = False Then
            ' With one selected annotation and the annotation viewer focused, Enter is left to the
            ' viewer.
            If ((e.keyAscii = 10) Or (e.keyAscii = 13)) And (AnnotationProvider1.Viewer.Annotations.Count > 0) And (AnnotationProvider1.Viewer.Annotations.SelectedCount = 1) And (AnnotationProvider1.Viewer.Focused = True) Then
                Exit Sub
            End If
            If Not (m_CurrentControl Is Nothing) Then
                m_CurrentControl.Focus()
                ' A printable key typed in the viewer replaces the whole text of an enabled field.
                ' Example: "ABC" becomes "x" with the caret at 1; the assignment raises
                ' TextChanged, which un-verifies the item.
                If e.keyAscii >= 32 Then ' Printable
                    If IsVerificationTextbox(m_CurrentControl) Then
                        Dim oTextbox As VerificationTextBox
                        oTextbox = DirectCast(m_CurrentControl, VerificationTextBox)
                        If oTextbox.Enabled Then
                            oTextbox.Text = Chr(e.keyAscii)
                            oTextbox.SelectionStart = 1
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub m_DocViewer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_DocViewer.VisibleChanged
    End Sub

    Private Sub m_DocViewer_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_DocViewer.SizeChanged
    End Sub

    ''' <summary>
    ''' Pan tools move the scroll offset by 10 per click. Example: PanRight at offset 100 scrolls to
    ''' 110.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Select Case e.Tool.Key
            Case "PanRight"
                m_DocViewer.ScrollTo(m_DocViewer.ScrollOffsetX + 10, m_DocViewer.ScrollOffsetY)
            Case "PanLeft"
                m_DocViewer.ScrollTo(m_DocViewer.ScrollOffsetX - 10, m_DocViewer.ScrollOffsetY)
            Case "PanDown"
                m_DocViewer.ScrollTo(m_DocViewer.ScrollOffsetX, m_DocViewer.ScrollOffsetY + 10)
            Case "PanUp"
                m_DocViewer.ScrollTo(m_DocViewer.ScrollOffsetX, m_DocViewer.ScrollOffsetY - 10)
            Case "DockViewer"
                DockDocument()
            Case "FloatViewer"
                FloatDocument()
            Case "Left"
                DockViewerLeft()
            Case "Right"
                DockViewerRight()
            Case "Top"
                DockViewerTop()
            Case "Bottom"
                DockViewerBottom()
        End Select
    End Sub

#Region " XDoc and XFolder events "
    ''' <summary>
    ''' A change in the document's verified state triggers bottom-up folder verification only when a
    ''' folder definition exists.
    ''' </summary>
    Private Sub m_oXDoc_DocumentVerifiedChanged(ByVal bNewVerifiedState As Boolean)
        ' FolderDefStuff:
        If Not m_oFolderDef Is Nothing Then
            VerifyFolderBottomUp(m_oProj, m_oXFolder)
        End If
    End Sub

    Private Sub m_oXDoc_FieldTextChanged(ByVal FieldIndex As Integer)
        Dim oVerItem As ICscXDocVerificationItem
        oVerItem = DirectCast(m_oXDoc.Fields.ItemByIndex(FieldIndex), ICscXDocVerificationItem)
        HandleFieldTextChanged(oVerItem)
    End Sub

    Private Sub m_oXRootFolder_FieldTextChanged(ByVal GlobalFolderIndex As Integer, ByVal FolderIndex As Integer)
        Dim oVerItem As ICscXDocVerificationItem
        Dim oActualFolder As CscXFolder
        ' -1 means a field of the root folder itself; any other value is looked up with
        ' GetFolderByGlobalIndex.
        If GlobalFolderIndex = -1 Then
            oVerItem = m_oXRootFolder.Fields.ItemByIndex(FolderIndex)
        Else
            oActualFolder = m_oXRootFolder.GetFolderByGlobalIndex(GlobalFolderIndex)
            oVerItem = oActualFolder.Fields.ItemByIndex(FolderIndex)
        End If
        HandleFieldTextChanged(oVerItem)
    End Sub

    ''' <summary>
    ''' The document is marked modified even when no text box shows the field; the text box is
    ''' refreshed only when one exists.
    ''' </summary>
    Private Sub HandleFieldTextChanged(ByVal oVerItem As ICscXDocVerificationItem)
        m_bDocModified = True
        Dim oTextBox As VerificationTextBox = GetTextBox(oVerItem)
        If oTextBox IsNot Nothing Then
            UpdateTextBoxText(oTextBox, oVerItem)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub m_oXDoc_FieldVerifiedChanged(ByVal FieldIndex As Integer) Handles m_oXDoc.FieldVerifiedChanged
        Dim oVerItem As ICscXDocVerificationItem
        oVerItem = DirectCast(m_oXDoc.Fields.ItemByIndex(FieldIndex), ICscXDocVerificationItem)
        HandleFieldVerifiedChanged(oVerItem)
    End Sub

    Private Sub m_oXRootFolder_FolderFieldVerifiedChanged(ByVal GlobalFolderIndex As Integer, ByVal FieldIndex As Integer)
        Dim oVerItem As ICscXDocVerificationItem
        Dim oActualFolder As CscXFolder
        ' -1 selects the root folder's own fields, as in m_oXRootFolder_FieldTextChanged.
        If GlobalFolderIndex = -1 Then
            oVerItem = m_oXRootFolder.Fields.ItemByIndex(FieldIndex)
        Else
            oActualFolder = m_oXRootFolder.GetFolderByGlobalIndex(GlobalFolderIndex)
            oVerItem = oActualFolder.Fields.ItemByIndex(FieldIndex)
        End If
        HandleFieldVerifiedChanged(oVerItem)
    End Sub

#End Region

End Class
