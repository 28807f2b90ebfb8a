' Lets the user define a text anchor by running OCR over the whole page in the shared viewer with
' a chosen recognition profile, then matching a keyword against the recognized characters at a
' percentage threshold. The keyword comes from the text box, from a rubberband zone drawn in the
' viewer, or from a lasso drag, and words under the mouse are highlighted as hover zones.
' Initialize must run first because it wires the viewer events and loads the proxy values and
' profile, and Deinitialize removes those handlers again. Edits go into the anchor-type proxy, and
' Save copies them into the general proxy. Changing the profile, zone coordinates, page or cleanup
' profiles discards the OCR result until the refresh button is pressed.
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Locator.AdvZone.Globals
Imports Galtarix.Cascade.Forms
Imports Galtarix.Memphis.Forms
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.XDoc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Memphis.Viewer
Imports System.Drawing
Imports Galtarix.Memphis.FR
Imports Galtarix.Memphis.RecoStar
Imports Galtarix.Recognizer
Public Class ctlTextAnchorType
    Implements IAnchorPropertiesControl

#Region "Inner Types"

    ''' <summary>
    ''' One run of non-space recognized characters. Position is the union rectangle of those
    ''' characters in document coordinates, which is what the mouse handlers compare against after
    ''' Client2Doc.
    ''' </summary>
    Public Class RecognitionWord
        Public Position As Rectangle
        Public Word As String
    End Class

#End Region

#Region "Class Member"

    ''' <summary>
    ''' Working copy that every edit in this control writes to; Save copies it into
    ''' _anchorZoneGeneralProxy.
    ''' </summary>
    Private _anchorTypeProxy As AnchorZoneProxy = Nothing
    Private _anchorZoneGeneralProxy As AnchorZoneProxy = Nothing
    ''' <summary>
    ''' Viewer owned by the host. Initialize changes its edit settings and attaches handlers, and
    ''' Deinitialize detaches only the handlers.
    ''' </summary>
    Private _viewer As AxMpsViewer = Nothing
    ''' <summary>
    ''' Holds the match results of the last MatchText call; ResetTextFinder clears it.
    ''' </summary>
    Private ReadOnly _textFinder As MpsTextFinder = New MpsTextFinder()
    ''' <summary>
    ''' True means the next ZoneAdded event comes from a user rubberband. Code sets it False around
    ''' its own Zones.Append calls so OnViewerZoneAdded leaves those zones alone.
    ''' </summary>
    Private _zoneCreatedByLasso As Boolean = True
    ''' <summary>
    ''' While True, the value-changed handlers ignore programmatic changes to the combo, threshold
    ''' and keyword box.
    ''' </summary>
    Private _isInitializing As Boolean = True
    Private _currentRecognitionProfile As IMpsZoneRecogProfile = Nothing
    ''' <summary>
    ''' Passed to Recognize as the confidence argument.
    ''' </summary>
    Private Const RECOGNITION_CONFIDENCE As Double = 0.0
    Private _recognitionString As String = String.Empty
    ''' <summary>
    ''' OCR characters of the whole page. Nothing after ResetTextFinder marks the result as stale,
    ''' so TryMatch and the lasso code then do nothing.
    ''' </summary>
    Private _recognitionXDocChars As CscXDocChars = New CscXDocChars()
    ''' <summary>
    ''' Built from _recognitionXDocChars by CreateWordInformation and used only for hover
    ''' highlighting.
    ''' </summary>
    Private _recognitionWords As List(Of RecognitionWord) = New List(Of RecognitionWord)()
    ''' <summary>
    ''' Set on a left mouse down inside the document and cleared on left mouse up. While set, mouse
    ''' moves fill the keyword box instead of highlighting words.
    ''' </summary>
    Private _lassoStarted As Boolean = False
    Private _lassoStartingPoint As Point = New Point()
    ''' <summary>
    ''' Set when a lasso starts, so that one later Escape can restore the keyword stored in the
    ''' proxy.
    ''' </summary>
    Private _resetKeywordText As Boolean = False
    ''' <summary>
    ''' Reported through IsInvalid. Set whenever the error label shows a warning and cleared only
    ''' after a successful match.
    ''' </summary>
    Private _isInvalid As Boolean
    Private _recognitionProfilesWrapper As RecognitionProfilesWrapper

#End Region

#Region "Construction"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

#Region "Public Interface"

    Public ReadOnly Property Modified As Boolean Implements IAnchorPropertiesControl.Modified
        Get
            Return _anchorTypeProxy.IsModified
        End Get
    End Property

    Public ReadOnly Property IsInvalid As Boolean Implements IAnchorPropertiesControl.IsInvalid
        Get
            Return _isInvalid
        End Get
    End Property

    ''' <summary>
    ''' The order matters here. _isInitializing stays True while the threshold, keyword box and
    ''' combo are filled so their change handlers don't fire, and it is cleared before the profile
    ''' check and the immediate full-page OCR in RefreshAnchorResults.
    ''' </summary>
    Public Sub Initialize(cscProject As CscProject, advZoneLoc As CscAdvZoneLocator,
                          ByRef anchorTypeProxy As AnchorZoneProxy, ByRef anchorZoneGeneralProxy As AnchorZoneProxy,
                          ByRef viewer As AxMpsViewer) Implements IAnchorPropertiesControl.Initialize
        _isInitializing = True
        _anchorTypeProxy = anchorTypeProxy
        _anchorZoneGeneralProxy = anchorZoneGeneralProxy

        _viewer = viewer
        ' Only rubberband insertion and zoom are left to the user; moving, resizing, selecting and
        ' deleting zones are disabled because every zone here is generated by code.
        _viewer.AllowDeletion = False
        _viewer.AllowInsert = True
        _viewer.RubberbandMode = True
        _viewer.AllowMove = False
        _viewer.AllowResize = False
        _viewer.AllowSelection = False
        _viewer.AllowZoom = True
        _viewer.ShowLabelBelow = True
        AddHandler _viewer.ZoneAdded, AddressOf OnViewerZoneAdded
        AddHandler _viewer.MouseMoveEvent, AddressOf OnViewerMouseMoveEvent
        AddHandler _viewer.MouseDownEvent, AddressOf OnViewerMouseDownEvent
        AddHandler _viewer.MouseUpEvent, AddressOf OnViewerMouseUpEvent
        AddHandler _viewer.KeyDownEvent, AddressOf OnViewerKeyDownEvent

        ToolTipManager.ToolTipTextStyle = ToolTipTextStyle.Formatted

        ' general threshold info tool tip
        Dim strTextThresholdInfoTip As String = My.Resources.Anchoring_lng.TTI_Threshold
        Dim ttiThresholdInfo As UltraToolTipInfo = New UltraToolTipInfo("TTI_Header", ToolTipImage.Info, strTextThresholdInfoTip, DefaultableBoolean.True)
        ToolTipManager.SetUltraToolTip(numThreshold, ttiThresholdInfo)
        ToolTipManager.SetUltraToolTip(lblThreshold, ttiThresholdInfo)
        ToolTipManager.SetUltraToolTip(lblPercent, ttiThresholdInfo)

        ' tooltip for refresh button
        Dim strTextRefreshButton As String = My.Resources.Anchoring_lng.TTI_Refresh
        Dim ttiRefreshButton As UltraToolTipInfo = New UltraToolTipInfo("TTI_Header", ToolTipImage.Info, strTextRefreshButton, DefaultableBoolean.True)
        ToolTipManager.SetUltraToolTip(btnRecognizeSearchZone, ttiRefreshButton)

        _recognitionProfilesWrapper = New RecognitionProfilesWrapper(cscProject.RecogProfiles)
        ' -1 means no profile was chosen yet. The default zone OCR profile is then used and its ID
        ' is written back into the proxy.
        If _anchorTypeProxy.RecogProfileId = -1 Then
            _currentRecognitionProfile = _recognitionProfilesWrapper.RecognitionProfiles.ItemByID(
                _recognitionProfilesWrapper.RecognitionProfiles.DefaultProfileIdZrOcr)
            _anchorTypeProxy.RecogProfileId = _recognitionProfilesWrapper.RecognitionProfiles.DefaultProfileIdZrOcr
        Else
            _currentRecognitionProfile =
                CType(
                    _recognitionProfilesWrapper.RecognitionProfiles.ItemByID(_anchorTypeProxy.RecogProfileId),
                    IMpsZoneRecogProfile)
        End If
        ' The threshold is kept as a whole percentage; TryMatch divides it by 100.
        numThreshold.Value = CDec(_anchorTypeProxy.Threshold)
        txtAnchorKeyword.Text = _anchorTypeProxy.Keyword


        InitRecogProfilesCombo()
        _viewer.Zones.Clear()

        _isInitializing = False

        CheckRecogProfileForCriticalSettings(_currentRecognitionProfile)
        RefreshAnchorResults()
    End Sub

    ''' <summary>
    ''' Viewer settings changed in Initialize are not restored here.
    ''' </summary>
    Public Sub Deinitialize() Implements IAnchorPropertiesControl.Deinitialize
        RemoveHandler _viewer.ZoneAdded, AddressOf OnViewerZoneAdded
        RemoveHandler _viewer.MouseMoveEvent, AddressOf OnViewerMouseMoveEvent
        RemoveHandler _viewer.MouseDownEvent, AddressOf OnViewerMouseDownEvent
        RemoveHandler _viewer.MouseUpEvent, AddressOf OnViewerMouseUpEvent
        RemoveHandler _viewer.KeyDownEvent, AddressOf OnViewerKeyDownEvent
    End Sub

    ''' <summary>
    ''' Copies keyword, profile, threshold and matched rectangle into the general proxy. The center
    ''' coordinates are always zeroed for this anchor type.
    ''' </summary>
    Public Sub Save() Implements IAnchorPropertiesControl.Save
        ' Save data
        _anchorZoneGeneralProxy.AnchorType = _anchorTypeProxy.AnchorType
        _anchorZoneGeneralProxy.Keyword = _anchorTypeProxy.Keyword
        _anchorZoneGeneralProxy.RecogProfileId = _anchorTypeProxy.RecogProfileId
        _anchorZoneGeneralProxy.Threshold = _anchorTypeProxy.Threshold
        _anchorZoneGeneralProxy.AnchorLeft = _anchorTypeProxy.AnchorLeft
        _anchorZoneGeneralProxy.AnchorTop = _anchorTypeProxy.AnchorTop
        _anchorZoneGeneralProxy.AnchorWidth = _anchorTypeProxy.AnchorWidth
        _anchorZoneGeneralProxy.AnchorHeight = _anchorTypeProxy.AnchorHeight
        _anchorZoneGeneralProxy.AnchorCenterX = 0
        _anchorZoneGeneralProxy.AnchorCenterY = 0
    End Sub

    ''' <summary>
    ''' Find does nothing for this anchor type, and GetAnchorMinMax leaves its ByRef arguments as
    ''' the caller passed them.
    ''' </summary>
    Public Sub Find() Implements IAnchorPropertiesControl.Find
    End Sub

    ''' <summary>
    ''' Moving the anchor zone, switching page or changing cleanup profiles all make the previous
    ''' OCR result stale, so all three reset.
    ''' </summary>
    Public Sub OnChangeAnchorZoneCoordinates() Implements IAnchorPropertiesControl.OnChangeAnchorZoneCoordinates
        ResetTextFinder()
    End Sub


    Public Sub OnChangeAnchorZonePageIndex() _
        Implements IAnchorPropertiesControl.OnChangeAnchorZonePageIndex
        ResetTextFinder()
    End Sub

    Public Sub OnChangeAnchorZoneImageCleanupProfiles() _
        Implements IAnchorPropertiesControl.OnChangeAnchorZoneImageCleanupProfiles
        ResetTextFinder()
    End Sub

    Public Event ShowHelp As IAnchorPropertiesControl.ShowHelpEventHandler Implements IAnchorPropertiesControl.ShowHelp

    Public Sub GetAnchorMinMax(ByRef minWidthInMilliMeter As Double, ByRef maxWidthInMilliMeter As Double,
                               ByRef minHeightInMilliMeter As Double, ByRef maxHeightInMilliMeter As Double) _
        Implements IAnchorPropertiesControl.GetAnchorMinMax

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Discards the OCR result and disables the keyword and threshold inputs until the refresh
    ''' button runs RefreshAnchorResults again. The viewer zones are cleared and a refresh warning
    ''' is shown.
    ''' </summary>
    Private Sub ResetTextFinder()
        _recognitionXDocChars = Nothing
        _recognitionString = String.Empty
        _textFinder.Clear()

        btnRecognizeSearchZone.Enabled = True

        txtAnchorKeyword.Enabled = False
        lbKeyword.Enabled = False
        numThreshold.Enabled = False
        _viewer.Zones.Clear()
        _isInvalid = True
        lblErrorText.Text = My.Resources.Anchoring_lng.WARNING_RefreshAnchorResult
        lblErrorText.Visible = True
        lblErrorIcon.Visible = True
    End Sub

    ''' <summary>
    ''' Recognizes the full document rectangle from (0,0) to image width and height. Exceptions are
    ''' swallowed, so the Finally block always builds words, re-enables the inputs, disables the
    ''' refresh button and runs TryMatch. After a failed OCR the empty character list makes TryMatch
    ''' show the no-results error.
    ''' </summary>
    Private Sub RefreshAnchorResults()
        Dim curCursor As Cursor = Cursor
        Cursor = Cursors.WaitCursor
        Dim zoneRecognizing As New MpsZoneRecognizing
        Try
            Dim image As CscImage = _viewer.Document

            _recognitionXDocChars = New CscXDocChars()
            zoneRecognizing.Recognize(image, _currentRecognitionProfile, 0, 0,
                                      image.Width, image.Height, _recognitionString,
                                      RECOGNITION_CONFIDENCE, _recognitionXDocChars)
        Catch excp As Exception
        Finally
            ' The COM recognizer is released even when Recognize throws.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(zoneRecognizing)
            CreateWordInformation()
            txtAnchorKeyword.Enabled = True
            lbKeyword.Enabled = True
            btnRecognizeSearchZone.Enabled = False
            numThreshold.Enabled = True
            TryMatch()
            Cursor = curCursor
        End Try
    End Sub

    ''' <summary>
    ''' Splits the characters on single space characters. For example, chars A, B, space, space, C
    ''' give the words "AB" and "C". A group is flushed only when it is non-empty, so repeated
    ''' spaces create no empty words, and the trailing group is flushed after the loop.
    ''' </summary>
    Private Sub CreateWordInformation()
        _recognitionWords = New List(Of RecognitionWord)

        Dim helperXDocChars As CscXDocChars = New CscXDocChars()

        For i As Integer = 0 To _recognitionXDocChars.Count - 1
            If _recognitionXDocChars(i).Text = " " Then
                If helperXDocChars.Count > 0 Then
                    AddRecognitionWord(helperXDocChars)
                    helperXDocChars = New CscXDocChars()
                End If
            Else
                helperXDocChars.Append(_recognitionXDocChars(i))
            End If
        Next

        If helperXDocChars.Count > 0 Then
            AddRecognitionWord(helperXDocChars)
        End If
    End Sub

    ''' <summary>
    ''' Uses the group's own Left, Top, Width and Height as the word rectangle.
    ''' </summary>
    Private Sub AddRecognitionWord(ByVal helperXDocChars As CscXDocChars)
        Dim newWord As New RecognitionWord
        newWord.Word = helperXDocChars.Text
        newWord.Position = New Rectangle(helperXDocChars.Left, helperXDocChars.Top,
                                         helperXDocChars.Width, helperXDocChars.Height)
        _recognitionWords.Add(newWord)
    End Sub

    ''' <summary>
    ''' Returns the first word in list order whose rectangle contains the point. Rectangle.Contains
    ''' excludes the right and bottom edges.
    ''' </summary>
    Private Function GetWordAtPoint(ByVal point As Point) As RecognitionWord
        For Each w As RecognitionWord In _recognitionWords
            If w.Position.Contains(point) Then
                Return w
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Redraws all match zones from scratch, which also removes hover highlights. A Nothing result
    ''' exits without touching the warning state, because ResetTextFinder already set it.
    ''' </summary>
    Private Sub TryMatch()
        _viewer.Zones.Clear()

        If _recognitionXDocChars Is Nothing Then
            Exit Sub
        End If

        If _recognitionXDocChars.Count = 0 Then
            _isInvalid = True
            lblErrorText.Text = My.Resources.Anchoring_lng.ERROR_NoRecognitionResults
            lblErrorText.Visible = True
            lblErrorIcon.Visible = True
            Exit Sub
        End If

        If Not String.IsNullOrEmpty(_anchorTypeProxy.Keyword) Then
            Dim curCursor As Cursor = Cursor
            Cursor = Cursors.WaitCursor
            _viewer.MousePointer = MpsMousePointerMode.mpsMousePointerModeAppStarting
            ' A threshold of 75 becomes 0.75.
            _textFinder.Threshold = CDbl(_anchorTypeProxy.Threshold)/100
            Dim bIsLearnOk As Boolean = _textFinder.MatchText(_recognitionXDocChars, _recognitionString,
                                                              _anchorTypeProxy.Keyword)

            If _textFinder.TemplateMatchCount > 0 Then
                ' Suppresses OnViewerZoneAdded for the zones appended in this loop; the flag is
                ' restored after the loop.
                _zoneCreatedByLasso = False
                ' I know that here only the first match will be taken for creating the anchor
                For matchIndex As Integer = 0 To _textFinder.TemplateMatchCount - 1
                    Dim match As MpsTextTemplateMatch = _textFinder.GetTemplateMatch(matchIndex)
                    ' Only the first match defines the stored anchor rectangle, although every
                    ' match is drawn.
                    If matchIndex = 0 Then
                        ' Set anchors
                        _anchorTypeProxy.AnchorLeft = match.Left
                        _anchorTypeProxy.AnchorTop = match.Top
                        _anchorTypeProxy.AnchorWidth = match.Width
                        _anchorTypeProxy.AnchorHeight = match.Height
                    End If

                    ' The label shows the truncated percentage; for example, a confidence of 0.876
                    ' gives 87.
                    Dim label As String = String.Format(My.Resources.Anchoring_lng.ConfidenceLabel, System.Math.Truncate(match.Confidence*100))
                    Dim zone As MpsSelectionZone = _viewer.Zones.Append(match.Left, match.Top,
                                                                      match.Width, match.Height, label)
                    zone.Transparent = True
                    ' Locked marks match zones so the hover cleanup in OnViewerMouseMoveEvent
                    ' keeps them.
                    zone.Locked = True
                    zone.BorderWidth = 2
                    zone.BorderColor = AnchorDrawer.DefaultAnchorColor
                    If matchIndex = 0 Then
                        ' 1st match: draw opaque
                        zone.BackgroundColor = frmZoneView.AnchorZoneBackColor
                    Else
                        ' 2nd..nth match: draw white background such that the field region is hidden
                        zone.BackgroundColor = ColorTranslator.ToWin32(Color.White)
                    End If
                Next
                _zoneCreatedByLasso = True

                ' Matches exist but MatchText returned False, so the anchor is flagged with the
                ' equal-anchors warning instead of being accepted.
                If Not bIsLearnOk Then
                    _isInvalid = True
                    lblErrorText.Text = My.Resources.Anchoring_lng.WARNING_EqualAnchors
                    lblErrorText.Visible = True
                    lblErrorIcon.Visible = True
                Else
                    _isInvalid = False
                    lblErrorText.Text = String.Empty
                    lblErrorText.Visible = False
                    lblErrorIcon.Visible = False
                End If
            Else
                _isInvalid = True
                lblErrorText.Text = My.Resources.Anchoring_lng.WARNING_NoText
                lblErrorText.Visible = True
                lblErrorIcon.Visible = True
            End If

            ' The cursor and viewer pointer are changed and restored only in the branch that
            ' actually runs the matcher.
            Cursor = curCursor
            _viewer.MousePointer = MpsMousePointerMode.mpsMousePointerModeStdArrow
        Else
            ' An empty keyword shows the same warning as a keyword with no match.
            _isInvalid = True
            lblErrorText.Text = My.Resources.Anchoring_lng.WARNING_NoText
            lblErrorText.Visible = True
            lblErrorIcon.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the combo with the default OCR profile first, followed by machine-print OCR text
    ''' profiles. The selection is the last entry whose ID equals the proxy's profile ID, or -1 when
    ''' none match. Any ValueChanged this raises is ignored during initialization, and otherwise it
    ''' only acts if the ID differs.
    ''' </summary>
    Private Sub InitRecogProfilesCombo()
        cmbRecogProfiles.Items.Clear()

        Dim defaultOcrProfile As RecognitionProfilesWrapper.RecognitionProfileInfo =
                _recognitionProfilesWrapper.GetDefaultZoneRecognitionProfileInfo(
                    MpsDefaultRecogProfile.mpsDefaultRecogProfileDefaultOcr)
        cmbRecogProfiles.Items.Add(defaultOcrProfile.ID, defaultOcrProfile.Description)
        Dim profileInfoList As List(Of RecognitionProfilesWrapper.RecognitionProfileInfo) =
                _recognitionProfilesWrapper.GetRecognitionProfilesListByType(MpsRecogType.mpsRecogTypeOCRText, MpsRecogSubtype.mpsRecogSubtypeMachinePrint)

        For Each recogProfileInfo As RecognitionProfilesWrapper.RecognitionProfileInfo In profileInfoList
            cmbRecogProfiles.Items.Add(recogProfileInfo.ID, recogProfileInfo.Description)
        Next recogProfileInfo

        Dim selectedProfileIndex As Integer = -1
        For i As Integer = 0 To cmbRecogProfiles.Items.Count - 1
            If CType(cmbRecogProfiles.Items(i).DataValue, Integer) = _anchorTypeProxy.RecogProfileId Then
                selectedProfileIndex = i
            End If
        Next

        cmbRecogProfiles.SelectedIndex = selectedProfileIndex
    End Sub

    ''' <summary>
    ''' Puts a warning icon next to the combo when the profile is judged inappropriate. The message
    ''' depends on the profile's engine type and stays empty for any other type.
    ''' </summary>
    Private Sub CheckRecogProfileForCriticalSettings(zoneRecogProfile As IMpsZoneRecogProfile)
        If IsRecogProfileInappropiate(zoneRecogProfile) Then
            Dim errorMessage As String = String.Empty
            If TypeOf zoneRecogProfile Is IMpsZoneRecogProfileFR Then
                errorMessage = My.Resources.Anchoring_lng.WARNING_InappropiateRecognitionProfile_FineReader
            ElseIf TypeOf zoneRecogProfile Is IMpsZoneRecogProfileRecoStar Then
                errorMessage = My.Resources.Anchoring_lng.WARNING_InappropiateRecognitionProfile_RecoStar
            End If
            WarningProvider.SetIconPadding(cmbRecogProfiles, 3)
            WarningProvider.SetError(cmbRecogProfiles, errorMessage)
        Else
            WarningProvider.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Returns the first viewer zone whose rectangle contains the point. Hover uses it to avoid
    ''' stacking a second highlight over an existing zone.
    ''' </summary>
    Private Function GetViewerZoneAtPosition(cursorPosition As Point) As MpsSelectionZone
        For i As Integer = 0 To _viewer.Zones.Count - 1
            Dim zone As MpsSelectionZone = _viewer.Zones(i)
            Dim zoneRectangle As Rectangle = New Rectangle(zone.Left, zone.Top,
                                                           zone.Width, zone.Height)
            If zoneRectangle.Contains(cursorPosition) Then
                Return zone
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Stopping the timer first drops a pending delayed match for an older keyword. Keywords
    ''' shorter than 15 characters, or calls with runWithTimer False, match at once; longer typed
    ''' keywords wait for the timer, and each keystroke restarts it.
    ''' </summary>
    Private Sub UpdateAnchorKeyword(newKeyword As String, runWithTimer As Boolean)
        timerTryMatch.Stop()
        _anchorTypeProxy.Keyword = newKeyword
        If Not runWithTimer OrElse _anchorTypeProxy.Keyword.Length < 15 Then
            TryMatch()
        Else
            timerTryMatch.Start()
        End If
    End Sub

#End Region

#Region "Event Handler"

    ''' <summary>
    ''' Mouse-move lasso text goes only into the text box, because TextChanged is ignored while a
    ''' lasso is active, so the proxy still holds the previous keyword. Escape writes that keyword
    ''' back into the box with the change handler suppressed, then re-matches after this event
    ''' returns.
    ''' </summary>
    Private Sub OnViewerKeyDownEvent(sender As Object,
                                     e As _IMpsViewerEvents_KeyDownEvent)
        If e.keyCode = Keys.Escape AndAlso _resetKeywordText Then
            _resetKeywordText = False
            _isInitializing = True
            txtAnchorKeyword.Text = _anchorTypeProxy.Keyword
            _isInitializing = False
            System.Windows.Threading.Dispatcher.CurrentDispatcher.BeginInvoke(
                Sub()
                    UpdateAnchorKeyword(_anchorTypeProxy.Keyword, False)
                End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Turns a user-drawn rubberband into a keyword made from the recognized text inside it.
    ''' bCancel keeps the drawn zone out of the viewer, and the keyword update is deferred until
    ''' after the event returns.
    ''' </summary>
    Private Sub OnViewerZoneAdded(sender As Object, e As _IMpsViewerEvents_ZoneAddedEvent)
        If _zoneCreatedByLasso Then
            ' get selected zone afterwards
            Dim zone As MpsSelectionZone = _viewer.Zones.Item(e.zoneIndex)
            zone.BorderVisible = False

            If _recognitionXDocChars IsNot Nothing Then
                ' get keyword according to selected zone
                Dim keyword As String = _textFinder.TextFromRectangle(_recognitionXDocChars, zone.Left, zone.Top,
                                                                      zone.Width, zone.Height)
                System.Windows.Threading.Dispatcher.CurrentDispatcher.BeginInvoke(
                    Sub()
                        UpdateAnchorKeyword(keyword, False)
                    End Sub)
            End If

            e.bCancel = True
        End If
    End Sub

    ''' <summary>
    ''' Client2Doc converts the coordinates in place into document space. Without a lasso, hovering
    ''' a word adds a grey unlocked zone labelled with that word, unless a zone already covers the
    ''' point. Leaving the words removes every unlocked zone, iterating backwards so the removals
    ''' don't shift the indices still to visit. With a lasso, for example, start (100,50) and
    ''' current (40,80) give left 40, top 50, width 60 and height 30.
    ''' </summary>
    Private Sub OnViewerMouseMoveEvent(sender As Object, e As _IMpsViewerEvents_MouseMoveEvent)
        Dim evX As Integer = e.x
        Dim evY As Integer = e.y

        If _recognitionWords.Count = 0 Then
            Exit Sub
        End If

        _viewer.Client2Doc(evX, evY)
        Dim point As Point = New Point(evX, evY)
        If Not _lassoStarted Then
            Dim word As RecognitionWord = GetWordAtPoint(point)
            If word IsNot Nothing Then
                Dim zoneAtPosition As MpsSelectionZone = GetViewerZoneAtPosition(point)
                If zoneAtPosition Is Nothing Then
                    _zoneCreatedByLasso = False
                    Dim zone As MpsSelectionZone = _viewer.Zones.Append(word.Position.Left, word.Position.Top, word.Position.Width, word.Position.Height, word.Word)
                    zone.Transparent = True
                    zone.BorderVisible = False
                    zone.BackgroundColor = ColorTranslator.ToWin32(Color.FromArgb(211, 211, 211))
                    _zoneCreatedByLasso = True
                End If
            Else
                For i As Integer = _viewer.Zones.Count - 1 To 0 Step -1
                    Dim zone As MpsSelectionZone = _viewer.Zones(i)
                    If Not zone.Locked Then
                        _viewer.Zones.Remove(i)
                    End If
                Next
            End If
        Else
            If _recognitionXDocChars IsNot Nothing Then
                Dim lassoLeft As Integer = Math.Min(_lassoStartingPoint.X, point.X)
                Dim lassoTop As Integer = Math.Min(_lassoStartingPoint.Y, point.Y)
                Dim lassoWidth As Integer = Math.Abs(_lassoStartingPoint.X - point.X)
                Dim lassoHeight As Integer = Math.Abs(_lassoStartingPoint.Y - point.Y)

                Dim keyword As String = _textFinder.TextFromRectangle(_recognitionXDocChars, lassoLeft, lassoTop, lassoWidth, lassoHeight)
                txtAnchorKeyword.Text = keyword
            End If
        End If
    End Sub

    Private Sub OnViewerMouseDownEvent(sender As Object, e As _IMpsViewerEvents_MouseDownEvent)
        ' Button value 1 is the left button; a lasso starts only when the press lands within the
        ' document bounds.
        If e.button = 1 Then
            Dim evX As Integer = e.x
            Dim evY As Integer = e.y

            _viewer.Client2Doc(evX, evY)

            If evX >= 0 AndAlso evY >= 0 AndAlso evX <= _viewer.DocProps.Width AndAlso
               evY <= _viewer.DocProps.Height Then
                _lassoStartingPoint = New Point(evX, evY)
                _lassoStarted = True
                _resetKeywordText = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends the lasso, after which typing in the keyword box updates the proxy again.
    ''' </summary>
    Private Sub OnViewerMouseUpEvent(sender As Object, e As _IMpsViewerEvents_MouseUpEvent)
        If e.button = 1 Then
            _lassoStarted = False
            _lassoStartingPoint = New Point()
        End If
    End Sub

    ''' <summary>
    ''' The dialog edits the current profile object, so its XML is backed up first and restored when
    ''' the dialog is cancelled or unmodified. On an accepted change, the returned profile takes
    ''' over the old name and ID and replaces the old entry, so the proxy's RecogProfileId stays
    ''' valid. The OCR result is then reset.
    ''' </summary>
    Private Sub btnEditRecogProfile_Click(sender As Object, e As EventArgs) Handles btnEditRecogProfile.Click
        ' Call the Recognition Profile dialog
        Dim dlgZoneRecProf As dlgZoneRecogProfile = New dlgZoneRecogProfile()
        AddHandler dlgZoneRecProf.ShowHelp, AddressOf OnShowHelp
        Dim isDefault As Boolean =
                _anchorTypeProxy.RecogProfileId = _recognitionProfilesWrapper.RecognitionProfiles.
                                                      DefaultProfileIdZrOcr
        Dim recogRegistry As MpsZoneRecogProfileRegistry = New MpsZoneRecogProfileRegistry()
        Dim xmlBackUp As String = _currentRecognitionProfile.DataXML
        dlgZoneRecProf.Init(recogRegistry, _currentRecognitionProfile, isDefault, True, False, _anchorTypeProxy.Name)
        dlgZoneRecProf.ShowDialog(Me)
        If dlgZoneRecProf.DialogResult = DialogResult.OK And dlgZoneRecProf.Modified Then
            Dim recProfile As IMpsZoneRecogProfile = dlgZoneRecProf.Profile
            recProfile.Name = _currentRecognitionProfile.Name
            recProfile.ID = _currentRecognitionProfile.ID

            _recognitionProfilesWrapper.RecognitionProfiles.RemoveByID(_currentRecognitionProfile.ID)
            _recognitionProfilesWrapper.RecognitionProfiles.Append(recProfile)
            _currentRecognitionProfile = recProfile

            InitRecogProfilesCombo()

            CheckRecogProfileForCriticalSettings(_currentRecognitionProfile)
            ResetTextFinder()
        Else
            _currentRecognitionProfile.DataXML = xmlBackUp
        End If
        RemoveHandler dlgZoneRecProf.ShowHelp, AddressOf OnShowHelp
        dlgZoneRecProf.Dispose()
    End Sub

    Private Sub OnShowHelp(topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' After the profile manager closes, the combo is rebuilt so that added or removed profiles
    ''' appear.
    ''' </summary>
    Private Sub btnRecogProfiles_Click(sender As Object, e As EventArgs) Handles btnRecogProfiles.Click
        If Not _isInitializing Then
            ' Call the Recognition Profile Manager
            pApplicationWindow.ShowRecogProfilesDialog()
            InitRecogProfilesCombo()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the selected ID really differs. It loads that profile, checks it and discards
    ''' the stale OCR result.
    ''' </summary>
    Private Sub cmbRecogProfiles_ValueChanged(sender As Object, e As EventArgs) Handles cmbRecogProfiles.ValueChanged
        If Not _isInitializing Then
            If _anchorTypeProxy.RecogProfileId <> CType(cmbRecogProfiles.Value, Integer) Then
                _anchorTypeProxy.RecogProfileId = CType(cmbRecogProfiles.Value, Integer)
                _currentRecognitionProfile = _recognitionProfilesWrapper.GetRecogProfile(
                    _anchorTypeProxy.RecogProfileId)

                CheckRecogProfileForCriticalSettings(_currentRecognitionProfile)
                ResetTextFinder()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-matches immediately with the new percentage. After a reset this does nothing until the
    ''' OCR is refreshed.
    ''' </summary>
    Private Sub numThreshold_ValueChanged(sender As Object, e As EventArgs) Handles numThreshold.ValueChanged
        If Not _isInitializing Then
            _anchorTypeProxy.Threshold = Convert.ToInt32(numThreshold.Value)
            TryMatch()
        End If
    End Sub

    ''' <summary>
    ''' Typed edits go through the timer path. Changes made by the lasso while it is active are
    ''' skipped so the proxy keeps its keyword.
    ''' </summary>
    Private Sub txtAnchorKeyword_TextChanged(sender As Object, e As EventArgs) Handles txtAnchorKeyword.TextChanged
        If Not _isInitializing AndAlso Not _lassoStarted Then
            UpdateAnchorKeyword(txtAnchorKeyword.Text, True)
        End If
    End Sub

    Private Sub btnRecognizeSearchZone_Click(sender As Object, e As EventArgs) Handles btnRecognizeSearchZone.Click
        RefreshAnchorResults()
    End Sub

    Private Sub timerTryMatch_Tick(sender As Object, e As EventArgs) Handles timerTryMatch.Tick
        ' Stopping first makes each Start produce exactly one delayed match.
        timerTryMatch.Stop()
        TryMatch()
    End Sub

#End Region

End Class
