' A property page for anchoring an advanced zone to the result of an earlier locator in the same
' class. Initialize loads the class and its first sample document, fills the locator list and runs
' Locate. Locate searches the zone rectangle of the general proxy for that locator's alternatives.
' When exactly one alternative reaches the confidence threshold, its rectangle becomes the anchor
' in the working proxy; Refresh then draws the alternatives, shows warnings and sets validity.
' Save copies the working proxy's anchor values into the general proxy.
Imports System.Diagnostics.CodeAnalysis
Imports System.Drawing
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip

Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator.Viewer
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared

''' <summary>User control for anchor zones.</summary>
Public Class ctlLocatorAnchorType
    Implements IAnchorPropertiesControl

    Public Sub New()
        InitializeComponent()
    End Sub


    Public Event ShowHelp As IAnchorPropertiesControl.ShowHelpEventHandler Implements IAnchorPropertiesControl.ShowHelp

    ''' <summary>
    ''' Reports the working proxy's own modified flag.
    ''' </summary>
    Public ReadOnly Property Modified As Boolean Implements IAnchorPropertiesControl.Modified
        Get
            Return _anchorTypeProxy.IsModified
        End Get
    End Property

    ''' <summary>
    ''' Valid only when Refresh last found exactly one alternative at or above the threshold and a
    ''' locator was chosen.
    ''' </summary>
    Public ReadOnly Property IsInvalid As Boolean Implements IAnchorPropertiesControl.IsInvalid
        Get
            Return Not _isValid
        End Get
    End Property

    Public Sub Initialize(cscProject As CscProject, advZoneLoc As CscAdvZoneLocator, ByRef anchorTypeProxy As AnchorZoneProxy, ByRef anchorZoneGeneralProxy As AnchorZoneProxy, ByRef viewer As AxMpsViewer) Implements IAnchorPropertiesControl.Initialize
        ' While this flag is set, the combo and threshold ValueChanged handlers do nothing, so
        ' filling them below neither writes back to the proxy nor runs Locate; Locate runs once at
        ' the end instead.
        _isInitializing = True
        _anchorTypeProxy = anchorTypeProxy
        _anchorZoneGeneralProxy = anchorZoneGeneralProxy
        _viewer = viewer
        ' The viewer only displays found alternatives here; every interaction is switched off.
        _viewer.AllowDeletion = False
        _viewer.AllowInsert = False
        _viewer.AllowMove = False
        _viewer.AllowResize = False
        _viewer.AllowSelection = False
        _viewer.AllowZoom = False

        _project = cscProject
        _class = _project.ClassById(advZoneLoc.ClassId)
        ' The reference document is the class's sample document at index 0; all locating, test
        ' runs and OCR work on it.
        _referenceDocument = _project.GetSampleDoc(_class.Name, 0)

        _anchorDrawer = New AnchorDrawer(_viewer)
        _anchorDrawer.BorderWidth = 2

        _viewer.Zones.Clear()

        'Invalidate locator name if locator does not belong to this class
        If (GetLocatorDefinition(_anchorTypeProxy.LocatorName, _class, True) Is Nothing) Then
            _anchorTypeProxy.LocatorName = System.String.Empty
        End If

        InitializeLocatorsCombo(advZoneLoc)
        _thresholdNumericUpDown.Value = _anchorTypeProxy.Threshold

        _isInitializing = False

        Dim strTitle As String = My.Resources.ctlLocatorAnchorType_lng.TTI_RunOcr
        Dim strText As String = My.Resources.ctlLocatorAnchorType_lng.TTI_RunOcrDescription
        Dim tooltip As New UltraToolTipInfo(strText, ToolTipImage.Info, strTitle, DefaultableBoolean.True)
        ToolTipManager.SetUltraToolTip(_runOcrButton, tooltip)

        _runLocatorButton.Text = String.Empty
        _runLocatorButton.ToolTipManager.DisplayStyle = ToolTipDisplayStyle.BalloonTip

        Locate()
    End Sub

    Public Sub Deinitialize() Implements IAnchorPropertiesControl.Deinitialize
    End Sub

    ''' <summary>
    ''' Only the anchor values move to the general proxy; the anchor centre is reset to 0 rather
    ''' than derived from the rectangle.
    ''' </summary>
    Public Sub Save() Implements IAnchorPropertiesControl.Save
        _anchorZoneGeneralProxy.AnchorType = _anchorTypeProxy.AnchorType
        _anchorZoneGeneralProxy.LocatorName = _anchorTypeProxy.LocatorName
        _anchorZoneGeneralProxy.Threshold = _anchorTypeProxy.Threshold
        _anchorZoneGeneralProxy.AnchorLeft = _anchorTypeProxy.AnchorLeft
        _anchorZoneGeneralProxy.AnchorTop = _anchorTypeProxy.AnchorTop
        _anchorZoneGeneralProxy.AnchorWidth = _anchorTypeProxy.AnchorWidth
        _anchorZoneGeneralProxy.AnchorHeight = _anchorTypeProxy.AnchorHeight
        _anchorZoneGeneralProxy.AnchorCenterX = 0
        _anchorZoneGeneralProxy.AnchorCenterY = 0
    End Sub

    ''' <summary>
    ''' Rerunning Locate refreshes alternatives, anchor rectangle, drawing and validity from the
    ''' current proxy values.
    ''' </summary>
    Public Sub Find() Implements IAnchorPropertiesControl.Find
        Locate()
    End Sub

    ''' <summary>
    ''' The zone hooks below do nothing here; a changed zone rectangle or page takes effect only on
    ''' the next Locate, for example through Find.
    ''' </summary>
    Public Sub OnChangeAnchorZoneCoordinates() Implements IAnchorPropertiesControl.OnChangeAnchorZoneCoordinates
    End Sub

    Public Sub OnChangeAnchorZonePageIndex() Implements IAnchorPropertiesControl.OnChangeAnchorZonePageIndex
    End Sub

    Public Sub OnChangeAnchorZoneImageCleanupProfiles() Implements IAnchorPropertiesControl.OnChangeAnchorZoneImageCleanupProfiles
    End Sub

    ''' <summary>
    ''' The minimum size is the anchor's right and bottom edge in pixels, converted to millimetres
    ''' with the proxy's X and Y resolution; an anchor at left 100 with width 50 gives 150 pixels of
    ''' minimum width.
    ''' </summary>
    Public Sub GetAnchorMinMax(ByRef minWidthInMilliMeter As Double, ByRef maxWidthInMilliMeter As Double, ByRef minHeightInMilliMeter As Double, ByRef maxHeightInMilliMeter As Double) Implements IAnchorPropertiesControl.GetAnchorMinMax
        minWidthInMilliMeter = UnitOfMeasurementConverter.ToMillimeter(_anchorTypeProxy.AnchorLeft + _anchorTypeProxy.AnchorWidth, _anchorTypeProxy.XRes)
        minHeightInMilliMeter = UnitOfMeasurementConverter.ToMillimeter(_anchorTypeProxy.AnchorTop + _anchorTypeProxy.AnchorHeight, _anchorTypeProxy.YRes)
    End Sub

    Private Sub OnInputLocatorValueChanged(sender As Object, e As EventArgs) Handles _locatorsCombo.ValueChanged
        If (Not _isInitializing) Then
            ' The combo item's data value is the locator's internal name; the "None" item carries
            ' an empty string.
            _anchorTypeProxy.LocatorName = _locatorsCombo.Value.ToString
            Locate()
        End If
    End Sub

    Private Sub numThreshold_ValueChanged(sender As Object, e As EventArgs) Handles _thresholdNumericUpDown.ValueChanged
        If (Not _isInitializing) Then
            ' The spin value is a decimal, and Convert.ToInt32 rounds it; the threshold is a
            ' percentage matched against confidence times 100.
            _anchorTypeProxy.Threshold = Convert.ToInt32(_thresholdNumericUpDown.Value)
            Locate()
        End If
    End Sub

    Private Sub OnRunLocatorClicked(eMode As ILocatorDialog.eTestExecutionMode) Handles _runLocatorButton.TestClicked
        ' Uses the plain lookup in the class's own locator list, so a derived definition without a
        ' method is still returned here.
        Dim clocatorDefinition As CscLocatorDef = GetLocatorDefinition()

        If clocatorDefinition IsNot Nothing Then
            ' When the reference document's locator count no longer matches the class's, its
            ' locators are rebuilt from the class before locating.
            If (_referenceDocument.Locators.Count <> _class.Locators.Count) Then
                _class.InitializeXDocLocators(_referenceDocument)
            End If

            Dim locators As New List(Of String)

            ' The mode is read from the button. Dependents mode runs the locators the chosen one
            ' depends on, all mode runs every locator before it, and none leaves the list empty,
            ' so only the chosen locator runs.
            Select Case _runLocatorButton.GetTestExecutionMode()
                Case ILocatorDialog.eTestExecutionMode.TEST_MODE_DEPENDENTS
                    locators = _class.DependentLocators(clocatorDefinition).ToList
                Case ILocatorDialog.eTestExecutionMode.TEST_MODE_ALL
                    locators = _class.AllLocatorsBeforeIndex(clocatorDefinition.Index).ToList
                Case ILocatorDialog.eTestExecutionMode.TEST_MODE_NONE
            End Select

            ' Prerequisites run in list order before the chosen locator, so its input results are
            ' present. An exception stops the loop and is shown, but the document is still saved
            ' and relocated below.
            Try
                For i As Integer = 0 To locators.Count - 1
                    Dim cscLocatorDef As ICscLocatorDef = _class.Locators.ItemByName(locators(i))
                    _class.Locate(_referenceDocument, cscLocatorDef.Index)
                Next
                _class.Locate(_referenceDocument, clocatorDefinition.Index)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Galtarix.Shared.modMain.AppTitle)
            End Try

            _referenceDocument.Save()
            Locate()
        End If
    End Sub

    Private Sub OnOcrButtonClick(sender As Object, e As EventArgs) Handles _runOcrButton.Click
        Try
            _runOcrButton.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Every page is flagged for OCR before recognition, using the project's default
            ' recognition profile.
            For i As Integer = 0 To _referenceDocument.CDoc.Pages.Count - 1
                _referenceDocument.CDoc.Pages.ItemByIndex(i).ExecuteOCR = True
            Next
            Dim pageRecog As MpsPageRecognizingClass = New MpsPageRecognizingClass
            pageRecog.Recognize(_referenceDocument, _project.RecogProfiles.Item(_project.RecogProfiles.DefaultProfileIdPr), -1)
            _referenceDocument.Save()
            Locate()
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub Locate()
        ' A negative page index on the general proxy is taken as the last page of the reference
        ' document.
        Dim currentPageIndex As Integer = _anchorZoneGeneralProxy.Page
        If (currentPageIndex < 0) Then
            currentPageIndex = _referenceDocument.Pages.Count - 1
        End If

        Dim locatorAlternativesFinder As New CscLocatorAlternativesFinderClass
        locatorAlternativesFinder.LocatorName = _anchorTypeProxy.LocatorName
        ' The finder's own threshold is set to -1, and the user threshold is applied later by
        ' GetAlternativeCount and TakeMatchResult.
        locatorAlternativesFinder.Threshold = -1

        ' Calculate new values
        locatorAlternativesFinder.Locate(_anchorZoneGeneralProxy.LeftInPixel, _anchorZoneGeneralProxy.TopInPixel, _anchorZoneGeneralProxy.WidthInPixel, _anchorZoneGeneralProxy.HeightInPixel, currentPageIndex, _referenceDocument)
        TakeLocatorAlternatives(locatorAlternativesFinder)
        ' Alternatives are copied into the list before the COM finder is released.
        Marshal.ReleaseComObject(CType(locatorAlternativesFinder, Object))
        Refresh()
    End Sub

    Private Sub TakeLocatorAlternatives(finder As ICscLocatorAlternativesFinder)
        _locatorAlternatives.Clear()
        For i As Integer = 0 To finder.AlternativeCount - 1
            _locatorAlternatives.Add(finder.GetAlternative(i))
        Next

        TakeMatchResult()
    End Sub

    Private Sub TakeMatchResult()
        ' The anchor is taken only when exactly one alternative clears the threshold. With
        ' threshold 80 and confidences 0.79 and 0.85, the scores are 79 and 85, so only the second
        ' counts. CInt rounds, so 0.796 gives 80 and passes.
        If (GetAlternativeCount() = 1) Then
            ' set anchor values to best match.
            Dim cscAlternative As CscLocatorAlternative = _locatorAlternatives.First(Function(a As CscLocatorAlternative) (CInt(a.Confidence * 100) >= _anchorTypeProxy.Threshold))

            _anchorTypeProxy.AnchorLeft = cscAlternative.Left
            _anchorTypeProxy.AnchorTop = cscAlternative.Top
            _anchorTypeProxy.AnchorWidth = cscAlternative.Width
            _anchorTypeProxy.AnchorHeight = cscAlternative.Height
        Else
            ' No match or an ambiguous match resets the anchor rectangle to zero.
            _anchorTypeProxy.AnchorLeft = 0
            _anchorTypeProxy.AnchorTop = 0
            _anchorTypeProxy.AnchorWidth = 0
            _anchorTypeProxy.AnchorHeight = 0
        End If
    End Sub

    Private Sub Refresh()
        _anchorDrawer.Clear()
        ' All alternatives are handed to the drawer along with the threshold, so rejected ones are
        ' drawn as well.
        _anchorDrawer.AddLocatorAlternatives(_locatorAlternatives, 0, 0, _anchorTypeProxy.Threshold)
        _anchorDrawer.Update()

        RefreshErrorControls()

        _runLocatorButton.LocatorName = _anchorTypeProxy.LocatorName
        ' Both test buttons are usable only once a locator is selected.
        _runLocatorButton.Enabled = (Not String.IsNullOrEmpty(_anchorTypeProxy.LocatorName))
        _runOcrButton.Enabled = (Not String.IsNullOrEmpty(_anchorTypeProxy.LocatorName))

        _isValid = (GetAlternativeCount() = 1) And (Not String.IsNullOrEmpty(_anchorTypeProxy.LocatorName))
    End Sub

    Private Sub RefreshErrorControls()
        Dim strText As String = String.Empty
        Dim count As Integer = GetAlternativeCount()

        ' Warnings appear only for a non-blank locator name. Zero matches and several matches each
        ' get a message, the latter naming the count and the combo's display text, or the raw name
        ' if nothing is selected. Exactly one match hides both labels.
        If (Not String.IsNullOrEmpty(_anchorTypeProxy.LocatorName.Trim)) Then
            If (count <= 0) Then
                strText = My.Resources.ctlLocatorAnchorType_lng.WARNING_NoAlternative
            ElseIf (count > 1) Then
                strText = System.String.Format(My.Resources.ctlLocatorAnchorType_lng.WARNING_MultipleAlternatives, count, If(_locatorsCombo.SelectedItem IsNot Nothing, _locatorsCombo.SelectedItem.DisplayText, _anchorTypeProxy.LocatorName))
            End If
        End If

        errorIconLabel.Visible = (Not String.IsNullOrEmpty(strText))
        errorTextLabel.Visible = (Not String.IsNullOrEmpty(strText))
        errorTextLabel.Text = strText
    End Sub

    Private Sub InitializeLocatorsCombo(azl As CscAdvZoneLocator)
        _locatorsCombo.Items.Clear()
        ' The empty-valued first item lets the user choose no anchor locator.
        _locatorsCombo.Items.Add(String.Empty, My.Resources.ctlLocatorAnchorType_lng.None)

        ' Only locators ordered before this advanced zone locator are offered, since those can run
        ' before it.
        Dim allLocators As List(Of String) = _class.AllLocatorsBeforeIndex(GetLocatorIndex(azl)).ToList

        For Each locatorName As String In allLocators
            Dim locatorDef As CscLocatorDef = GetLocatorDefinition(locatorName, _class, True)

            If (locatorDef IsNot Nothing) Then
                Dim isFieldLoc As Boolean = (locatorDef.FieldType = CscExtractionFieldType.eCscFixField)
                Dim isCompoundLoc As Boolean = (locatorDef.SubFieldCount > 0)
                Dim isBlackListedLoc As Boolean = False
                If (locatorDef.LocatorMethod IsNot Nothing) Then
                    isBlackListedLoc = BlackListInputLocators.Contains(locatorDef.LocatorMethod.Name)
                End If

                ' Offered entries are eCscFixField locators without subfields whose method is not
                ' blacklisted.
                If isFieldLoc AndAlso (Not isCompoundLoc) AndAlso Not isBlackListedLoc Then
                    Dim item As ValueListItem = _locatorsCombo.Items.Add(locatorDef.Name, locatorDef.DisplayName)
                    If locatorDef.FireScriptEvent Then
                        ' Script-event locators show the first image of the control's image list;
                        ' others show their method's icon.
                        item.Appearance.Image = ImageList.Images(0)
                    Else
                        item.Appearance.Image = Bitmap.FromHicon(locatorDef.LocatorMethod.DisplayIcon(True))
                    End If
                End If
            End If
        Next

        ' The stored name is preselected; if no item matches, the combo keeps whatever selection
        ' it had.
        For Each item As ValueListItem In _locatorsCombo.Items
            If (item.DataValue.ToString = _anchorTypeProxy.LocatorName) Then
                _locatorsCombo.SelectedItem = item
                Return
            End If
        Next

    End Sub

    ''' <summary>
    ''' Finds this advanced zone locator's position in the class by comparing method GUIDs; returns
    ''' -1 when none matches.
    ''' </summary>
    Private Function GetLocatorIndex(advancedZoneLocator As ICscAdvZoneLocator) As Integer

        For i As Integer = 0 To _class.Locators.Count - 1
            Dim ld As ICscLocatorDef = _class.Locators.Item(i)
            Dim cscAdvancedZoneLocator As ICscAdvZoneLocator = TryCast(ld.LocatorMethod, ICscAdvZoneLocator)

            If (Not cscAdvancedZoneLocator Is Nothing) AndAlso (cscAdvancedZoneLocator.GUID = advancedZoneLocator.GUID) Then
                Return ld.Index
            End If
        Next

        Return -1
    End Function

    Private Function GetLocatorDefinition() As CscLocatorDef
        If (_class.Locators.ItemExists(_anchorTypeProxy.LocatorName)) Then
            Return _class.Locators.ItemByName(_anchorTypeProxy.LocatorName)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' A definition counts only if it has a method or fires a script event. A derived one without
    ''' either is looked up once in the parent class, or in the project's root class when there is
    ''' no parent. Passing False stops further recursion.
    ''' </summary>
    Private Function GetLocatorDefinition(locatorName As String, cls As ICscClass, deep As Boolean) As CscLocatorDef
        If cls.Locators.ItemExists(locatorName) Then
            Dim locatorDef As CscLocatorDef = cls.Locators.ItemByName(locatorName)
            If locatorDef.LocatorMethod IsNot Nothing OrElse locatorDef.FireScriptEvent Then
                Return locatorDef
            Else
                If locatorDef.Derived Then
                    If deep Then
                        If cls.ParentClass IsNot Nothing Then
                            Return GetLocatorDefinition(locatorName, cls.ParentClass, False)
                        Else
                            Return GetLocatorDefinition(locatorName, _project.RootClass, False)
                        End If
                    End If
                End If
            End If
        End If

        Return Nothing
    End Function

    Private Function GetAlternativeCount() As Integer
        ' Counts the alternatives whose confidence, as a rounded percentage, reaches the
        ' threshold; both the match and the validity checks depend on this count.
        Dim count As Integer = _locatorAlternatives.Where(Function(a As CscLocatorAlternative) (CInt(a.Confidence * 100) >= _anchorTypeProxy.Threshold)).Count

        Return count
    End Function

#Region "Members"
    ''' <summary>
    ''' The working copy edited by this control, holding locator name, threshold and the found
    ''' anchor rectangle.
    ''' </summary>
    Private _anchorTypeProxy As AnchorZoneProxy = Nothing
    ''' <summary>
    ''' Supplies the zone rectangle and page searched by Locate, and receives the anchor values on
    ''' Save.
    ''' </summary>
    Private _anchorZoneGeneralProxy As AnchorZoneProxy = Nothing

    Private _viewer As AxMpsViewer = Nothing
    Private _project As CscProject = Nothing
    Private _class As CscClass = Nothing
    Private _referenceDocument As CscXDocument = Nothing
    ''' <summary>
    ''' Starts True so that value-changed events raised before Initialize finishes are ignored.
    ''' </summary>
    Private _isInitializing As Boolean = True
    Private _isValid As Boolean
    Private _anchorDrawer As AnchorDrawer = Nothing

    ''' <summary>
    ''' Refilled on every Locate from the finder's results.
    ''' </summary>
    Private _locatorAlternatives As New List(Of CscLocatorAlternative)

    ''' <summary>
    ''' Locators whose method name appears here are never offered as anchor input.
    ''' </summary>
    Private Shared ReadOnly BlackListInputLocators As List(Of String) = New List(Of String) From {"Classification"}
#End Region

End Class
