' Shows the line structure of a table's master line item in a viewer, lets the user mark
' individual lines optional by clicking them, and edits the item's registration settings:
' anchor-based, automatic, and the many-comments flag. The caller first supplies viewer, project,
' class, design document and table locator index, then calls Init or SetImage. Both run
' DisplayMasterItem, InitRegistration, InitAnchorLocCombo and InitAutomaticSettings to copy the
' master item into the controls. m_bDuringLoad keeps the change handlers from writing those values
' back while Init fills them. User edits are written straight into the master item and announced
' with Modified. The refresh button runs the anchor locator and reports the result through
' AnchorLocatorRefreshed.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.XDoc.Extensions
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Image.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Project.Extensions
Imports Galtarix.Cascade.TableLoc
Imports Galtarix.Cascade.TableLoc.Extensions
Imports Galtarix.Locator
Imports Galtarix.Locator.Extensions
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared
Imports Galtarix.Transformation

''' <summary>
''' User interface program layer control representing master item. It contains line viewer node and manages mouse 
''' events in it.
''' </summary>
Partial Public Class ctlMasterItem
    ''' <summary>
    ''' This event is raised when user modifies master item content
    ''' </summary>
    Public Event Modified()
    ''' <summary>
    ''' This event is raised whenever the anchor locator is refreshed and the table locator needs to be refreshed too
    ''' </summary>
    Public Event AnchorLocatorRefreshed(ByVal anchorName As String)
    ''' <summary>
    ''' Added to and subtracted from the master item rectangle in DisplayLines; at zero the word
    ''' search uses exactly the item's own rectangle.
    ''' </summary>
    Private Const OFFSET As Integer = 0
    Private m_oDesignXDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private m_oProject As CscProject
    Private m_oClass As CscClass
    Private m_bUpdating As Boolean = True
    Private m_oMasterItem As CscXDocTableLineItemTemplate
    ''' <summary>
    ''' Index of the viewer zone under the mouse, or -1 when the pointer is over no zone; a click at
    ''' -1 is ignored.
    ''' </summary>
    Private m_MouseOverZone As Integer = -1
    Private m_bTraining As Boolean = False
    Private m_oViewer As IDocViewer
    Private m_oXDocSample As Galtarix.Cascade.XDoc.CscXDocument
    Private m_oTableLoc As CscTableLocator
    ''' <summary>
    ''' True from construction until Init finishes; the value-changed, checked-changed and selection
    ''' handlers return early while it is set, so filling controls from the model neither writes
    ''' back nor raises Modified.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    ''' <summary>
    ''' Position of the table locator among the class locators; only regular-expression locators
    ''' with a lower index qualify as anchors.
    ''' </summary>
    Private m_TableLocIndex As Integer

    Public Sub New()
        InitializeComponent()
        ' SupportsTransparentBackColor must be enabled before assigning a transparent BackColor,
        ' otherwise Windows Forms rejects the assignment.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Method sets viewer that is used for displaying
    ''' </summary>
    Public Sub SetViewer(ByVal oViewer As IDocViewer)
        m_oViewer = oViewer
    End Sub

    ''' <summary>
    ''' Set table locator index
    ''' </summary>
    Public Sub SetTableLocIndex(ByVal locIndex As Integer)
        m_TableLocIndex = locIndex
    End Sub

    ''' <summary>
    ''' Method sets training mode
    ''' </summary>
    Public Sub SetTrainingMode(ByVal bTraining As Boolean)
        m_bTraining = bTraining
    End Sub

    ''' <summary>
    ''' Set design XDoc to be used in this control
    ''' </summary>
    Public Sub SetDesignXDoc(ByVal oDesignXDoc As Galtarix.Cascade.XDoc.CscXDocument)
        m_oDesignXDoc = oDesignXDoc
    End Sub

    ''' <summary>
    ''' Method initializes control and assigns it master item
    ''' </summary>
    ''' <param name="oMasterItem">Master item object</param>
    Public Sub Init(ByVal oTableLoc As CscTableLocator, ByVal oMasterItem As CscXDocTableLineItemTemplate)
        ' Init sets the flag itself, so repeated calls are also shielded from write-back until the
        ' last step below completes.
        m_bDuringLoad = True
        m_oMasterItem = oMasterItem
        m_oTableLoc = oTableLoc
        DisplayMasterItem()

        InitRegistration()
        InitAnchorLocCombo()
        InitAutomaticSettings()
        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' Method clears control - removes displayed lines and viewer content
    ''' </summary>
    Public Sub Clear()
        ' The handler is detached while the checkbox is reset, otherwise it would copy False into
        ' the master item and raise Modified for a change the user never made.
        m_bUpdating = True
        m_MouseOverZone = -1
        txtLines.Clear()
        LineViewer.Zones.Clear()
        LineViewer.Clear()
        RemoveHandler chkManyComments.CheckedChanged, AddressOf chkManyComments_CheckedChanged
        chkManyComments.Checked = False
        AddHandler chkManyComments.CheckedChanged, AddressOf chkManyComments_CheckedChanged
        lblHint.Visible = True

        m_bUpdating = False

        ' Greys out the registration controls and clears any error icon left from an earlier
        ' refresh.
        DisableAll()
    End Sub

    Private Sub DisplayMasterItem()
        Dim iLineCnt As Integer

        m_bUpdating = True

        ' With no master item only the hint is shown; the registration controls keep their current
        ' state.
        If m_oMasterItem Is Nothing Then
            lblHint.Visible = True
        Else
            ' An empty rectangle or a negative page leaves the method early, with m_bUpdating
            ' still True and the viewer untouched.
            If m_oMasterItem.Width + m_oMasterItem.Height = 0 Then
                Exit Sub
            End If
            If m_oMasterItem.Page < 0 Then
                Exit Sub
            End If

            lblHint.Visible = False

            ' DisplayLines draws every zone as a required line, so stored optional flags are
            ' reapplied only when the found line count still matches; otherwise the item's line
            ' count is reset to what the document shows.
            iLineCnt = DisplayLines()
            If m_oMasterItem.GetLineCount <> iLineCnt Then
                m_oMasterItem.SetLineCount(iLineCnt)
            Else
                'refresh lines presentation
                ApplyLineStyles()
            End If
            UpdateLinesText()
            ' Assigning the stored value triggers the checked handler, but it finds no difference
            ' and raises nothing.
            chkManyComments.Checked = m_oMasterItem.ManyComments
            m_bUpdating = False
        End If
    End Sub

    Private Sub UpdateLinesText()
        Dim i As Integer
        Dim sOptLines As String

        sOptLines = ""
        For i = 0 To m_oMasterItem.GetLineCount() - 1
            If m_oMasterItem.IsLineOptional(i) Then
                If sOptLines.Length > 0 Then
                    sOptLines = sOptLines & "; "
                End If
                sOptLines = sOptLines & (i + 1).ToString()
            End If
        Next

        txtLines.Text = sOptLines
    End Sub

    Private Sub ClearLineViewer()
        LineViewer.Zones.Clear()
        LineViewer.Clear()
    End Sub

    ''' <summary>
    ''' Method sets image in control to be viewed
    ''' </summary>
    ''' <param name="oImg">Image to be displayed</param>
    Public Sub SetImage(ByVal oImg As CscImage)
        ' A missing image or one with zero area only empties the viewer; the master item display
        ' is not refreshed.
        If oImg Is Nothing OrElse oImg.Width * oImg.Height = 0 Then
            ClearLineViewer()
            Exit Sub
        End If

        LineViewer.Document = oImg
        LineViewer.ZoomMode = MpsZoomMode.mpsZoomNone

        DisplayMasterItem()
        InitRegistration()
        InitAnchorLocCombo()
        InitAutomaticSettings()
    End Sub

    ''' <summary>
    ''' Method sets project, which is under construction
    ''' </summary>
    Public Sub SetProject(ByVal oProj As CscProject)
        m_oProject = oProj
    End Sub

    ''' <summary>
    ''' Method sets class that owns the master item
    ''' </summary>
    Public Sub SetClass(ByVal oClass As CscClass)
        m_oClass = oClass
    End Sub

    ''' <summary>
    ''' Method returns design XDoc if possible. Otherwise it returns the sample document of the class.
    ''' </summary>
    Private Function GetDesignDoc() As Galtarix.Cascade.XDoc.CscXDocument
        ' Without an explicit design document, falls back to the project's sample document for the
        ' class, which requires SetProject and SetClass to have been called.
        If m_oDesignXDoc Is Nothing Then
            Return m_oProject.GetSampleDoc2(m_oClass.Name, 0, "Table_")
        End If

        Return m_oDesignXDoc
    End Function

    Private Sub OnXDocument_LoadProtectedXDoc(ByRef cscDecryptionToken As CscDecryptionToken)
        UnlockEncryptionKey.AuthorizeAndUnlock(cscDecryptionToken)
    End Sub

    ''' <summary>
    ''' Method displays lines for zone, that represent X/Y coords
    ''' </summary>
    Private Function DisplayLines() As Integer
        ' Creates one zone per distinct text line that has at least one word inside the master
        ' item rectangle and returns the number of lines found. Zone positions are relative to the
        ' item's top edge and span its full width; e.g. item Top 500 and a text line at Top 520
        ' with Height 30 give a zone at y 20, height 30. The zone index is later used directly as
        ' the master item's line index.
        If m_oMasterItem Is Nothing Then
            Return 0
        End If

        Dim oDesignDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim oWords As CscXDocWords
        Dim oWord As CscXDocWord
        Dim oPrevLine As CscXDocTextLine
        Dim i As Integer
        Dim oLines As New List(Of Integer)

        LineViewer.Zones.Clear()

        oDesignDoc = GetDesignDoc()
        If oDesignDoc Is Nothing Then
            ' Without a document the stored count is returned, so DisplayMasterItem leaves the
            ' line count unchanged.
            Return m_oMasterItem.GetLineCount()
        End If
        If oDesignDoc.IsProtected Then
            GetDecryptXDoc(oDesignDoc)
        End If

        ' A document with no representations or no words yields zero lines, which
        ' DisplayMasterItem then stores if the count differs.
        If oDesignDoc.Representations.Count = 0 OrElse oDesignDoc.Words.Count = 0 Then
            Return 0
        End If

        oWords = oDesignDoc.GetWordsInRect(m_oMasterItem.Page, m_oMasterItem.Left - OFFSET, _
                                       m_oMasterItem.Top - OFFSET, m_oMasterItem.Width + OFFSET, _
                                       m_oMasterItem.Height + OFFSET)


        For i = 0 To oWords.Count - 1
            oWord = oWords.ItemByIndex(i)

            ' Several words of the same text line fall inside the rectangle; only the first one
            ' adds a zone.
            If Not oLines.Contains(oWord.LineIndex) Then
                oLines.Add(oWord.LineIndex)

                oPrevLine = oDesignDoc.TextLines.ItemByIndex(oWord.LineIndex)

                Dim z As MpsSelectionZone = LineViewer.Zones.Append(0, oPrevLine.Top - m_oMasterItem.Top, m_oMasterItem.Width, oPrevLine.Height)
                ApplyLineStyle(z, False)
            End If
        Next

        Return oLines.Count
    End Function

    Private Sub ApplyLineStyles()
        Dim i As Integer

        For i = 0 To m_oMasterItem.GetLineCount() - 1
            ' Stored lines beyond the number of drawn zones are skipped, since they have no zone
            ' to style.
            If i < LineViewer.Zones.Count Then
                ApplyLineStyle(LineViewer.Zones.Item(i), m_oMasterItem.IsLineOptional(i))
            End If
        Next
    End Sub

    Private Sub ApplyLineStyle(ByRef z As MpsSelectionZone, ByVal bOptional As Boolean)
        If bOptional Then
            ' Optional lines get a paler tint than required ones, so a toggle is visible
            ' immediately.
            z.BackgroundColor = CType(RGB(224, 250, 202), UInteger)
        Else
            z.BackgroundColor = CType(RGB(181, 250, 124), UInteger)
        End If

        z.BorderVisible = False
        z.Transparent = True
    End Sub

    Private Sub LineViewer_MouseMoveEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseMoveEvent) Handles LineViewer.MouseMoveEvent
        m_MouseOverZone = e.zoneIndex
    End Sub

    Private Sub LineViewer_MouseDownEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseDownEvent) Handles LineViewer.MouseDownEvent
        If m_MouseOverZone = -1 Then
            Exit Sub
        End If

        ' Each click flips the optional flag of the clicked line and restyles only that zone, then
        ' refreshes the text list.
        If m_oMasterItem.IsLineOptional(m_MouseOverZone) Then
            m_oMasterItem.SetLineOptional(m_MouseOverZone, False)
            ApplyLineStyle(LineViewer.Zones.Item(m_MouseOverZone), False)
        Else
            m_oMasterItem.SetLineOptional(m_MouseOverZone, True)
            ApplyLineStyle(LineViewer.Zones.Item(m_MouseOverZone), True)
        End If

        RaiseEvent Modified()
        UpdateLinesText()
    End Sub

    Private Sub chkManyComments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkManyComments.CheckedChanged
        If m_oMasterItem Is Nothing Then
            Exit Sub
        End If

        ' Compared first so a programmatic assignment of the same value does not mark the item
        ' modified.
        If (m_oMasterItem.ManyComments <> chkManyComments.Checked) Then
            m_oMasterItem.ManyComments = chkManyComments.Checked
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Localizes form according to current culture
    ''' </summary>
    Private Sub InitLocalization()
        SetTooltip(UltraToolTipManager1, chkManyComments, ctlMasterItem_lng.TTH_ManyComments, ctlMasterItem_lng.TTT_ManyComments, Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, btnRefresh, ctlMasterItem_lng.TTH_RefreshTheLocator, ctlMasterItem_lng.TTT_RefreshTheLocator, Infragistics.Win.ToolTipImage.Info)
    End Sub

    Private Sub ctlMasterItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitLocalization()
    End Sub

    ''' <summary>
    ''' A locator qualifies as an anchor only if it exists in the class, uses the RegularExpressions
    ''' method and precedes the table locator; e.g. with the table locator at index 4, a regex
    ''' locator at index 2 qualifies and one at index 5 does not.
    ''' </summary>
    Private Function AnchorLocatorExists(ByVal LocName As String) As Boolean
        If Not m_oClass Is Nothing Then
            If m_oClass.Locators.ItemExists(LocName) Then
                Dim oLoc As CscLocatorDef
                oLoc = m_oClass.Locators.ItemByName(LocName)
                Dim oMethod As ICscExtractionMethod = oLoc.LocatorMethod
                If Not oMethod Is Nothing AndAlso oMethod.Name = "RegularExpressions" AndAlso oLoc.Index < m_TableLocIndex Then
                    ' hooray, anchor exists
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    Private Sub InitRegistration()
        If m_oMasterItem Is Nothing Then
            Exit Sub
        End If

        m_oXDocSample = GetDesignDoc()

        ' Without a rectangle or a document, registration cannot be configured, so all its
        ' controls are disabled.
        If m_oMasterItem.Width + m_oMasterItem.Height = 0 Or m_oXDocSample Is Nothing Then
            DisableAll()
            Exit Sub
        End If

        chkAnchor.Enabled = True
        chkAutomatic.Enabled = True

        ' Each group box is enabled only while its registration mode is on.
        chkAnchor.Checked = m_oMasterItem.RegistrationAnchor
        ugbAnchor.Enabled = m_oMasterItem.RegistrationAnchor

        chkAutomatic.Checked = m_oMasterItem.RegistrationAutomatic
        ugbAuto.Enabled = m_oMasterItem.RegistrationAutomatic

        Dim pos As Integer = m_oMasterItem.AnchorLocatorPosition
    End Sub

    Private Sub InitAnchorLocCombo()
        Dim i As Integer

        If m_oMasterItem Is Nothing Then
            Exit Sub
        End If

        cmbAnchorLoc.Items.Clear()
        ' m_oClass is used without a null check here, so SetClass must precede Init or SetImage.
        If Not m_oClass.Locators Is Nothing Then
            For i = 0 To m_oClass.Locators.Count - 1
                If AnchorLocatorExists(m_oClass.Locators.ItemByIndex(i).Name) Then
                    cmbAnchorLoc.Items.Add(m_oClass.Locators.ItemByIndex(i).Name)

                    ' The stored anchor is selected only if it still qualifies; otherwise no entry
                    ' matches it.
                    If m_oClass.Locators.ItemByIndex(i).Name = m_oMasterItem.AnchorLocatorName Then
                        cmbAnchorLoc.SelectedIndex = cmbAnchorLoc.Items.Count - 1
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub InitAutomaticSettings()
        If m_oMasterItem Is Nothing Then
            Exit Sub
        End If

        ' Confidence is stored as a fraction and shown as a percentage, e.g. 0.85 appears as 85.
        nudMinRegConf.Value = CType(m_oMasterItem.MinRegConfidence, Decimal) * 100
        nudMaxHorOff.Value = CType(m_oMasterItem.MaxHorizontalOffset, Decimal)
        nudMaxVerOff.Value = CType(m_oMasterItem.MaxVerticalOffset, Decimal)

    End Sub

    Private Sub cmbAnchorLoc_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAnchorLoc.SelectionChangeCommitted

        If cmbAnchorLoc.SelectedItem Is Nothing Or m_bDuringLoad Then
            Exit Sub
        End If

        ' Only the name is stored; the anchor position is recomputed when the user presses
        ' refresh, as the message says.
        m_oMasterItem.AnchorLocatorName = cmbAnchorLoc.Value
        MsgBox(ctlMasterItem_lng.PressRefresh, MsgBoxStyle.OkOnly, AppTitle)
        RaiseEvent Modified()

    End Sub

    Private Sub DisableAll()
        chkAnchor.Enabled = False
        chkAutomatic.Enabled = False
        ugbAnchor.Enabled = False
        ugbAuto.Enabled = False
        ErrorProvider1.SetError(btnRefresh, "")
    End Sub

    Private Sub ExecuteAnchorLocator()
        Dim sErr As String = String.Empty

        ' With anchor registration off, refresh does nothing and raises no event.
        If Not m_oMasterItem.RegistrationAnchor Then
            Exit Sub
        End If

        ' Reset first so the position stays -1 whenever the anchor is missing or finds nothing.
        m_oMasterItem.AnchorLocatorPosition = -1

        If Me.AnchorLocatorExists(m_oMasterItem.AnchorLocatorName) Then
            ' yes, use it
            If Not m_oXDocSample Is Nothing Then
                ' Locate line anchor
                If Not SetAnchorLocatorPosition() Then
                    sErr = String.Format(ctlMasterItem_lng.InvalidAnchorLocator, m_oMasterItem.AnchorLocatorName)
                End If
            End If
        Else
            ' A stored name that no longer qualifies is cleared, and the item is marked modified
            ' because its content changed.
            If m_oMasterItem.AnchorLocatorName <> "" Then
                m_oMasterItem.AnchorLocatorName = ""
                RaiseEvent Modified()
            End If
            sErr = ctlMasterItem_lng.MissingAnchorLocator
        End If

        ' A non-empty message places an error icon beside the refresh button; an empty one removes
        ' it.
        If (sErr.Length > 0) Then
            ErrorProvider1.SetError(btnRefresh, sErr)
            ErrorProvider1.SetIconAlignment(btnRefresh, ErrorIconAlignment.MiddleRight)
            ErrorProvider1.SetIconPadding(btnRefresh, 2)
        Else
            ErrorProvider1.SetError(btnRefresh, "")
        End If
        ' Raised after every anchor run, possibly with the cleared empty name.
        RaiseEvent AnchorLocatorRefreshed(m_oMasterItem.AnchorLocatorName)
    End Sub

    ''' <summary>
    ''' Common method to locate the anchor and set its position.
    ''' Returns true if anchor is found otherwise false.
    ''' </summary>
    ''' <returns>Returns true if anchor is found otherwise false.</returns>
    Private Function SetAnchorLocatorPosition() As Boolean
        Dim bFound As Boolean = False

        ' Locate runs on the sample document with the anchor locator's index; the left edge of its
        ' first alternative becomes the anchor position, and no alternative means not found.
        m_oClass.Locate(m_oXDocSample, m_oClass.Locators.ItemByName(m_oMasterItem.AnchorLocatorName).Index)
        If m_oXDocSample.Locators.ItemByName(m_oMasterItem.AnchorLocatorName).Alternatives.count > 0 Then
            m_oMasterItem.AnchorLocatorPosition = m_oXDocSample.Locators.ItemByName(m_oMasterItem.AnchorLocatorName).Alternatives.ItemByIndex(0).Left
            bFound = True
        End If

        Return bFound
    End Function

    Private Sub nudMinRegConf_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMinRegConf.ValueChanged
        If m_bDuringLoad Then
            Exit Sub
        End If

        ' Converts the percentage back to a fraction, e.g. 85 becomes 0.85.
        m_oMasterItem.MinRegConfidence = CType(nudMinRegConf.Value / 100, Double)
        RaiseEvent Modified()
    End Sub

    Private Sub nudMaxHorOff_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMaxHorOff.ValueChanged
        If m_bDuringLoad Then
            Exit Sub
        End If

        m_oMasterItem.MaxHorizontalOffset = CType(nudMaxHorOff.Value, Double)
        RaiseEvent Modified()
    End Sub

    Private Sub nudMaxVerOff_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMaxVerOff.ValueChanged
        If m_bDuringLoad Then
            Exit Sub
        End If

        m_oMasterItem.MaxVerticalOffset = CType(nudMaxVerOff.Value, Double)
        RaiseEvent Modified()
    End Sub

    Private Sub chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchor.CheckedChanged, chkAutomatic.CheckedChanged
        If m_bDuringLoad Then
            Exit Sub
        End If

        ' One handler serves both checkboxes, and sender selects which registration mode to
        ' update.
        If sender Is chkAnchor Then
            ugbAnchor.Enabled = chkAnchor.Checked
            m_oMasterItem.RegistrationAnchor = chkAnchor.Checked
            ugbAnchor.Enabled = chkAnchor.Checked
            m_oMasterItem.RegistrationAnchor = chkAnchor.Checked
        End If

        If sender Is chkAutomatic Then
            ugbAuto.Enabled = chkAutomatic.Checked
            m_oMasterItem.RegistrationAutomatic = chkAutomatic.Checked
        End If

        ' Raised for either checkbox, even when the sender matched neither branch.
        RaiseEvent Modified()

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Refresh only recomputes the anchor; line zones and other settings are not reloaded.
        ExecuteAnchorLocator()
    End Sub

End Class
