' Builds the verification panel's field, label and icon controls from the folder and class
' layouts, shows the current page in the document viewer, and highlights the selected field's zone
' on that page. DisplayForm calls ClearForm first and then lays out folder controls above class
' controls. Each control stores its owner type in Tag, which GetVerItem uses to find the matching
' XDoc field or folder field through CleanName of the control's name. UpdateFieldControl can
' change m_CurrentPage and redraw through DisplayXDoc before it adds the field's zone, so the zone
' added afterwards survives the redraw. Flags such as m_bIgnoreZoomChanged, m_bAutomaticChanges
' and m_bAutomaticZoneAdd are set only for the length of a change the code makes itself.
Option Explicit On
Option Strict On
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Annotations
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

Partial Public Class ctlVerification
    Inherits System.Windows.Forms.UserControl

#Region "Controls"

#End Region 'Controls

#Region "Private Fields"

#End Region 'Private Fields

#Region "Events"

#End Region 'Events

#Region "Private Methods"

    ''' <summary>
    ''' Adds to the counts the caller passes in and never resets them, so callers must start from
    ''' zero or want a running total. The verified state comes from the XDoc field or folder field
    ''' looked up by the item's name, and items of any other owner type are not counted. For
    ''' example, three field controls with two verified add 2 to VerifiedCount and 1 to
    ''' NotVerifiedCount.
    ''' </summary>
    Private Sub CountFields(ByVal p As Panel, ByRef VerifiedCount As Integer, ByRef NotVerifiedCount As Integer)
        For Each oControl As Control In p.Controls

            ' Labels, icons and other non-field controls are skipped, as are controls whose item
            ' lookup returns Nothing.
            If Not IsFieldValItem(oControl) Then
                Continue For
            End If

            Dim oVerItem As ICscXDocVerificationItem = GetVerItem(oControl)

            If oVerItem Is Nothing Then
                Continue For
            End If

            If (oVerItem.OwnerType = CscValidationItemOwnerType.xvoFields) Then
                Dim oField As CscXDocField = m_oXDoc.Fields.ItemByName(oVerItem.Name)
                If (oField.Verified) Then
                    VerifiedCount += 1
                Else
                    NotVerifiedCount += 1
                End If
            ElseIf (oVerItem.OwnerType = CscValidationItemOwnerType.xvoFolderFields) Then
                Dim oField As CscXFolderField = m_oXFolder.Fields.ItemByName(oVerItem.Name)
                If (oField.Verified) Then
                    VerifiedCount += 1
                Else
                    NotVerifiedCount += 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matches on the name only, whatever the owner type, so a folder field with the same name as
    ''' oField also makes this return True.
    ''' </summary>
    Private Function IsFieldOnPanel(ByVal p As Panel, ByVal oField As CscXDocField) As Boolean
        For Each oControl As Control In p.Controls

            If Not IsFieldValItem(oControl) Then
                Continue For
            End If

            Dim oVerItem As ICscXDocVerificationItem = GetVerItem(oControl)

            If (oVerItem Is Nothing) Then
                Continue For
            End If

            If oVerItem.Name = oField.Name Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Sub SetDocument()
        ' Finds the current page's source file through the page's IndexOfSourceFile. Only a file
        ' type equal to "PDF" takes the PDF path. m_CurrentPage must already be a valid page
        ' index, which DisplayXDoc checks before calling.
        If (m_oXDoc.CDoc.SourceFiles.ItemByIndex(m_oXDoc.CDoc.Pages.ItemByIndex(m_CurrentPage).IndexOfSourceFile).FileType = "PDF") Then
            SetPDFDocument()
        Else
            SetImgDocument()
        End If
    End Sub

    ''' <summary>Shows the current page of a PDF source as the document gives it (its colours as they are).</summary>
    Private Sub SetPDFDocument()
        m_DocViewer.ShowPageImage(m_oXDoc, m_CurrentPage)
    End Sub

    ''' <summary>Shows the current page's image, in colour or, without ShowColorImage, in black and white.</summary>
    Private Sub SetImgDocument()
        If m_bShowColorImage Then
            m_DocViewer.ShowPageImage(m_oXDoc, m_CurrentPage)
        Else
            m_DocViewer.ShowBitonalPageImage(m_oXDoc, m_CurrentPage, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Exits without redrawing and without raising PageChanged when there is no document, no CDoc,
    ''' no pages, or m_CurrentPage lies outside 0 to Pages.Count - 1. For example, a 3-page document
    ''' with m_CurrentPage = 3 does nothing.
    ''' </summary>
    Private Sub DisplayXDoc()

        If m_oXDoc Is Nothing Then
            Exit Sub
        End If

        If m_oXDoc.CDoc Is Nothing Then
            Exit Sub
        End If

        If (m_oXDoc.CDoc.Pages.Count = 0) Then
            Exit Sub
        End If

        If m_CurrentPage < 0 Then
            Exit Sub
        End If

        If m_CurrentPage >= m_oXDoc.CDoc.Pages.Count Then
            Exit Sub
        End If

        ' The flag stays up only while the page image loads, so zoom changes made during loading
        ' are marked as automatic. The zoom set at the FitPage step comes after the flag is
        ' cleared.
        m_bIgnoreZoomChanged = True
        SetDocument()

        If Not m_oXDoc Is Nothing Then

            'Sync any XDoc highlights to the Verification pages
            If m_CurrentPage >= 0 Then

                AnnotationProvider1.SyncXDocToViewer(m_oXDoc, m_CurrentPage, False)

            End If

        End If

        m_bIgnoreZoomChanged = False
        ' In fit-page mode the zoom is replaced by the stored ViewerZoomValue setting after each
        ' page load.
        If m_DocViewer.ZoomMode = Galtarix.Memphis.Viewer.MpsZoomMode.mpsZoomModeFitPage Then

            m_DocViewer.Zoom = m_oSettings.ViewerZoomValue

        End If

        ' The separate document window is shown only when the viewer is undocked and that window
        ' exists.
        If Not m_oSettings.ViewerDocked And Not (m_oDocumentWindow Is Nothing) Then
            m_oDocumentWindow.Show()
        End If

        ' Highlights from the previous display are removed here, so any zone must be added after
        ' this call, as UpdateFieldControl does through DisplayField.
        m_DocViewer.Zones.Clear()

        RaiseEvent PageChanged(m_CurrentPage)
    End Sub

    ''' <summary>
    ''' When bClearFolderControls is True, every control in every panel is disposed. Otherwise only
    ''' controls whose Tag converts to 0 are disposed, and per the comments below those are the
    ''' class fields. A Tag of Nothing also converts to 0.
    ''' </summary>
    Private Sub ClearForm(ByVal bClearFolderControls As Boolean)

        GaltarixSuspendLayout()
        m_bEvalFieldsLeave = False

        ' Focus moves to the viewer while m_bEvalFieldsLeave is False, which takes focus off any
        ' field control before the controls are disposed.
        Viewer.Focus()

        m_bEvalFieldsLeave = True
        m_bEvalFieldsLeave = False
        Dim p As Panel

        ' Handlers are disconnected for every panel before any control is disposed.
        For Each p In m_Panels

            DisconnectHandler(p, bClearFolderControls)

        Next

        Dim vControl As System.Windows.Forms.Control
        Dim iControls As Integer

        For Each p In m_Panels
            ' Runs backwards because disposing a control removes it from p.Controls and shifts the
            ' indexes after it.
            For iControls = p.Controls.Count - 1 To 0 Step -1
                vControl = p.Controls(iControls)
                If bClearFolderControls Then
                    vControl.Dispose()
                Else

                    If CType(vControl.Tag, Integer) = 0 Then
                        ' if class field: delete it
                        vControl.Dispose()
                    End If
                End If
            Next
        Next

        ' Afterwards m_Panels holds only PanelFields, and only when a verification form is set.
        ' DisplayForm reads m_Panels(0), so it needs that form.
        m_Panels.Clear()
        PanelFields.Tag = 0
        If Not m_oVerificationForm Is Nothing Then
            m_Panels.Add(Me.PanelFields)

        End If

        If (bClearFolderControls) Then
            ' Clear all the Controls contained in the verification Panels (class fields and folder fields)
            m_bAutomaticChanges = True
            PanelFields.Controls.Clear()
            m_bAutomaticChanges = False

        Else
            ' Keeps the folder controls and drops the class-field controls from PanelFields
            ' without disposing them, again indexing backwards so removals do not shift unvisited
            ' items.
            For iControls = PanelFields.Controls.Count - 1 To 0 Step -1
                vControl = PanelFields.Controls(iControls)
                If CType(vControl.Tag, Integer) = 0 Then ' means class field
                    ' if folder field: the folder is displayed so we don't dispose it
                    PanelFields.Controls.RemoveAt(iControls)
                End If
            Next
        End If

        m_bEvalFieldsLeave = True
        m_CurrentControl = Nothing
        m_TriesToVerify = 0
        m_sTryToVerify = Nothing
        ' The scroll position returns to the top, so the AutoScrollPosition.Y that DisplayForm
        ' adds to its offsets starts at 0 after a clear.
        PanelFields.AutoScrollPosition = New Point(0, 0)

        ' Evaluates to 0 Or 1 = 1, that is True, only when the default left-mouse action is pan.
        ' Any other action gives 0, that is False.
        m_DocViewer.AllowInsert = CBool((0 Or (If(m_DefaultLeftMouseAction = VerificationUserSettings.eLeftMouseAction.LeftMouseActionPan, 1, 0))))
        GaltarixResumeLayout()

        ' Painting the panel white is best effort, and any exception is ignored.
        Try

            Using g As Graphics = PanelFields.CreateGraphics

                g.Clear(System.Drawing.Color.White)

            End Using

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' bMustDisplayFolder is passed on to ClearForm. When it is True, folder controls are rebuilt
    ''' and m_FolderPanelHeight is recomputed. When it is False, the existing folder controls and
    ''' the previous height are kept. In each array, labels come first, then text boxes, then icons.
    ''' For 2 labels and 3 fields, labels take 0–1, boxes 2–4 and icons 5–7.
    ''' </summary>
    Private Sub DisplayForm(ByVal bMustDisplayFolder As Boolean)
        Dim aControls() As Control
        Dim iOffset As Integer = 0

        m_bPaint = False
        ClearForm(bMustDisplayFolder)
        GaltarixSuspendLayout()

        Dim i As Integer
        Dim iMaxBottom As Integer = 0
        Dim iTopOffset As Integer
        Dim iTopOffsetPanel As Integer
        Dim oVerField As CscVerificationField
        Dim oVerLabel As CscVerificationLabel
        Dim iPanel As Integer
        Dim iLastTabIndex As Integer
        Dim iWidth As Integer
        Dim iHeight As Integer
        Dim oFolderLabel As UltraLabel
        Dim oFolderFieldDef As CscFolderFieldDef
        Dim oFolderIcon As UltraPictureBox
        Dim oFolderTextBox As VerificationTextBox
        Dim oClassLabel As UltraLabel
        Dim oFieldDef As CscFieldDef
        Dim oClassIcon As UltraPictureBox
        Dim oClassTextBox As VerificationTextBox

        If m_bShowFolderPanel Then
            If bMustDisplayFolder Then
                aControls = New Control(m_oFolderPanel.Labels.Count + 2 * m_oFolderPanel.Fields.Count) {}

                For i = 0 To m_oFolderPanel.Labels.Count - 1
                    oVerLabel = m_oFolderPanel.Labels.ItemByIndex(i)
                    oFolderLabel = New UltraLabel()
                    oFolderLabel.SetBounds(oVerLabel.Left, oVerLabel.Top, oVerLabel.Width, oVerLabel.Height)
                    oFolderLabel.Tag = CscValidationItemOwnerType.xvoFolderFields
                    oFolderLabel.Appearance.BackColor = Color.FromKnownColor(KnownColor.Transparent)
                    oFolderLabel.Text = oVerLabel.Text
                    oFolderLabel.TabStop = False
                    oFolderLabel.Font = modFont.GetFont(oVerLabel.FontDesc)
                    oFolderLabel.Name = "§$§FOLDERLABEL§$§_" & oVerLabel.Name
                    aControls(i + iOffset) = oFolderLabel
                    If oFolderLabel.Top + oFolderLabel.Height > iMaxBottom Then
                        iMaxBottom = oFolderLabel.Top + oFolderLabel.Height
                    End If
                Next
                iOffset += m_oFolderPanel.Labels.Count

                For i = 0 To m_oFolderPanel.Fields.Count - 1
                    oVerField = m_oFolderPanel.Fields.ItemByIndex(i)
                    oFolderFieldDef = m_oFolderDef.FolderFields.ItemByName(oVerField.FieldName)
                    oFolderTextBox = New VerificationTextBox()
                    ' The text box moves 24 px right and shrinks by 24 px, leaving room for the
                    ' 13×13 verified icon placed at the field's Left and 4 px lower.
                    oFolderTextBox.SetBounds(oVerField.Left + 24, oVerField.Top, oVerField.Width - 24, oVerField.Height)
                    oFolderTextBox.Tag = CscValidationItemOwnerType.xvoFolderFields
                    oFolderTextBox.Name = "§$§FOLDERFIELD§$§_" & oVerField.FieldName
                    oFolderTextBox.TabIndex = i
                    oFolderTextBox.Font = modFont.GetFont(oVerField.FontDesc)
                    If oFolderFieldDef.ForceCapital Then
                        oFolderTextBox.CharacterCasing = CharacterCasing.Upper
                    End If
                    oFolderTextBox.Enabled = Not oVerField.ReadOnly
                    ' A ReadOnly field is both read-only and disabled. A display-only field is
                    ' read-only but stays enabled, which matters to IsVerControlReadonly.
                    oFolderTextBox.ReadOnly = oVerField.ReadOnly OrElse oVerField.VerificationMode = CscVerificationMode.CscVerificationModeDisplayOnly
                    oFolderTextBox.VerificationMode = oFolderFieldDef.VerificationMode
                    oFolderTextBox.FieldName = oVerField.FieldName
                    ' This second TabIndex assignment wins. Each box gets the previous iteration's
                    ' index, so three folder fields get 0, 0 and 1.
                    oFolderTextBox.TabIndex = iLastTabIndex
                    AddTextboxHandlers(oFolderTextBox)
                    aControls(i + iOffset) = oFolderTextBox

                    oFolderIcon = New UltraPictureBox()
                    oFolderIcon.Image = picVerified.Image
                    oFolderIcon.Text = ""
                    oFolderIcon.SetBounds(oVerField.Left, oVerField.Top + 4, 13, 13)
                    oFolderIcon.TabStop = False
                    oFolderIcon.Appearance.BackColor = Color.FromKnownColor(KnownColor.Transparent)
                    oFolderIcon.Tag = CscValidationItemOwnerType.xvoFolderFields
                    oFolderIcon.Name = "§$§FOLDERICON§$§_" & oVerField.FieldName
                    aControls(i + iOffset + m_oFolderPanel.Fields.Count) = oFolderIcon

                    If oVerField.Top + oVerField.Height > iMaxBottom Then
                        iMaxBottom = oVerField.Top + oVerField.Height
                    End If
                    ' After the loop this holds Fields.Count - 1, and class field tab indexes
                    ' continue from it. With no folder fields it stays 0, so class fields start at
                    ' 1.
                    iLastTabIndex = i
                Next
                iOffset += 2 * m_oFolderPanel.Fields.Count

                If aControls.Length > 0 Then
                    PanelFields.Controls.AddRange(aControls)
                End If
                ' The folder area's height is the lowest control bottom plus a 16 px margin.
                m_FolderPanelHeight = iMaxBottom + 16
            End If
        Else
            m_FolderPanelHeight = 0
        End If

        If m_FolderPanelHeight = 0 Then
            iTopOffset = 0
        Else
            ' Class controls are pushed below the folder area by its height plus 8 px, adjusted by
            ' the scroll position. For example, iMaxBottom 100 gives height 116 and an offset of
            ' 124 when not scrolled.
            iTopOffset = m_FolderPanelHeight + 8 + PanelFields.AutoScrollPosition.Y
        End If

        If m_FolderPanelHeight = 0 Then
            iTopOffsetPanel = 0
        Else
            iTopOffsetPanel = m_FolderPanelHeight + 8 + PanelFields.AutoScrollPosition.Y
        End If

        iPanel = 0
        ' Only the first panel receives the class controls. Its current size is read and written
        ' back after any docking is removed.
        iWidth = m_Panels(iPanel).Width
        iHeight = m_Panels(iPanel).Height
        If m_Panels(iPanel).Name <> "PanelFields" Then
            m_Panels(iPanel).Dock = DockStyle.None
        End If
        m_Panels(iPanel).Size = New Size(iWidth, iHeight)

        iOffset = 0
        aControls = New Control(m_oVerificationForm.Labels.Count + 2 * m_oVerificationForm.Fields.Count) {}

        For i = 0 To m_oVerificationForm.Labels.Count - 1
            oVerLabel = m_oVerificationForm.Labels.ItemByIndex(i)
            oClassLabel = New UltraLabel()
            oClassLabel.SetBounds(oVerLabel.Left, oVerLabel.Top + iTopOffset, oVerLabel.Width, oVerLabel.Height)
            oClassLabel.Tag = CscValidationItemOwnerType.xvoFields
            oClassLabel.Text = oVerLabel.Text
            oClassLabel.Appearance.BackColor = Color.FromKnownColor(KnownColor.Transparent)
            oClassLabel.TabStop = False
            oClassLabel.Name = "§$§CLASSLABEL§$§_" & oVerLabel.Name
            oClassLabel.Font = modFont.GetFont(oVerLabel.FontDesc)
            ' Class controls take their anchoring from the layout, while folder controls keep the
            ' default anchor.
            oClassLabel.Anchor = CType(oVerLabel.Anchoring, AnchorStyles)
            aControls(i + iOffset) = oClassLabel
        Next
        iOffset += m_oVerificationForm.Labels.Count

        For i = 0 To m_oVerificationForm.Fields.Count - 1
            oVerField = m_oVerificationForm.Fields.ItemByIndex(i)
            ' The field definition supplies ForceCapital and the verification mode, and the layout
            ' supplies position, font and read-only state.
            oFieldDef = m_oClass.Fields.ItemByName(oVerField.FieldName)
            oClassTextBox = New VerificationTextBox()
            oClassTextBox.Anchor = CType(oVerField.Anchoring, AnchorStyles)
            oClassTextBox.SetBounds(oVerField.Left + 24, oVerField.Top + iTopOffset, oVerField.Width - 24, oVerField.Height)
            oClassTextBox.Tag = CscValidationItemOwnerType.xvoFields
            oClassTextBox.Name = "§$§CLASSFIELD§$§_" & oVerField.FieldName
            oClassTextBox.TabIndex = iLastTabIndex + i + 1
            oClassTextBox.Font = modFont.GetFont(oVerField.FontDesc)
            If oFieldDef.ForceCapital Then
                oClassTextBox.CharacterCasing = CharacterCasing.Upper
            End If
            oClassTextBox.Enabled = Not oVerField.ReadOnly
            oClassTextBox.ReadOnly = oVerField.ReadOnly OrElse oVerField.VerificationMode = CscVerificationMode.CscVerificationModeDisplayOnly
            oClassTextBox.VerificationMode = oFieldDef.VerificationMode
            oClassTextBox.FieldName = oVerField.FieldName
            AddTextboxHandlers(oClassTextBox)
            aControls(i + iOffset) = oClassTextBox

            oClassIcon = New UltraPictureBox()
            oClassIcon.Image = picVerified.Image
            oClassIcon.Text = ""
            oClassIcon.SetBounds(oVerField.Left, oVerField.Top + iTopOffset, 13, 13)
            oClassIcon.Anchor = CType(oVerField.Anchoring, AnchorStyles)
            oClassIcon.TabStop = False
            oClassIcon.Appearance.BackColor = Color.FromKnownColor(KnownColor.Transparent)
            oClassIcon.Tag = CscValidationItemOwnerType.xvoFields
            oClassIcon.Name = "§$§CLASSICON§$§_" & oVerField.FieldName
            aControls(i + iOffset + m_oVerificationForm.Fields.Count) = oClassIcon
        Next
        iOffset += 2 * m_oVerificationForm.Fields.Count

        If aControls.Length > 0 Then
            m_Panels(iPanel).Controls.AddRange(aControls)
        End If

        GaltarixResumeLayout()
        m_bPaint = True
    End Sub

    ''' <summary>
    ''' Removes only the zones with a matching StringTag, walking backwards so removals do not skip
    ''' entries.
    ''' </summary>
    Private Sub ClearZones(ByVal StringTag As String)
        For iZone As Integer = m_DocViewer.Zones.Count - 1 To 0 Step -1
            If m_DocViewer.Zones(iZone).StringTag = StringTag Then
                m_DocViewer.Zones.Remove(iZone)
            End If
        Next
    End Sub

    ''' <summary>
    ''' With bClearAll False, only "AutoComplete" zones are removed and other highlights stay. An
    ''' item with zero or negative width or height gets no zone, but the clearing still happens
    ''' first.
    ''' </summary>
    Private Sub DisplayField(ByVal oVerItem As ICscXDocVerificationItem, Optional ByVal bClearAll As Boolean = True)
        Dim oVerField As CscVerificationField

        Select Case oVerItem.OwnerType
            Case CscValidationItemOwnerType.xvoFields
                oVerField = m_oVerificationForm.GetField(oVerItem.Name)
            Case CscValidationItemOwnerType.xvoFolderFields
                oVerField = m_oFolderPanel.GetField(oVerItem.Name)
        End Select

        If bClearAll Then
            m_DocViewer.Zones.Clear()
        Else
            ClearZones("AutoComplete")
        End If

        If oVerItem.Height <= 0 Or oVerItem.Width <= 0 Then
            Exit Sub
        End If

        ' A zone is drawn when the item is on the current page, or always when automatic focus is
        ' on, because UpdateFieldControl has then already switched to the item's page.
        If m_bAutomaticFocus Or oVerItem.PageIndex = m_CurrentPage Then
            m_bAutomaticZoneAdd = True
            Dim oZone As MpsSelectionZone = m_DocViewer.Zones.Append(oVerItem.Left, oVerItem.Top, oVerItem.Width, oVerItem.Height, "")
            m_bAutomaticZoneAdd = False

            ' The zone's fill colour shows the item's verified state.
            If oVerItem.Verified Then
                oZone.BackgroundColor = m_ViewerHighlightColorVerified
            Else
                oZone.BackgroundColor = m_ViewerHighlightColorNotVerified
            End If

            oZone.BorderVisible = False
            oZone.Transparent = True

            ' Only with automatic focus does the viewer scroll to bring the zone into view.
            If m_bAutomaticFocus Then
                m_DocViewer.MakeRectangleVisible(oZone.Left, oZone.Top, oZone.Width, oZone.Height, 120)
            End If
        End If
    End Sub

    Private Sub SetColors()
        ' Skipped in the designer, so the designer keeps its own colours.
        If Me.DesignMode Then
            Exit Sub
        End If

        UltraDockManager1.SplitterBarAppearance.BackColor = SPLITTER_BACK_COLOR
        Viewer.BackColor = SPLITTER_BACK_COLOR
    End Sub

    ''' <summary>
    ''' A Tag of xvoFields reads from the XDoc's fields, and any other Tag value reads from the
    ''' folder's fields. Returns Nothing when the needed document or folder is not loaded.
    ''' </summary>
    Private Function GetVerItem(ByVal c As Control) As ICscXDocVerificationItem
        Dim vo As CscValidationItemOwnerType = CType(c.Tag, CscValidationItemOwnerType)

        If (vo = CscValidationItemOwnerType.xvoFields) Then
            If m_oXDoc Is Nothing Then
                Return Nothing
            End If
            Return CType(m_oXDoc.Fields.ItemByName(CleanName(c.Name)), ICscXDocVerificationItem)
        Else
            If m_oXFolder Is Nothing Then
                Return Nothing
            End If
            Return CType(m_oXFolder.Fields.ItemByName(CleanName(c.Name)), ICscXDocVerificationItem)
        End If

    End Function

    ''' <summary>
    ''' Disabled field controls keep their current colour, and only enabled field items are reset.
    ''' </summary>
    Private Sub SetAllFieldBackColorsToWhite()
        For Each p In m_Panels
            For Each c As Control In p.Controls
                If (IsFieldValItem(c) And c.Enabled) Then
                    c.BackColor = Color.White
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' All enabled fields are reset to white before this control is highlighted, so only one field
    ''' stands out.
    ''' </summary>
    Private Sub UpdateFieldControl(ByVal oFieldControl As Control)

        Dim oVerItem As ICscXDocVerificationItem = GetVerItem(oFieldControl)

        If oVerItem Is Nothing Then
            Exit Sub
        End If

        SetAllFieldBackColorsToWhite()
        oFieldControl.BackColor = CELL_HIGHLIGHT_COLOR

        If m_bAutomaticFocus Then
            Dim bRefreshXDoc As Boolean = False
            ' An item with PageIndex -1 is treated as page 0. For example, selecting an item on
            ' page 2 while page 0 is shown sets m_CurrentPage to 2 and redraws.
            If (oVerItem.PageIndex = -1) Then
                If (m_CurrentPage <> 0) Then
                    m_CurrentPage = 0
                    bRefreshXDoc = True
                End If

            ElseIf (m_CurrentPage <> oVerItem.PageIndex) Then
                m_CurrentPage = oVerItem.PageIndex
                bRefreshXDoc = True
            End If

            If (bRefreshXDoc) Then
                ' DisplayXDoc clears all zones, so the field's zone must be added afterwards by
                ' DisplayField.
                DisplayXDoc()
            End If
        End If

        UpdateIcon(oVerItem)

        DisplayField(oVerItem)

        UpdateErrorMessage(oVerItem)

    End Sub

    ''' <summary>
    ''' Returns True only for a disabled VerificationTextBox, which DisplayForm creates for ReadOnly
    ''' fields. Display-only fields and Nothing give False.
    ''' </summary>
    Private Function IsVerControlReadonly(ByVal c As Control) As Boolean
        If (c Is Nothing) Then
            Return False
        End If

        Return (IsVerificationTextbox(c) AndAlso (Not CType(c, VerificationTextBox).Enabled))
    End Function
#End Region 'Private Methods

End Class
