' Draws table highlight zones over the document image and drives the toolbar's image/text
' switching, zoom and page commands. DisplayTable turns the rows, columns or cells of a table that
' lie on the current page into transparent zones in the image viewer. Each zone is coloured by the
' highlight mode and the selected indices. The image viewer and the rich text box are shown one at
' a time: SwitchToImage and SwitchToText flip their visibility and enable the fit and rotate tools
' to match, and the zoom commands act on whichever one is visible. When code sets a toolbar check
' state it raises m_ToolbarWasClicked first, and SwitchToImagePopupMenu does nothing while that
' flag is set, so these changes do not run the image switch again.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Locator

Partial Public Class frmDocView

    Inherits Form
    Implements IDocumentViewer, IDocumentViewerProperties, IViewerControl

#Region "Variables"
    ''' <summary>
    ''' Zero-based index of the shown page; DisplayTable compares page indices against it and
    ''' DisplayFilename shows it plus one.
    ''' </summary>
    Private m_CurrentDisplayPage As Integer
    ''' <summary>
    ''' The loaded document; Nothing makes the page panel show "- / -" and keeps the black-and-white
    ''' tool disabled on page changes.
    ''' </summary>
    Private m_CurrentXDoc As CscXDocument
    Private m_CurrentFilename As String
    ''' <summary>
    ''' Raised while code itself changes the image popup's check state; SwitchToImagePopupMenu does
    ''' nothing while it is True.
    ''' </summary>
    Private m_ToolbarWasClicked As Boolean
    ''' <summary>
    ''' Chooses which branch of DisplayTable draws the zones.
    ''' </summary>
    Private m_HighlightMode As eHighlightMode
    ''' <summary>
    ''' Copied into BorderVisible of every table zone, so zone outlines show only while this is
    ''' True.
    ''' </summary>
    Private m_ContrastedHighlighting As Boolean
    ''' <summary>
    ''' True only for the span in which DisplayTable appends zones.
    ''' </summary>
    Private m_bAutomaticZoneAdd As Boolean
    ''' <summary>
    ''' Refreshed from IsImageColor on each page step; when False, SetImageCheckedStatus and
    ''' MakeImageVisible fall back to the colour button.
    ''' </summary>
    Private m_bOriginalImageIsColor As Boolean
    ''' <summary>
    ''' Remembered choice between colour and black-and-white, used to restore a button's check when
    ''' neither button is checked.
    ''' </summary>
    Private m_CurrentImageMode As ImageMode

    ' Is true if the user changes between Image and Text via the Toolbar or using the popup-menu from the Toolbar
    ' The value is false if the switch occurs due to new documents, new pages, click inside the document
    Private m_TextModeSelected As Boolean
    ''' <summary>
    ''' True only while MakeTextVisible sets the Show Text button.
    ''' </summary>
    Private m_FromMakeTextVisible As Boolean
    ''' <summary>
    ''' Both flags gate MakeImageVisible; the image flag also gates the black-and-white tool on page
    ''' steps.
    ''' </summary>
    Private m_ImageEnabled As Boolean
    Private m_TextEnabled As Boolean

    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents MpsViewer1 As Galtarix.Memphis.Viewer.AxMpsViewer
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Private components As System.ComponentModel.IContainer
    Private m_ViewerObserver As Galtarix.Locator.IViewerObserver
    Private m_bHighlighting As Boolean
    ' Where the mouse stood over the text when its tool tip was last set, and that tool tip.
    Private m_x As Integer
    Private m_y As Integer
    Private m_LastToolTipOnText As String
    Friend WithEvents frmDocView_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents grpBoxClassifiedTo As System.Windows.Forms.GroupBox
    Friend WithEvents picSelection As System.Windows.Forms.PictureBox
    Friend WithEvents picTrainSet As System.Windows.Forms.PictureBox
    Friend WithEvents picTestFolder As System.Windows.Forms.PictureBox
    Friend WithEvents picClassified As System.Windows.Forms.PictureBox
    Friend WithEvents lblClassifiedTo As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocView_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Appends one transparent, black-bordered zone per table part on the current page. Alternating
    ''' light and darker yellow gives banding, strong yellow marks the selection, and light yellow
    ''' is used otherwise. Zones are only appended here, never removed. For eColumns and eTable,
    ''' SelectedRow = -1 means no selection; otherwise SelectedCol and SelectedRow serve as the low
    ''' and high bound of an index range.
    ''' </summary>
    Private Sub DisplayTable(ByVal oTable As CscXDocTable, ByVal SelectedCol As Integer, ByVal SelectedRow As Integer)

        Dim X As Integer
        Dim Y As Integer
        Dim Row As CscXDocTableRow
        Dim Col As CscXDocTableColumn
        Dim Cell As CscXDocTableCell
        Dim ZoneRect As Galtarix.Memphis.Viewer.MpsSelectionZone

        ' RGB packs red into the low byte; the values are converted to UInt32 for the viewer's
        ' colour properties.
        Dim Black As Integer = RGB(0, 0, 0)
        Dim LightYellow As Integer = RGB(249, 246, 211)
        Dim DarkerYellow As Integer = RGB(253, 233, 146)
        Dim Yellow As Integer = RGB(243, 177, 66)

        m_bAutomaticZoneAdd = True

        Select Case m_HighlightMode
            ' Row mode draws every cell on the current page and bands by row: odd rows light
            ' yellow, even rows darker; both selection arguments are ignored.
            Case Galtarix.Locator.eHighlightMode.eRow
                For X = 0 To oTable.Rows.Count - 1
                    Row = oTable.Rows.ItemByIndex(X)
                    For Y = 0 To Row.Cells.Count - 1
                        Cell = Row.Cells.ItemByIndex(Y)
                        If Cell.PageIndex = m_CurrentDisplayPage Then

                            ZoneRect = Me.MpsViewer1.Zones.Append(Cell.Left, Cell.Top, Cell.Width, Cell.Height, "")
                            If X Mod 2 = 1 Then
                                ZoneRect.BackgroundColor = Convert.ToUInt32(LightYellow)
                            Else
                                ZoneRect.BackgroundColor = Convert.ToUInt32(DarkerYellow)
                            End If
                            ZoneRect.BorderWidth = 1
                            ZoneRect.Transparent = True
                            ZoneRect.BorderVisible = m_ContrastedHighlighting
                            ZoneRect.BorderColor = Convert.ToUInt32(Black)
                        End If
                    Next
                Next

            ' Each column gets a zone sized to its extent on the current page; only SelectedCol is
            ' strong yellow and SelectedRow is ignored.
            Case Galtarix.Locator.eHighlightMode.eColumn
                ' The loop starts at 0, so every column, including index 0, gets a zone in this mode.
                For Y = 0 To oTable.Columns.Count - 1
                    Col = oTable.Columns.ItemByIndex(Y)
                    ZoneRect = Me.MpsViewer1.Zones.Append(Col.Left(m_CurrentDisplayPage), Col.Top(m_CurrentDisplayPage), Col.Width(m_CurrentDisplayPage), Col.Height(m_CurrentDisplayPage), "")
                    If Y = SelectedCol Then
                        ZoneRect.BackgroundColor = Convert.ToUInt32(Yellow)
                    Else
                        ZoneRect.BackgroundColor = Convert.ToUInt32(LightYellow)
                    End If
                    ZoneRect.BorderWidth = 1
                    ZoneRect.Transparent = True
                    ZoneRect.BorderVisible = m_ContrastedHighlighting
                    ZoneRect.BorderColor = Convert.ToUInt32(Black)
                Next

            ' Same column zones as eColumn, but banded by column index when SelectedRow is -1, or
            ' highlighting the index range otherwise.
            Case Galtarix.Locator.eHighlightMode.eColumns
                For Y = 0 To oTable.Columns.Count - 1
                    Col = oTable.Columns.ItemByIndex(Y)
                    ZoneRect = Me.MpsViewer1.Zones.Append(Col.Left(m_CurrentDisplayPage), Col.Top(m_CurrentDisplayPage), Col.Width(m_CurrentDisplayPage), Col.Height(m_CurrentDisplayPage), "")
                    If SelectedRow = -1 Then
                        If Y Mod 2 = 1 Then
                            ZoneRect.BackgroundColor = Convert.ToUInt32(LightYellow)
                        Else
                            ZoneRect.BackgroundColor = Convert.ToUInt32(DarkerYellow)
                        End If
                    Else
                        ' With SelectedCol 1 and SelectedRow 3, columns 1, 2 and 3 are strong
                        ' yellow and the rest light yellow.
                        If Y >= SelectedCol And Y <= SelectedRow Then
                            ZoneRect.BackgroundColor = Convert.ToUInt32(Yellow)
                        Else
                            ZoneRect.BackgroundColor = Convert.ToUInt32(LightYellow)
                        End If
                    End If
                    ZoneRect.BorderWidth = 1
                    ZoneRect.Transparent = True
                    ZoneRect.BorderVisible = m_ContrastedHighlighting
                    ZoneRect.BorderColor = Convert.ToUInt32(Black)
                Next

            ' One zone per row over its extent on the current page; only SelectedRow is strong
            ' yellow and SelectedCol is ignored.
            Case Galtarix.Locator.eHighlightMode.eRows
                For X = 0 To oTable.Rows.Count - 1
                    Row = oTable.Rows.ItemByIndex(X)
                    ZoneRect = Me.MpsViewer1.Zones.Append(Row.Left(m_CurrentDisplayPage), Row.Top(m_CurrentDisplayPage), Row.Width(m_CurrentDisplayPage), Row.Height(m_CurrentDisplayPage), "")
                    If X = SelectedRow Then
                        ZoneRect.BackgroundColor = Convert.ToUInt32(Yellow)
                    Else
                        ZoneRect.BackgroundColor = Convert.ToUInt32(LightYellow)
                    End If
                    ZoneRect.BorderWidth = 1
                    ZoneRect.Transparent = True
                    ZoneRect.BorderVisible = m_ContrastedHighlighting
                    ZoneRect.BorderColor = Convert.ToUInt32(Black)
                Next
            Case Galtarix.Locator.eHighlightMode.eTable

                For X = 0 To oTable.Rows.Count - 1
                    Row = oTable.Rows.ItemByIndex(X)
                    ' Rows whose width on the current page is not positive get no zone.
                    If Row.Width(m_CurrentDisplayPage) > 0 Then

                        ZoneRect = Me.MpsViewer1.Zones.Append(Row.Left(m_CurrentDisplayPage), Row.Top(m_CurrentDisplayPage), Row.Width(m_CurrentDisplayPage), Row.Height(m_CurrentDisplayPage), "")
                        If SelectedRow = -1 Then
                            If X Mod 2 = 1 Then
                                ZoneRect.BackgroundColor = Convert.ToUInt32(LightYellow)
                            Else
                                ZoneRect.BackgroundColor = Convert.ToUInt32(DarkerYellow)
                            End If
                        Else
                            ' Row indices from SelectedCol through SelectedRow are highlighted;
                            ' for example 2 and 4 highlight rows 2, 3 and 4.
                            If X >= SelectedCol And X <= SelectedRow Then
                                ZoneRect.BackgroundColor = Convert.ToUInt32(Yellow)

                            Else
                                ZoneRect.BackgroundColor = Convert.ToUInt32(LightYellow)
                            End If
                        End If
                        ZoneRect.BorderWidth = 1
                        ZoneRect.Transparent = True
                        ZoneRect.BorderVisible = m_ContrastedHighlighting
                        ZoneRect.BorderColor = Convert.ToUInt32(Black)
                    End If
                Next
            ' Cell mode highlights the single cell at (SelectedRow, SelectedCol); every other cell
            ' on the page is light yellow.
            Case Galtarix.Locator.eHighlightMode.eCell
                For X = 0 To oTable.Rows.Count - 1

                    Row = oTable.Rows.ItemByIndex(X)
                    For Y = 0 To Row.Cells.Count - 1
                        Cell = Row.Cells.ItemByIndex(Y)
                        If Cell.PageIndex = m_CurrentDisplayPage Then

                            ZoneRect = Me.MpsViewer1.Zones.Append(Cell.Left, Cell.Top, Cell.Width, Cell.Height, "")
                            If X = SelectedRow And Y = SelectedCol Then
                                ZoneRect.BackgroundColor = Convert.ToUInt32(Yellow)
                            Else
                                ZoneRect.BackgroundColor = Convert.ToUInt32(LightYellow)
                            End If
                            ZoneRect.BorderWidth = 1
                            ZoneRect.Transparent = True
                            ZoneRect.BorderVisible = m_ContrastedHighlighting
                            ZoneRect.BorderColor = Convert.ToUInt32(Black)
                        End If
                    Next
                Next

        End Select
        ' Cleared after the Select so the flag is False outside the appends.
        m_bAutomaticZoneAdd = False
    End Sub

#End Region

#Region "Methods for Toolbar"

    ''' <summary>
    ''' In image mode the viewer zooms by its own step. In text mode the factor grows by 0.1 only
    ''' while it is below 2. The test reads the value before the step, so the result can land
    ''' slightly above 2.
    ''' </summary>
    Private Sub OnZoomIn()

        ' Image
        If Me.MpsViewer1.Visible Then

            Me.MpsViewer1.ZoomIn()
        Else
            ' Text
            Dim dZoom As Double
            dZoom = Me.RichTextBox1.ZoomFactor

            If dZoom < 2 Then
                Me.RichTextBox1.ZoomFactor += 0.1F
            End If

        End If
    End Sub

    ''' <summary>
    ''' Mirror of OnZoomIn; the 0.8 limit is checked before subtracting 0.1, so the text factor can
    ''' end near 0.7.
    ''' </summary>
    Private Sub OnZoomOut()

        ' Image
        If Me.MpsViewer1.Visible Then

            Me.MpsViewer1.ZoomOut()
        Else
            ' Text
            Dim dZoom As Double
            dZoom = Me.RichTextBox1.ZoomFactor

            If dZoom > 0.8 Then
                Me.RichTextBox1.ZoomFactor -= 0.1F
            End If
        End If

    End Sub

    ''' <summary>
    ''' Best fit and fit to width apply only to the image and do nothing in text mode, where
    ''' SwitchToText also disables their tools.
    ''' </summary>
    Private Sub OnBestFit()
        If Me.MpsViewer1.Visible Then
            Me.MpsViewer1.ZoomMode = Galtarix.Memphis.Viewer.MpsZoomMode.mpszmBestFit
        End If
    End Sub

    Private Sub OnFitToWidth()
        If Me.MpsViewer1.Visible Then
            Me.MpsViewer1.ZoomMode = Galtarix.Memphis.Viewer.MpsZoomMode.mpszmFitToWidth
        End If
    End Sub

    ''' <summary>
    ''' Shows the following page, then re-reads whether the image is colour. The black-and-white
    ''' tool is enabled only when images are enabled, the image is colour and a document is loaded.
    ''' </summary>
    Private Sub OnNextPage()
        DisplayXDocPage(m_CurrentDisplayPage + 1, False)

        'With Color/BW Capability: Update Shared Properties Enabled Parameter
        m_bOriginalImageIsColor = IsImageColor(Nothing)
        Me.UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Enabled = _
                        m_ImageEnabled AndAlso m_bOriginalImageIsColor AndAlso Not Me.m_CurrentXDoc Is Nothing

    End Sub

    ''' <summary>
    ''' Mirror of OnNextPage, going back one page and refreshing the same colour state and tool.
    ''' </summary>
    Private Sub OnPrevPage()
        DisplayXDocPage(m_CurrentDisplayPage - 1, False)
        'With Color/BW Capability: Update Shared Properties Enabled Parameter
        m_bOriginalImageIsColor = IsImageColor(Nothing)
        Me.UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Enabled = _
                        m_ImageEnabled AndAlso m_bOriginalImageIsColor AndAlso Not Me.m_CurrentXDoc Is Nothing
    End Sub

#End Region

#Region "Show methods"

    ''' <summary>
    ''' Records the path and fills the status bar: panel 0 gets the path, StatusBarPanel2 the
    ''' resolution and StatusBarPanel3 the page. The page shows one-based over the page count, so
    ''' index 0 of a 3-page document shows "1 / 3". The resolution and page panels fall back to "- /
    ''' -" when no image or document is loaded.
    ''' </summary>
    Private Sub DisplayFilename(ByRef Path As String)
        m_CurrentFilename = Path
        Me.StatusBar1.Panels(0).Text = Path
        If (Me.MpsViewer1.Document Is Nothing) Then
            Me.StatusBarPanel2.Text = "- / -"
        Else
            Me.StatusBarPanel2.Text = CStr(Me.MpsViewer1.DocProps.XRes) & "dpi / " & CStr(Me.MpsViewer1.DocProps.YRes) & "dpi"
        End If
        If (Me.m_CurrentXDoc Is Nothing) Then
            Me.StatusBarPanel3.Text = "- / -"
        Else
            Me.StatusBarPanel3.Text = CStr(m_CurrentDisplayPage + 1) & " / " & CStr(m_CurrentXDoc.CDoc.Pages.Count)
        End If
    End Sub

#End Region

#Region "Image..."

    ''' <summary>
    ''' Brings the image popup's icon and the colour and black-and-white buttons in line with the
    ''' current mode, then redisplays the current page. The icon and check are set in separate steps
    ''' because assigning the small image drops the checked state.
    ''' </summary>
    Private Sub SetImageCheckedStatus()

        ' Create a popup menu tool object in order to get easier access to the sub menus
        Dim m_ImageTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool
        m_ImageTool = CType(Me.UltraToolbarsManager1.Tools("ShowImagePopupMenu"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)

        'Change toolbar incon if necessary (checked state is lost when changing Smallimage like this)
        If Me.m_bOriginalImageIsColor = False Then ' no separate color/bw functionality - always B/W
            m_ImageTool.SharedProps.AppearancesSmall.Appearance.Image = _
                            m_ImageTool.Tools("ShowImageColor").SharedProps.AppearancesSmall.Appearance.Image
            CType(m_ImageTool.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
        ElseIf CType(m_ImageTool.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True Then
            m_ImageTool.SharedProps.AppearancesSmall.Appearance.Image = _
                            m_ImageTool.Tools("ShowImageColor").SharedProps.AppearancesSmall.Appearance.Image
            m_CurrentImageMode = ImageMode.Color
        ElseIf CType(m_ImageTool.Tools("ShowImageBW"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True Then
            m_ImageTool.SharedProps.AppearancesSmall.Appearance.Image = _
                            m_ImageTool.Tools("ShowImageBW").SharedProps.AppearancesSmall.Appearance.Image
            m_CurrentImageMode = ImageMode.BW
        Else
            If m_CurrentImageMode = ImageMode.Color Then
                CType(m_ImageTool.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True 'color icon checked
            Else
                If m_CurrentImageMode = ImageMode.BW Then
                    CType(m_ImageTool.Tools("ShowImageBW"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True 'bw icon checked
                End If
            End If
        End If

        ' Checking the popup with the guard raised keeps SwitchToImagePopupMenu from switching
        ' again and re-entering this method.
        m_ToolbarWasClicked = True
        m_ImageTool.Checked = True
        m_ToolbarWasClicked = False

        ' Redisplays the current page, with the second argument True, after the buttons are
        ' settled.
        DisplayXDocPage(m_CurrentDisplayPage, True) 'be sure to selct the correct page in displayimage

    End Sub

    ''' <summary>
    ''' Shows the image viewer instead of the text; the fit tools are always enabled here and the
    ''' rotate tools follow EnableRotate.
    ''' </summary>
    Private Sub SwitchToImage()
        Me.MpsViewer1.Visible = True
        Me.RichTextBox1.Visible = False

        ' Set ToolbarCommands
        Me.UltraToolbarsManager1.Tools("Best Fit").SharedProps.Enabled = True
        Me.UltraToolbarsManager1.Tools("Fit To Width").SharedProps.Enabled = True

        If EnableRotate Then
            Me.UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = True
            Me.UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = True
        Else
            Me.UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = False
            Me.UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Skipped while the guard is raised by code. Otherwise it records that text was not chosen,
    ''' switches to the image and updates the icons, which in turn redisplays the page.
    ''' </summary>
    Private Sub SwitchToImagePopupMenu()
        Dim objMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool

        If Not m_ToolbarWasClicked Then
            objMenu = CType(Me.UltraToolbarsManager1.Tools("ShowImagePopupMenu"), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
            objMenu.Checked = True
            m_TextModeSelected = False
            SwitchToImage()
            SetImageCheckedStatus()
        End If

    End Sub

#End Region

#Region "Text..."

    ''' <summary>
    ''' Hides the viewer and shows the text, disabling the fit and rotate tools because they act
    ''' only on the image. The popup is unchecked under the guard so SwitchToImagePopupMenu does not
    ''' react to the change.
    ''' </summary>
    Private Sub SwitchToText()

        Me.MpsViewer1.Visible = False
        Me.RichTextBox1.Visible = True

        ' Set ToolbarCommands
        Me.UltraToolbarsManager1.Tools("Best Fit").SharedProps.Enabled = False
        Me.UltraToolbarsManager1.Tools("Fit To Width").SharedProps.Enabled = False

        'no rotate text available - disabled
        Me.UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = False
        Me.UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = False

        'Do not set  the CheckCommand, the code will take care of this
        Me.m_ToolbarWasClicked = True
        CType(Me.UltraToolbarsManager1.Tools("ShowImagePopupMenu"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Checked = False
        Me.m_ToolbarWasClicked = False

    End Sub

    ''' <summary>
    ''' Returns unchanged when images are disabled, or when text is enabled and the user chose text.
    ''' Otherwise it checks the image popup and the colour button, or the black-and-white button
    ''' when the image is colour and that mode was chosen. Unlike SwitchToText, no guard is raised
    ''' here.
    ''' </summary>
    Private Sub MakeImageVisible()

        If Not m_ImageEnabled Or (m_TextEnabled And m_TextModeSelected) Then Return

        CType(Me.UltraToolbarsManager1.Tools("ShowImagePopupMenu"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Checked = True

        ' With Color/BW Capability
        If (m_bOriginalImageIsColor = False) OrElse (m_CurrentImageMode = ImageMode.Color) Then
            CType(Me.UltraToolbarsManager1.Tools("ShowImageColor"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
        Else
            CType(Me.UltraToolbarsManager1.Tools("ShowImageBW"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Acts only when Show Text is not yet checked, so repeated calls do nothing. After checking
    ''' it, the image popup is unchecked so the two modes do not appear checked together.
    ''' </summary>
    Private Sub MakeTextVisible()
        'We must only set the CheckCommand, the code will take care of the rest
        Dim shwText As Infragistics.Win.UltraWinToolbars.StateButtonTool

        shwText = CType(Me.UltraToolbarsManager1.Tools("Show Text"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
        If Not shwText.Checked Then
            'Make sure no toolbar-stuff is triggered
            m_FromMakeTextVisible = True
            shwText.Checked = True
            m_FromMakeTextVisible = False
            'Make sure that image menu isn't checked
            CType(Me.UltraToolbarsManager1.Tools("ShowImagePopupMenu"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Checked = False
        End If
    End Sub

#End Region

End Class
