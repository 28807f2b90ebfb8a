' Part of the document viewer form that labels the toolbar, swaps the displayed document and shows
' its current page in black and white. DisplayXDoc sets the shared fields m_CurrentXDoc and
' m_CurrentDisplayPage. DisplayInBW and IsImageColor then read those fields to find the page to
' act on. A page index of -1, set when there is nothing to show, makes DisplayInBW return at once,
' so that IsImageColor is never asked about a page that does not exist.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Galtarix.Cascade
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Extensions
Imports Galtarix.ProjectBuilder.Legacy
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.Cascade.AFC
Imports Galtarix.Shared
Imports Galtarix.Cascade.Image
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Galtarix.Locator
Imports Galtarix.Memphis.Extensions


#End Region

Partial Public Class frmDocView
    Inherits Form
    Implements IDocumentViewer, IDocumentViewerProperties, IViewerControl

#Region "Local Variables"


    ''' <summary>
    ''' Cleared to an empty string each time DisplayXDoc switches documents, so its contents belong
    ''' only to the document being shown.
    ''' </summary>
    Private m_SpecialRects As String

#End Region

#Region "Methods"

    ''' <summary>
    ''' Looks up each toolbar tool by its string key and sets a localized caption, so each key must
    ''' match a tool defined on UltraToolbarsManager1. Accelerator keys are assigned last, from the
    ''' language settings under the given registry path.
    ''' </summary>
    Private Sub InitToolbar()
        UltraToolbarsManager1.Tools("PrevPage").SharedProps.Caption = frmDocView_lng.TOOL_PrevPage
        UltraToolbarsManager1.Tools("NextPage").SharedProps.Caption = frmDocView_lng.TOOL_NextPage
        UltraToolbarsManager1.Tools("PrevDoc").SharedProps.Caption = frmDocView_lng.TOOL_PrevDoc
        UltraToolbarsManager1.Tools("NextDoc").SharedProps.Caption = frmDocView_lng.TOOL_NextDoc
        UltraToolbarsManager1.Tools("ZoomIn").SharedProps.Caption = frmDocView_lng.TOOL_ZoomIn
        UltraToolbarsManager1.Tools("ZoomOut").SharedProps.Caption = frmDocView_lng.TOOL_ZoomOut
        UltraToolbarsManager1.Tools("Best Fit").SharedProps.Caption = frmDocView_lng.TOOL_Best_Fit
        UltraToolbarsManager1.Tools("Fit To Width").SharedProps.Caption = frmDocView_lng.TOOL_Fit_To_Width
        UltraToolbarsManager1.Tools("Show Text").SharedProps.Caption = frmDocView_lng.TOOL_Show_Text
        UltraToolbarsManager1.Tools("ShowImagePopupMenu").SharedProps.Caption = frmDocView_lng.TOOL_ShowImgPopupMenu
        UltraToolbarsManager1.Tools("ShowImageColor").SharedProps.Caption = frmDocView_lng.TOOL_Show_Image
        UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Caption = frmDocView_lng.TOOL_ShowBW
        UltraToolbarsManager1.Tools("ClassifySelection").SharedProps.Caption = frmDocView_lng.TOOL_ClassifySelection
        UltraToolbarsManager1.Tools("ClassifyLines").SharedProps.Caption = frmDocView_lng.TOOL_ClassifyLines
        UltraToolbarsManager1.Tools("ClassifyParagraphs").SharedProps.Caption = frmDocView_lng.TOOL_ClassifyParagraphs
        UltraToolbarsManager1.Tools("ClassifyCurrentDocument").SharedProps.Caption = frmDocView_lng.TOOL_ClassifyCurrentDocument
        UltraToolbarsManager1.Tools("ExtractCurrentDocument").SharedProps.Caption = frmDocView_lng.TOOL_ExtractCurrentDocument
        UltraToolbarsManager1.Tools("ProcessCurrentDocument").SharedProps.Caption = frmDocView_lng.TOOL_ProcessCurrentDocument
        UltraToolbarsManager1.Tools("Save").SharedProps.Caption = frmDocView_lng.TOOL_Save
        UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Caption = frmDocView_lng.TOOL_RotateLeft
        UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Caption = frmDocView_lng.TOOL_RotateRight
        UltraToolbarsManager1.Tools("Highlight Fields").SharedProps.Caption = frmDocView_lng.TOOL_Highlight_Fields
        UltraToolbarsManager1.Tools("Help").SharedProps.Caption = frmDocView_lng.TOOL_Help
        DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' Replaces the shown document and opens its first page. If the document is Nothing or has no
    ''' pages, the viewer is emptied and page navigation is disabled.
    ''' </summary>
    Private Sub DisplayXDoc(ByRef XDoc As CscXDocument)
        m_SpecialRects = ""
        ' The outgoing document's page images are unloaded before m_CurrentXDoc is overwritten,
        ' since after that no reference to it remains here.
        If Not (m_CurrentXDoc Is Nothing) Then
            m_CurrentXDoc.CDoc.UnloadImages()
        End If
        m_CurrentXDoc = XDoc
        If Not (m_CurrentXDoc Is Nothing) AndAlso m_CurrentXDoc.CDoc.Pages.Count > 0 Then
            DisplayXDocPage(0, True)
        Else
            MpsViewer1.Document = Nothing
            ' A value of -1 marks that no page is displayed, which DisplayInBW checks before doing
            ' anything.
            m_CurrentDisplayPage = -1
            SetText("")
            UltraToolbarsManager1.Tools("PrevPage").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Re-renders the current page as a bitonal image using the given conversion. It acts only when
    ''' the form is visible and the page counts as color, and it also checks the matching toolbar
    ''' state button.
    ''' </summary>
    Public Sub DisplayInBW(ByVal colorConversion As ICscColorConversion) Implements IViewerControl.DisplayInBW
        If (m_CurrentXDoc Is Nothing Or m_CurrentDisplayPage < 0) Then Return

        If (Visible And IsImageColor()) Then
            DirectCast(UltraToolbarsManager1.Tools("ShowImageBW"), StateButtonTool).Checked = True
            ' The scroll position is saved here and restored after the redraw, so the view stays
            ' at the same spot instead of jumping to the top.
            Dim x As Int32 = MpsViewer1.ScrollOffsetX
            Dim y As Int32 = MpsViewer1.ScrollOffsetY
            MpsViewer1.ShowBitonalPageImage(m_CurrentXDoc, m_CurrentDisplayPage, colorConversion)
            MpsViewer1.ScrollTo(x, y)
        End If
    End Sub


    ''' <summary>
    ''' Provided to satisfy IViewerControl; this viewer does not react to forwarded key presses.
    ''' </summary>
    Public Sub ForwardKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Implements IViewerControl.ForwardKeyDown
        ' Do Nothing
    End Sub


    ''' <summary>
    ''' Reports whether the current page of the given document, or of m_CurrentXDoc when none is
    ''' given, should be treated as color. PDF pages always return True.
    ''' </summary>
    Private Function IsImageColor(Optional ByVal xDoc As CscXDocument = Nothing) As Boolean
        Dim pageIsPdf As Boolean
        Dim cscImg As Galtarix.Cascade.Image.ICscImage
        Dim currentFile As String
        Dim fTypeCode As Integer
        If xDoc Is Nothing Then
            If m_CurrentXDoc Is Nothing Then Return False
            xDoc = m_CurrentXDoc
        End If
        pageIsPdf = xDoc.IsPdf(m_CurrentDisplayPage)
        If pageIsPdf Then
            Return True
        Else
            cscImg = New CscImage()
            ' Pages map to source files. For example, if page 3 of the document has
            ' IndexOfSourceFile 1 and PageIndexInSourceFile 0, the filter examines the first page
            ' of the second source file.
            currentFile = xDoc.CDoc.SourceFiles.ItemByIndex(xDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).IndexOfSourceFile).FileName
            fTypeCode = cscImg.StgFilterControl(CscImageFileFormat.cscFileFormatImage, CscStgControlOptions.cscStgCtrlFileFormat, currentFile, xDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).PageIndexInSourceFile, 0)
            ' Any format code other than 1 from the filter is reported as color.
            Return fTypeCode <> 1
        End If
    End Function

#End Region

End Class
