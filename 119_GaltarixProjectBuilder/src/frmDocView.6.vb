' Shows a project document node in this viewer form. A node with an XDoc representation is shown
' through DisplayXDoc; otherwise an ASCII text representation and a TIFF image are loaded, or a
' .tif file next to the text file. ShowDocNode resets the text and image flags, fills the viewer,
' then enables toolbar tools from those flags, and Clear undoes all of it. DisplayXDocPage and
' RefreshImage both draw a page of m_CurrentXDoc through AssignDocument. Keyword and
' special-rectangle overlays are added as viewer zones, and a left click on the image turns the
' point into a word that is raised with WordsSelected.
Imports System.IO
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.ImageClassifier
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Memphis.Extensions
Imports Galtarix.Cascade.Extensions
Imports Galtarix.OEM
Imports Galtarix.ProjectExtension
Imports System.Collections.Generic

Partial Public Class frmDocView
    Inherits System.Windows.Forms.Form
    Implements IDocumentViewer, IDocumentViewerProperties, IViewerControl

    ''' <summary>
    ''' Set by SetSubfieldColors to the caller's own list, so later changes the caller makes to that
    ''' list are seen here; it may be Nothing.
    ''' </summary>
    Private m_Colors As List(Of System.Drawing.Color)

    Private m_LocatorHighlightMode As eLocatorHighlightMode
    Private m_eZoneInformation As IDocumentViewer.eZoneInformation
    ''' <summary>
    ''' Replaced by a new one-word collection on each left click that hits a word, and passed with
    ''' WordsSelected.
    ''' </summary>
    Private m_oWords As CscXDocWords
    Private m_bReturnWords As Boolean

    Friend Enum ImageMode As Integer
        Color = 0
        BW = 1
    End Enum

    ''' <summary>
    ''' ShowDocNode and Clear both put m_TooltipMode back to TTMNothing.
    ''' </summary>
    Public Enum TooltipMode As Integer
        TTMNothing = 0
        TTMLines = 1
        TTMParagraphs = 2
    End Enum

    ''' <summary>
    ''' Nothing clears the viewer. An XDoc representation takes precedence, and the ASCII and TIFF
    ''' representations are read only when the node has none.
    ''' </summary>
    Public Sub ShowDocNode(DocNode As CscDocNode, MakeVisible As Boolean) Implements IViewerControl.ShowDocNode
        Dim Filename As String = ""
        Dim cscText As CscTextRepresentation
        Dim cscTiff As CscTiffRepresentation
        Dim cscXDocNode As CscXDocNode
        Dim XDoc As CscXDocument

        If DocNode Is Nothing Then
            Clear()
            Return
        End If


        ' The flags are reset for each node, so the tools enabled at the end reflect only this
        ' node.
        m_ImageEnabled = False
        m_TextEnabled = False
        m_bOriginalImageIsColor = False

        If m_bCanProcess = True Then
            InternalActivateButtons(True)
        End If

        cscXDocNode = CType(DocNode.GetRepresentation("XDoc"), CscXDocNode)
        If Not cscXDocNode Is Nothing Then
            ' If DisplayXDoc throws, the message is shown and the method returns at once, so the
            ' toolbar tools and ClassName keep their earlier state.
            Try
                XDoc = cscXDocNode.XDoc
                DisplayXDoc(XDoc)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle)
                XDoc = Nothing
                Return
            End Try

            ' An unnamed XDoc, or one whose name ends in "xdoc.xdc" in any case, shows the first
            ' page's source file instead; this reads page 0, so the XDoc needs at least one page.
            If Len(cscXDocNode.FileName) = 0 OrElse cscXDocNode.FileName.ToLower.EndsWith("xdoc.xdc") Then
                DisplayFilename(cscXDocNode.XDoc.CDoc.Pages.ItemByIndex(0).SourceFileName)
            Else
                DisplayFilename(cscXDocNode.FileName)
            End If

            If Not XDoc Is Nothing Then
                ' Text is offered when the XDoc has any representation, and the image only when
                ' DisplayXDoc left a document in the viewer.
                If XDoc.Representations.Count > 0 Then
                    m_TextEnabled = True
                End If
                If Not MpsViewer1.Document Is Nothing Then
                    m_ImageEnabled = True
                    m_bOriginalImageIsColor = IsImageColor(XDoc)
                End If


                ' The image is brought forward automatically only while the user has not clicked a
                ' toolbar tool.
                If Not m_ToolbarWasClicked Then
                    If Not MpsViewer1.Document Is Nothing Then
                        MakeImageVisible()
                    End If
                End If
            End If
        Else
            DisplayXDoc(Nothing)

            ' The text file name is kept in Filename, because the branch below derives a .tif name
            ' from it when there is no TIFF representation.
            cscText = CType(DocNode.GetRepresentation("Asci"), CscTextRepresentation)
            If Not cscText Is Nothing Then
                SetText(cscText.Text)
                m_TextEncoding = cscText.TextEncoding
                m_TextFilename = cscText.FileName
                Filename = cscText.FileName
                DisplayFilename(Filename)
                m_TextEnabled = True
                MakeTextVisible()
            End If

            ' The viewer, its zones and m_SpecialRects are emptied first, so a node without an
            ' image does not keep the previous node's image or overlays.
            MpsViewer1.Clear()
            MpsViewer1.Zones.Clear()
            m_SpecialRects = ""

            cscTiff = CType(DocNode.GetRepresentation("Tiff"), CscTiffRepresentation)
            If Not cscTiff Is Nothing Then
                Filename = cscTiff.FileName
                Dim cscImage As CscImage
                Try
                    cscImage = New CscImage()
                    cscImage.Load(Filename, 0)
                    MpsViewer1.Document = cscImage
                    m_bOriginalImageIsColor = Not cscImage.IsBinary
                    DisplayFilename(Filename)
                    m_ImageEnabled = True

                    MakeImageVisible()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Else
                ' The last three characters are replaced, e.g. "scan.txt" becomes "scan.tif". With
                ' no text representation Filename is still empty and this step is skipped. The
                ' text view stays in front here because MakeImageVisible is not called.
                If Len(Filename) > 3 Then
                    Filename = Strings.Left(Filename, Len(Filename) - 3) & "tif" 'ASCI Files in Validation does not have Tiff representation
                    If File.Exists(Filename) Then
                        Dim cscImage As CscImage
                        Try
                            cscImage = New CscImage()
                            cscImage.Load(Filename, 0)
                            MpsViewer1.Document = cscImage
                            DisplayFilename(Filename)
                            m_ImageEnabled = True
                            m_bOriginalImageIsColor = Not cscImage.IsBinary
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    End If
                End If
            End If

            cscText = Nothing
        End If

        Dim newEnableRotate As Boolean = EnableRotate
        UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = newEnableRotate
        UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = newEnableRotate

        UltraToolbarsManager1.Tools("Show Text").SharedProps.Enabled = m_TextEnabled
        UltraToolbarsManager1.Tools("ShowImagePopupMenu").SharedProps.Enabled = m_ImageEnabled
        UltraToolbarsManager1.Tools("ShowImageColor").SharedProps.Enabled = m_ImageEnabled
        ' Black-and-white is offered only for a color image while an XDoc is current.
        UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Enabled = (m_ImageEnabled AndAlso m_bOriginalImageIsColor AndAlso (Not m_CurrentXDoc Is Nothing))

        ' A class ID of zero or less, or one the project does not know, leaves ClassName empty.
        If DocNode.ClsClassID > 0 Then
            If Not Me._project.ClassByID(DocNode.ClsClassID) Is Nothing Then
                ClassName = Me._project.ClassByID(DocNode.ClsClassID).Name
            Else
                ClassName = ""
            End If
        Else
            ClassName = ""
        End If

        ' The form is only shown when asked and currently hidden.
        If MakeVisible = True Then
            If Me.Visible = False Then
                Me.Show()
            End If
        End If
        m_TooltipMode = TooltipMode.TTMNothing
    End Sub

    Public Sub Clear() Implements IViewerControl.Clear
        ' The XDoc's images are unloaded before its reference is dropped, and GC.Collect below
        ' then runs a collection.
        If Not m_CurrentXDoc Is Nothing Then
            m_CurrentXDoc.CDoc.UnloadImages()
        End If
        m_CurrentXDoc = Nothing
        SetText("")
        MpsViewer1.Clear()

        EnableNextDoc(False)
        EnablePrevDoc(False)

        ClassName = ""
        DisplayFilename("")
        MakeTextVisible()
        InternalActivateButtons(False)
        MpsViewer1.Document = Nothing
        GC.Collect()

        ' After clearing, only Show Text stays enabled; the image, color, black-and-white and page
        ' tools are turned off.
        UltraToolbarsManager1.Tools("Show Text").SharedProps.Enabled = True
        UltraToolbarsManager1.Tools("ShowImagePopupMenu").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("ShowImageColor").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("PrevPage").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = False
        m_TooltipMode = TooltipMode.TTMNothing
    End Sub

    Public Function GetCurrentFilename() As String Implements IViewerControl.GetCurrentFilename
        Return (m_CurrentFilename)
    End Function

    ''' <summary>
    ''' Only the page on screen is redrawn; a refresh for any other page is ignored until that page
    ''' is displayed.
    ''' </summary>
    Public Sub RefreshImage(PageNr As Integer) Implements IViewerControl.RefreshImage
        If m_CurrentXDoc Is Nothing Then
            Return
        End If

        If PageNr = m_CurrentDisplayPage Then
            AssignDocument(PageNr)
        End If
    End Sub

    Friend Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Const HELP_CONTEXT_ID As Integer = 102

    ''' <summary>
    ''' F1 on the form opens help with HELP_CONTEXT_ID.
    ''' </summary>
    Private Sub frmDocView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Call InternalShowHelp()
        End If
    End Sub

    Public Sub SetSubfieldColors(Colors As List(Of System.Drawing.Color)) Implements IDocumentViewer.SetSubfieldColors
        m_Colors = Colors
    End Sub

    Private Sub MpsViewer1_MouseDownEvent(sender As Object, e As Galtarix.Memphis.Viewer._IMpsViewerEvents_MouseDownEvent) Handles MpsViewer1.MouseDownEvent
        If m_CurrentXDoc Is Nothing Then
            Return
        End If

        ' Only button 1 is handled. The click point is handed to Client2Doc and then used as the
        ' document point for the word lookup. A miss raises nothing and leaves m_oWords as it was.
        If e.button = 1 Then
            Dim ptX As Integer = e.x, ptY As Integer = e.y
            MpsViewer1.Client2Doc(ptX, ptY)
            Dim oWord As CscXDocWord = m_CurrentXDoc.GetWordAtPoint(m_CurrentDisplayPage, ptX, ptY)
            If oWord Is Nothing Then
                Return
            Else
                m_oWords = New CscXDocWords()
                m_oWords.Append(oWord)
                RaiseEvent WordsSelected(m_oWords)
            End If
        End If
    End Sub


    Public Property ReturnWords() As Boolean Implements IDocumentViewer.ReturnWords
        Get
            Return (m_bReturnWords)
        End Get
        Set
            m_bReturnWords = Value
        End Set
    End Property

    ''' <summary>
    ''' Needs a current XDoc. A locator index past the end draws nothing. Each keyword on the shown
    ''' page becomes a borderless zone labelled with its text and confidence, e.g. "Total" at 0.875
    ''' gives "Total (87.50%)", with one orange color for background and text back.
    ''' </summary>
    Private Sub DisplayKeywords()
        If Me.HighlightKeywords = False Then Return
        If m_CurrentLocatorIndex >= m_CurrentXDoc.Locators.Count Then Return

        Dim oLocator = m_CurrentXDoc.Locators.ItemByIndex(m_CurrentLocatorIndex)
        Dim oZone As MpsSelectionZone
        ' The flag is True only while these zones are appended and is set back to False after the
        ' loop.
        m_bAutomaticZoneAdd = True

        For i As Integer = 0 To oLocator.Keywords.Count - 1
            Dim oKeyword = oLocator.Keywords(i)
            If oKeyword.PageNr = m_CurrentDisplayPage Then
                Dim altved As String = String.Empty

                oZone = MpsViewer1.Zones.Append(oKeyword.Left, oKeyword.Top, oKeyword.Width, oKeyword.Height, oKeyword.Text & " (" & Format(oKeyword.Confidence * 100, "0.00") & "%)" & altved)
                oZone.BorderVisible = False
                oZone.BackgroundColor = Convert.ToUInt32(RGB(249, 158, 65))
                oZone.TextBackColor = Convert.ToUInt32(RGB(249, 158, 65))
            End If
        Next

        m_bAutomaticZoneAdd = False
    End Sub


    ''' <summary>
    ''' m_SpecialRects must have at least four ":" parts: red, green and blue, then "|"-separated
    ''' items of "page;left;top;width;height;text". For example
    ''' "255:0:0:0;10;20;100;30;Total|1;5;5;50;10;X" draws one red zone on page 0 and skips the page
    ''' 1 item unless that page is shown.
    ''' </summary>
    Private Sub DisplaySpecialRects()
        Dim sArr() As String = m_SpecialRects.Split(New Char() {":"})
        Dim sArr2() As String = sArr(3).Split(New Char() {"|"})
        m_bAutomaticZoneAdd = True

        For i As Integer = 0 To UBound(sArr2)
            Dim arr() As String = sArr2(i).Split(New Char() {";"})

            If CInt(arr(0)) = m_CurrentDisplayPage Then
                Dim oZone As MpsSelectionZone = MpsViewer1.Zones.Append(CInt(arr(1)), CInt(arr(2)), CInt(arr(3)), CInt(arr(4)), arr(5))
                oZone.BorderVisible = False
                oZone.BackgroundColor = Convert.ToUInt32(RGB(CInt(sArr(0)), CInt(sArr(1)), CInt(sArr(2))))
                oZone.TextBackColor = oZone.BackgroundColor
            End If
        Next

        m_bAutomaticZoneAdd = False
    End Sub

    ''' <summary>
    ''' Only stores the string; DisplaySpecialRects parses and draws it.
    ''' </summary>
    Sub HighlightSpecialRects(ByVal s As String) Implements IDocumentViewer.HighlightSpecialRects
        m_SpecialRects = s
    End Sub

    Public Event WordsSelected As IDocumentViewer.WordsSelectedEventHandler Implements IDocumentViewer.WordsSelected

    Public Property LocatorHighlightMode() As eLocatorHighlightMode Implements IDocumentViewer.LocatorHighlightMode
        Get
            Return (m_LocatorHighlightMode)
        End Get

        Set
            m_LocatorHighlightMode = value
        End Set
    End Property

    Public Property ZoneInformation() As IDocumentViewer.eZoneInformation Implements IDocumentViewer.ZoneInformation
        Get
            Return (m_eZoneInformation)
        End Get

        Set
            m_eZoneInformation = value
        End Set
    End Property

    ''' <summary>
    ''' The keywords of the shown field: with none (an empty text) no keywords are marked on the page.
    ''' </summary>
    Public Sub SetKeywords(ByVal sKeywords As String)
        HighlightKeywords = Len(sKeywords) > 0
    End Sub

    ''' <summary>
    ''' Zero puts both settings back to their first enum member.
    ''' </summary>
    Public Sub ResetHighlighting() Implements IDocumentViewer.ResetHighlighting
        m_eZoneInformation = 0
        m_LocatorHighlightMode = 0
    End Sub

    ''' <summary>
    ''' Shows a page of the current XDoc: its image and its text, and the page tools for it. A page number out of
    ''' range (-1 when the field has no page) keeps the page that is shown; bLoadImage loads the image again.
    ''' </summary>
    Public Sub DisplayXDocPage(ByVal PageNr As Integer, Optional ByVal bLoadImage As Boolean = False) Implements IDocumentViewer.DisplayXDocPage
        If m_CurrentXDoc Is Nothing Then Return
        Dim nCount As Integer = m_CurrentXDoc.CDoc.Pages.Count
        If nCount = 0 Then Return
        ' With 3 pages, PageNr 5 and page 1 shown, page 1 is kept; if the shown page is itself out
        ' of range (e.g. -1), page 0 is used.
        If PageNr < 0 OrElse PageNr >= nCount Then
            PageNr = If(m_CurrentDisplayPage >= 0 AndAlso m_CurrentDisplayPage < nCount, m_CurrentDisplayPage, 0)
        End If
        ' The page is redrawn only when forced, when it changes or when the viewer is empty. The
        ' page tools below are updated every time.
        If bLoadImage OrElse PageNr <> m_CurrentDisplayPage OrElse MpsViewer1.Document Is Nothing Then
            m_CurrentDisplayPage = PageNr
            AssignDocument(PageNr)
            SetTextFromXDocPage(m_CurrentXDoc.Pages.ItemByIndex(PageNr))
            ' The status bar shows the page's resolution and number.
            DisplayFilename(m_CurrentFilename)
        End If
        UltraToolbarsManager1.Tools("PrevPage").SharedProps.Enabled = PageNr > 0
        UltraToolbarsManager1.Tools("NextPage").SharedProps.Enabled = PageNr < nCount - 1
    End Sub

    ''' <summary>
    ''' PDF pages turn off Rotate Left, Rotate Right and Save. Other pages switch to the image only
    ''' while the viewer is visible.
    ''' </summary>
    Private Sub AssignDocument(pageNr As Integer)
        MpsViewer1.ShowPageImage(m_CurrentXDoc, pageNr)
        If Not m_CurrentXDoc.IsPdf(pageNr) Then
            If MpsViewer1.Visible Then
                SwitchToImage()
            End If
        Else
            UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("Save").SharedProps.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only sets the check state of the ShowImageBW tool.
    ''' </summary>
    Public Sub SetImageToBW(bCheked As Boolean)
        CType(UltraToolbarsManager1.Tools("ShowImageBW"), StateButtonTool).Checked = bCheked
    End Sub
End Class
