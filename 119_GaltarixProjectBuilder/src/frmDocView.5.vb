' Part of a document viewer form that shows a page image in MpsViewer1 and the page text in
' RichTextBox1, and turns toolbar clicks, key presses and mouse moves into viewer actions. Most
' commands either call the form's own page, zoom, rotate and mode routines or raise events, such
' as NextDocPressed or OnProcessCurrentDocument, that the host handles. Zone edits made in the
' image viewer are forwarded to the IViewerObserver given through SetViewerObserver, and tooltips
' are built from m_ClassIdsByLine for text lines and from zones or XDoc words for the image.
' Window position, size and visibility are exposed to the host through getter and setter methods.
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.Extensions
Imports Galtarix.ProjectExtension
Imports Galtarix.ProjectExtension.Classify
Imports Galtarix.ProjectExtension.Extract
imports Galtarix.Locator
Imports Galtarix.Transformation.Shared
Imports Galtarix.Transformation.Product

Partial Public Class frmDocView
	Inherits System.Windows.Forms.Form
	Implements IDocumentViewer, Galtarix.Locator.IDocumentViewerProperties, Galtarix.Locator.IViewerControl

#Region " Property Declarations / Event Declarations "

	''' <summary>
	''' The document events carry no arguments, while the page events carry m_CurrentDisplayPage as
	''' it stands after the form has run its own page routine.
	''' </summary>
	Public Event NextDocPressed As IViewerControl.NextDocPressedEventHandler Implements IViewerControl.NextDocPressed
	Public Event PrevDocPressed As IViewerControl.PrevDocPressedEventHandler Implements IViewerControl.PrevDocPressed
	Public Event NextPagePressed As IViewerControl.NextPagePressedEventHandler Implements IViewerControl.NextPagePressed
	Public Event PrevPagePressed As IViewerControl.PrevPagePressedEventHandler Implements IViewerControl.PrevPagePressed
	Public Event ShowOrHideCalled As IViewerControl.ShowOrHideCalledEventHandler Implements IViewerControl.ShowOrHideCalled

#End Region

#Region " Toolbar "


    ''' <summary>
    ''' Dispatches on the tool key. Any exception thrown by a command or by an event handler is
    ''' caught at the end, which resets the cursor and shows the error dialog, so a failure never
    ''' leaves this handler.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Try
            Select Case e.Tool.Key
                Case "NextPage"                          'next page
                    OnNextPage()
                    ' Raised after OnNextPage, so listeners get the page value as it is after that
                    ' call rather than before it.
                    RaiseEvent NextPagePressed(m_CurrentDisplayPage)
                    Me.MakeImageVisible()
                Case "PrevPage"                             'previous page 
                    OnPrevPage()
                    RaiseEvent PrevPagePressed(m_CurrentDisplayPage)
                    Me.MakeImageVisible()
                Case "NextDoc"
                    ' The flag is true only while the NextDocPressed handlers and MakeImageVisible
                    ' run, and the Finally block clears it even if one of them throws.
                    Me.m_ToolbarWasClicked = True
                    Try
                        RaiseEvent NextDocPressed()
                        Me.MakeImageVisible()
                    Finally
                        Me.m_ToolbarWasClicked = False
                    End Try
                Case "PrevDoc"
                    Me.m_ToolbarWasClicked = True
                    Try
                        RaiseEvent PrevDocPressed()
                        Me.MakeImageVisible()
                    Finally
                        Me.m_ToolbarWasClicked = False
                    End Try
                Case "ZoomIn"
                    OnZoomIn()
                Case "ZoomOut"
                    OnZoomOut()
                Case "Best Fit"
                    OnBestFit()
                Case "Fit To Width"
                    OnFitToWidth()
                Case "Show Text"
                    ' When m_FromMakeTextVisible is set, the click is recorded as not being a text
                    ' mode choice; otherwise text mode counts as selected. Either way the view
                    ' then switches to text.
                    If m_FromMakeTextVisible Then
                        m_TextModeSelected = False
                    Else
                        m_TextModeSelected = True
                    End If
                    SwitchToText()
                Case "ShowImagePopupMenu"
                    SwitchToImagePopupMenu()
                Case "ShowImageColor"
                    SwitchToImage()
                    ' The color and black-and-white tools run the same two calls here; which image
                    ' mode applies is left to SwitchToImage and SetImageCheckedStatus.
                    Me.SetImageCheckedStatus()
                Case "ShowImageBW"
                    SwitchToImage()
                    Me.SetImageCheckedStatus()
                Case "ClassifySelection"
                    RaiseEvent OnClassifySelection(RichTextBox1)
                Case "ClassifyLines"
                    ' Handlers receive m_ClassIdsByLine. After they return, the tooltip mode
                    ' changes to lines, so RichTextBox1_MouseMove starts showing the class of each
                    ' line.
                    RaiseEvent OnClassifyLines(RichTextBox1, m_ClassIdsByLine)
                    m_TooltipMode = TooltipMode.TTMLines
                Case "ClassifyParagraphs"
                    RaiseEvent OnClassifyParagraphs(RichTextBox1)
                Case "ClassifyCurrentDocument"
                    RaiseEvent OnProcessCurrentDocument(True, False)
                Case "ExtractCurrentDocument"
                    ' The whole toolbar is disabled while the handlers run so that no other tool
                    ' can be clicked in between, and the Finally block re-enables it even when
                    ' processing throws.
                    UltraToolbarsManager1.Enabled = False
                    Try
                        RaiseEvent OnProcessCurrentDocument(False, True)
                    Finally
                        UltraToolbarsManager1.Enabled = True
                    End Try
                Case "ProcessCurrentDocument"
                    UltraToolbarsManager1.Enabled = False
                    Try
                        RaiseEvent OnProcessCurrentDocument(True, True)
                    Finally
                        UltraToolbarsManager1.Enabled = True
                    End Try
                Case "Save"
                    SaveText()
                Case "Rotate Left"
                    Me.OnRotateLeft()
                Case "Rotate Right"
                    Me.OnRotateRight()
                Case "Highlight Fields"
                    Dim btn As Infragistics.Win.UltraWinToolbars.StateButtonTool
                    ' The current Checked state of the state button decides the mode: checked
                    ' gives hmAll, unchecked gives hmNone. The current page is then redrawn with
                    ' False as the second argument.
                    btn = CType(UltraToolbarsManager1.Tools("Highlight Fields"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
                    If btn.Checked Then
                        m_HighlightMode = eHighlightMode.hmAll
                    Else
                        m_HighlightMode = eHighlightMode.hmNone
                    End If
                    DisplayXDocPage(m_CurrentDisplayPage, False)
                Case "Help"
                    Me.InternalShowHelp()
            End Select
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "")
        End Try
    End Sub

    Private Sub UltraToolbarsManager1_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles UltraToolbarsManager1.BeforeToolbarListDropdown
        ' Always cancelled, so the toolbar list dropdown never opens.
        e.Cancel = True
    End Sub

#End Region

    ''' <summary>
    ''' Closing is always cancelled, so the form stays alive. It resets the image mode to color,
    ''' checks the matching button and raises ViewerVisible(False) so the host can treat the viewer
    ''' as hidden.
    ''' </summary>
    Private Sub frmDocView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        m_CurrentImageMode = frmDocView.ImageMode.Color
        DirectCast(UltraToolbarsManager1.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
        e.Cancel = True
        RaiseEvent ViewerVisible(False)
    End Sub

    ''' <summary>
    ''' The bounds come from the stored m_Left, m_Top, m_Width and m_Height fields rather than from
    ''' designer values.
    ''' </summary>
    Private Sub frmDocView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        m_bHighlighting = True
        Me.RichTextBox1.HideSelection = False
        Me.InitToolbar()
        Me.Text = frmDocView_lng.DocViewer
        Me.lblClassifiedTo.Text = frmDocView_lng.classified_as
        Me.SetBounds(m_Left, m_Top, m_Width, m_Height)
    End Sub

    Private Sub RichTextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseDown
        ' ClassifySelection in the popup is enabled only while some text is selected, because that
        ' command works on the selection.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If RichTextBox1.SelectionLength > 0 Then
                UltraToolbarsManager1.Tools.Item("ClassifySelection").SharedProps.Enabled = True
            Else
                UltraToolbarsManager1.Tools.Item("ClassifySelection").SharedProps.Enabled = False
            End If
            UltraToolbarsManager1.ShowPopup("PopupTextWindow", Control.MousePosition)
        End If

        'begin drag and drop
        If e.Button = Windows.Forms.MouseButtons.Left And RichTextBox1.SelectionLength > 0 Then
            ' Only a single left click on a selection starts a copy drag of the selected text, so
            ' clicks with e.Clicks above 1 do not start a drag.
            If e.Clicks = 1 Then
                RichTextBox1.DoDragDrop(RichTextBox1.SelectedText, DragDropEffects.Copy)
            End If
        End If
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        ' Edits made while m_bOnSetText is set do not mark the text as modified. Once TextModified
        ' is true, nothing here sets it back to false.
        If Not m_bOnSetText And Not Me.TextModified Then
            Me.TextModified = True
        End If
    End Sub

    'set the ToolTip to "" when the mouse leaves the RichTextBox
    Private Sub RichTextBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.MouseLeave
        Me.ToolTip2.SetToolTip(RichTextBox1, "")
    End Sub

    Private Sub RichTextBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseMove
        Dim csngLine As Int32
        Dim clngChar As Int32
        Dim clngClass As Int32
        Dim sTooltip As String = ""
        If (m_ClassIdsByLine Is Nothing) Or (m_TooltipMode = TooltipMode.TTMNothing) Then
            Exit Sub
        ElseIf UBound(m_ClassIdsByLine) >= 0 Then '<>-1 Sonst ist der RangeCheck kaputt
            clngChar = RichTextBox1.GetCharIndexFromPosition(New Point(e.X, e.Y))
            csngLine = RichTextBox1.GetLineFromCharIndex(clngChar)
            If csngLine <= UBound(m_ClassIdsByLine) Then
                clngClass = m_ClassIdsByLine(csngLine)
                If clngClass > 0 Then
                    Dim sClass As String
                    sClass = GetClassNameById(clngClass)
                    sTooltip = String.Format(frmDocView_lng.LineClassifiedTo, sClass)
                Else
                    sTooltip = frmDocView_lng.LineNotClassified
                End If
            End If

            ' The tooltip is set again when its text changes or when the mouse has moved more than
            ' 2 pixels, measured as |dx|+|dy|. For example, a move from (10,10) to (11,12) gives
            ' 1+2=3, which triggers an update.
            If (Me.ToolTip2.GetToolTip(RichTextBox1) <> sTooltip) Or (Math.Abs(m_x - e.X) + Math.Abs(m_y - e.Y) > 2) Then
                Me.ToolTip2.SetToolTip(RichTextBox1, sTooltip)
                m_x = e.X
                m_y = e.Y
            End If
            m_LastToolTipOnText = sTooltip
        End If
    End Sub

    ''' <summary>
    ''' Returns the class name, or "" both when no class has that id and when the lookup throws,
    ''' since the exception is swallowed.
    ''' </summary>
    Public Function GetClassNameById(ByVal ClassId As Integer) As String
        Dim objClass As CscClass
        Try
            objClass = Project.ClassByID(ClassId)
            If Not objClass Is Nothing Then
                Return objClass.Name
            End If
        Catch ex As Exception

        End Try
        Return ""
    End Function


	Private Sub MpsViewer1_KeyDownEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_KeyDownEvent) Handles MpsViewer1.KeyDownEvent
		' With Ctrl held, PageUp and PageDown move between pages. Without Ctrl they raise the
		' document events, and unlike the toolbar path, m_ToolbarWasClicked is not set here.
		If Galtarix.Shared.Keyboard.CtrlKeyPressed Then
			If e.keyCode = Keys.PageUp Then
				OnPrevPage()
				RaiseEvent PrevPagePressed(m_CurrentDisplayPage)
			ElseIf e.keyCode = Keys.PageDown Then
				OnNextPage()
				RaiseEvent NextpagePressed(m_CurrentDisplayPage)
			End If
		Else
			If e.keyCode = Keys.PageUp Then
				RaiseEvent PrevDocPressed()
				MakeImageVisible()
			ElseIf e.keyCode = Keys.PageDown Then
				RaiseEvent NextDocPressed()
				MakeImageVisible()
			End If
		End If
	End Sub

	Private Sub MpsViewer1_MouseMoveEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseMoveEvent) Handles MpsViewer1.MouseMoveEvent

		' A zone with a non-empty StringTag takes priority: its tag becomes the tooltip and the
		' word lookup below is skipped.
		If e.zoneIndex >= 0 Then
			If (CType(MpsViewer1.Zones(e.zoneIndex), Galtarix.Memphis.Viewer.IMpsSelectionZone).StringTag Is Nothing) = False _
			AndAlso CType(MpsViewer1.Zones(e.zoneIndex), Galtarix.Memphis.Viewer.IMpsSelectionZone).StringTag <> "" Then
				ToolTip1.SetToolTip(MpsViewer1, CType(MpsViewer1.Zones(e.zoneIndex), Galtarix.Memphis.Viewer.IMpsSelectionZone).StringTag)
				Exit Sub
			End If
		End If
		If m_CurrentXDoc Is Nothing = False Then
			Dim xDoc As CscXDocWord
			Dim X As Integer, Y As Integer
			' Client2Doc is called on local copies of the mouse position, and those copies are
			' then used to find the word on the page currently shown.
			X = e.x
			Y = e.y
			MpsViewer1.Client2Doc(X, Y)
			xDoc = m_CurrentXDoc.GetWordAtPoint(Me.m_CurrentDisplayPage, X, Y)
			If xDoc Is Nothing Then
				ToolTip1.SetToolTip(MpsViewer1, "")
			Else
				' The tooltip is set only when the word text differs from the current one.
				If Not xDoc.Text = ToolTip1.GetToolTip(MpsViewer1) Then 'overwrite this old ToolTip line
					ToolTip1.SetToolTip(MpsViewer1, xDoc.Text)
				End If
			End If
		End If
	End Sub
#Region " Locator interface"

	Public Function GetViewer() As Galtarix.Memphis.Viewer.AxMpsViewer Implements IDocumentViewer.GetViewer
		Return MpsViewer1
	End Function

	''' <summary>
	''' The single AllowEdit flag sets all five permissions, so zones are either fully editable or
	''' not editable at all.
	''' </summary>
	Sub SetViewerObserver(ByVal ViewerObserver As IViewerObserver, ByVal AllowEdit As Boolean) Implements IDocumentViewer.SetViewerObserver
		m_ViewerObserver = ViewerObserver
		Me.MpsViewer1.AllowInsert = AllowEdit
		Me.MpsViewer1.AllowDeletion = AllowEdit
		Me.MpsViewer1.AllowMove = AllowEdit
		Me.MpsViewer1.AllowResize = AllowEdit
		Me.MpsViewer1.AllowSelection = AllowEdit
	End Sub

	Private Sub MpsViewer1_ZoneAdded(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneAddedEvent) Handles MpsViewer1.ZoneAdded
		' Zones added while m_bAutomaticZoneAdd is set are not reported to the observer. The other
		' zone events below do not check this flag.
		If m_bAutomaticZoneAdd Then Exit Sub
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneAdded(e.zoneIndex)
	End Sub

	Private Sub MpsViewer1_ZoneDeleted(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneDeletedEvent) Handles MpsViewer1.ZoneDeleted
		' Every zone event is dropped when no observer has been set.
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneDeleted(e.zoneIndex)
	End Sub

	Private Sub MpsViewer1_ZoneMoved(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneMovedEvent) Handles MpsViewer1.ZoneMoved
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneMoved(e.zoneIndex)
	End Sub

	Private Sub MpsViewer1_ZoneResized(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneResizedEvent) Handles MpsViewer1.ZoneResized
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneResized(e.zoneIndex)
	End Sub

	Private Sub MpsViewer1_ZoneSelectionChanged(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneSelectionChangedEvent) Handles MpsViewer1.ZoneSelectionChanged
		If m_ViewerObserver Is Nothing Then Exit Sub
		m_ViewerObserver.ViewerZoneSelected(e.zoneIndex, e.bSelected)
	End Sub

    ''' <summary>
    ''' The window getters return the form's current geometry and visibility, not the stored m_
    ''' fields used at load.
    ''' </summary>
    Public Function GetWindowHeight() As Integer Implements IDocumentViewerProperties.GetWindowHeight
        Return Me.Height
    End Function

    Public Function GetWindowLeft() As Integer Implements IDocumentViewerProperties.GetWindowLeft
        Return Me.Left
    End Function
    Public Function GetWindowTop() As Integer Implements IDocumentViewerProperties.GetWindowTop
        Return Me.Top
    End Function

    Public Function GetWindowVisible() As Boolean Implements IDocumentViewerProperties.GetWindowVisible
        Return Me.Visible
    End Function
    Public Function GetWindowWidth() As Integer Implements IDocumentViewerProperties.GetWindowWidth
        Return Me.Width
    End Function

    Public Sub SetWindowHeight(ByVal nVal As Integer) Implements IDocumentViewerProperties.SetWindowHeight
        Me.Height = nVal
    End Sub

    Public Sub SetWindowLeft(ByVal nVal As Integer) Implements IDocumentViewerProperties.SetWindowLeft
        Me.Left = nVal
    End Sub
    Public Sub SetWindowTop(ByVal nVal As Integer) Implements IDocumentViewerProperties.SetWindowTop
        Me.Top = nVal
    End Sub
    Public Sub SetWindowVisible(ByVal bVal As Boolean) Implements IDocumentViewerProperties.SetWindowVisible
        Me.Visible = bVal
    End Sub

    ''' <summary>
    ''' Unlike the other setters, the width is applied only while the form is visible; otherwise the
    ''' value is ignored.
    ''' </summary>
    Public Sub SetWindowWidth(ByVal nVal As Integer) Implements IDocumentViewerProperties.SetWindowWidth
        If Me.Visible Then
            Me.Width = nVal
        End If
    End Sub

    ''' <summary>
    ''' The host uses these methods to enable or disable the document navigation buttons.
    ''' </summary>
    Public Sub EnableNextDoc(ByVal Enable As Boolean) Implements IViewerControl.EnableNextDoc
        Me.UltraToolbarsManager1.Tools.Item("NextDoc").SharedProps.Enabled = Enable
    End Sub

    Public Sub EnablePrevDoc(ByVal Enable As Boolean) Implements IViewerControl.EnablePrevDoc
        Me.UltraToolbarsManager1.Tools.Item("PrevDoc").SharedProps.Enabled = Enable
    End Sub
    Public Sub ShowDocNodePage(PageIndex As Integer) Implements IViewerControl.ShowDocNodePage
        ' Redraws the given page with True as the second argument, whereas the highlight toggle
        ' redraws with False.
        DisplayXDocPage(PageIndex, True)
    End Sub

#End Region


End Class
