' Part of the zone viewer form that shows a document and lets the user place and manage zones on
' it. ShowDocNode turns a document node into an XDoc, either from its XDoc representation or by
' importing its TIFF file, and passes it to ShowXDoc. The index of the shown page is kept in
' m_CurrentDisplayPage, which DisplayInBW, IsImageColor, AddAnchorZone and the copy and paste
' routines all read. New anchor zones are converted from viewer pixels to millimetres and are kept
' only when the user confirms the properties dialog. Copying and pasting zones goes through
' _zoneClipboard and only works when the shown document is both a sample and a reference.
Option Strict Off
Option Explicit On

Imports Galtarix.Memphis.Viewer
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports System.IO
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.ImageClassifier
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Locator.AdvZone.Zones
Imports Galtarix.Cascade.AdvZoneLoc

#Region "frmZoneView"

Partial Public Class frmZoneView
   Inherits System.Windows.Forms.Form
   Implements IViewerControl

#Region "Member variables"

   'ZONE COPY

   'CURSOR MODE
   Private Enum CursorMode
      Selection
      ''' <summary>
      ''' OnPasteZones skips the group zone check only while the cursor is in this mode.
      ''' </summary>
      AddText
      AddOmr
      AddOmrGroup
      AddAnchor
   End Enum

#End Region

#Region "Declarations"
#End Region

#Region "Public Methods and Properties"
#Region "Events"

   Public Sub RefreshImage(ByVal PageNr As Integer) Implements IViewerControl.RefreshImage
      'just needed for the DocViewer
   End Sub

#End Region

#Region "Methods"
   Public Sub ShowDocNode(ByVal DocNode As CscDocNode, ByVal MakeVisible As Boolean) Implements IViewerControl.ShowDocNode
      ' Calls the four-argument overload with both the sample and the reference flag set to False.
      ShowDocNode(DocNode, MakeVisible, False, False)
   End Sub

   Public Sub ShowDocNodePage(ByVal PageIndex As Integer) Implements IViewerControl.ShowDocNodePage
      ' A request for the page already shown returns at once, so the page is not drawn again.
      If m_CurrentDisplayPage = PageIndex Then
         Return
      End If

      ' The index is stored before DisplayInBW or any other method here reads m_CurrentDisplayPage
      ' as the shown page.
      m_CurrentDisplayPage = PageIndex
      DisplayXDocPage(PageIndex, True)
   End Sub

   ''' <summary>
   ''' Uses the node's XDoc representation first and imports the TIFF file into a new XDoc only when
   ''' there is none. Any failure leaves XDoc as Nothing, and ShowXDoc is still called with it.
   ''' </summary>
   Public Sub ShowDocNode(ByVal DocNode As CscDocNode, ByVal MakeVisible As Boolean, ByVal IsSample As Boolean, ByVal IsReference As Boolean)

      Dim XDocRepresentation As CscXDocNode
      Dim XDoc As Cascade.XDoc.CscXDocument = Nothing
      If Not DocNode Is Nothing Then
         XDocRepresentation = DocNode.GetRepresentation("XDoc")

         If Not XDocRepresentation Is Nothing Then
            Try
               XDoc = XDocRepresentation.XDoc
            Catch exp As Exception
               'Definition file not found -> covered by MessageBox in XDocNode
            End Try
         Else
            Dim TiffRepresentation As CscTiffRepresentation
            TiffRepresentation = DocNode.GetRepresentation("Tiff")

            If Not TiffRepresentation Is Nothing Then
               ' A TIFF representation without a file name gives no document.
               If Not TiffRepresentation.FileName Is Nothing Then
                  XDoc = New Cascade.XDoc.CscXDocument
                  Try
                     XDoc.Import(TiffRepresentation.FileName, "TIFF")
                  Catch exp As Exception
                     'Unloading required to release file handle
                     XDoc.CDoc.UnloadImages()
                     XDoc = Nothing
                  End Try
               End If
            End If
         End If
      End If

      ' Also reached with Nothing, for example when DocNode is Nothing or the import failed.
      ShowXDoc(XDoc, IsSample, IsReference)

      ' The form is only made visible here and is never hidden.
      If MakeVisible = True Then
         Me.Visible = True
      End If

   End Sub

   ''' <summary>
   ''' Does nothing when no document or no valid page is shown. For a visible form showing a colour
   ''' page, it checks the ShowBW button and replaces the viewer image with the bitonal image made
   ''' by the given conversion. The scroll offsets are read before the swap and restored afterwards,
   ''' so the view stays on the same area.
   ''' </summary>
   Public Sub DisplayInBW(ByVal value As Cascade.XDoc.ICscColorConversion) Implements IViewerControl.DisplayInBW
      If m_CurrentXDoc Is Nothing Or m_CurrentDisplayPage < 0 Then
         Return
      End If

      If Me.Visible And IsImageColor() Then
         CType(UltraToolbarsManager1.Tools("ShowBW"), StateButtonTool).Checked = True
         Dim ScrollX As Integer = m_Viewer.ScrollOffsetX
         Dim ScrollY As Integer = m_Viewer.ScrollOffsetY
         m_Viewer.Document = m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).GetBitonalImage(value)
         m_Viewer.ScrollTo(ScrollX, ScrollY)
      End If
   End Sub

#End Region

#End Region

#Region "Zones"

   ''' <summary>
   ''' Labels and colours are refreshed only when the dialog reports that group zone members on the
   ''' current page changed.
   ''' </summary>
   Private Sub CheckGroupZones()
      If m_dlgLocZone.UpdateGroupZoneMembersOnCurrentPage() Then
         UpdateZoneLabelsAndColors()
      End If
   End Sub

   ''' <summary>
   ''' Turns the viewer zone at viewerZoneIndex into a new anchor with a unique name and the next
   ''' free id. It converts the zone's pixel rectangle to millimetres, using the horizontal
   ''' resolution for left and width and the vertical one for top and height. Returns the id on OK.
   ''' On cancel it returns -1 and does not append the anchor, but the viewer zone keeps the label
   ''' and ForeignId it was given.
   ''' </summary>
   Private Function AddAnchorZone(ByVal viewerZoneIndex As Integer) As Integer
      Dim ViewerZone As MpsSelectionZone = m_Viewer.Zones.Item(viewerZoneIndex)
      Dim AnchorZone As CscAdvZoneLocAnchorZone = New CscAdvZoneLocAnchorZone
      Dim AnchorName As String = UniqueNameCreator.GetUniqueAnchorName(m_ZoneLoc)
      Dim AnchorId As Integer = m_ZoneLoc.AnchorZones.GetNextId()
      AnchorZone.Id = AnchorId
      AnchorZone.Name = AnchorName
      ViewerZone.Text = AnchorZone.Name
      ViewerZone.ForeignId = AnchorZone.Id
      SetAnchorZoneColor(ViewerZone, AnchorZone.IsInvalid())
      AnchorZone.Left = Global.Galtarix.Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(ViewerZone.Left, m_Viewer.DocProps.XRes)
      AnchorZone.Top = Global.Galtarix.Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(ViewerZone.Top, m_Viewer.DocProps.YRes)
      AnchorZone.Width = Global.Galtarix.Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(ViewerZone.Width, m_Viewer.DocProps.XRes)
      AnchorZone.Height = Global.Galtarix.Locator.Viewer.UnitOfMeasurementConverter.ToMillimeter(ViewerZone.Height, m_Viewer.DocProps.YRes)
      AnchorZone.Page = m_CurrentDisplayPage
      ' The dialog is told of the change before the properties dialog opens, so it counts as
      ' modified even when the user cancels.
      m_dlgLocZone.ModifiedFromViewer()

      Dim PropertiesDialog As New dlgAnchorProperties
      PropertiesDialog.Init(AnchorZone, m_SampleRefXDoc, m_Project, AnchorZone.AnchorType, m_ZoneLoc, Me)
      AddHandler PropertiesDialog.ShowHelp, AddressOf OnShowHelp
      PropertiesDialog.ShowDialog(Me)
      If PropertiesDialog.DialogResult = DialogResult.OK Then
         m_AnchorZones.Append(AnchorZone)
         m_dlgLocZone.ModifiedFromViewer()
         m_dlgLocZone.CtlAnchors.UpdateAnchors()
      Else
         ' -1 tells the caller that no anchor was created.
         AnchorId = -1
      End If
      ' The handler is removed after the modal dialog closes and before Dispose, so the form keeps
      ' no link to the disposed dialog.
      RemoveHandler PropertiesDialog.ShowHelp, AddressOf OnShowHelp
      PropertiesDialog.Dispose()
      Return AnchorId
   End Function

   ''' <summary>
   ''' Works only on a point zone of zone type 1. For each anchor mapping whose ZoneId equals that
   ''' zone's ForeignId, every viewer zone with the mapped anchor's id is painted grey and
   ''' m_bDependentAnchorZonesMarked is set. UpdateAnchorZones restores the normal colours.
   ''' </summary>
   Private Sub HighlightDependentAnchorZones()
      If Not m_PointZone Is Nothing AndAlso m_PointZone.ZoneType = CType(1, MpsZoneType) Then
         Dim Mappings As CscAdvZoneLocAnchorMappings = m_ZoneLoc.AnchorMappings
         For i As Integer = 0 To Mappings.Count - 1
            If Mappings(i).ZoneId = m_PointZone.ForeignId Then
               Dim AnchorZone As CscAdvZoneLocAnchorZone = m_ZoneLoc.AnchorZones.ItemById(Mappings(i).AnchorZoneId)
               Dim ViewerZones As MpsSelectionZones = m_Viewer.Zones
               For j As Integer = 0 To ViewerZones.Count - 1
                  Dim ViewerZone As MpsSelectionZone = ViewerZones.Item(j)
                  If AnchorZone.Id = ViewerZone.ForeignId Then
                     ViewerZone.BackgroundColor = Convert.ToUInt32(RGB(200, 200, 200))
                     m_bDependentAnchorZonesMarked = True
                  End If
               Next
            End If
         Next
      End If
   End Sub

   ''' <summary>
   ''' Invalid anchors get a different background colour, but the border colour is the same either
   ''' way.
   ''' </summary>
   Private Sub SetAnchorZoneColor(ByRef ViewerZone As MpsSelectionZone, ByVal Invalid As Boolean)
      If Invalid Then
         ViewerZone.BackgroundColor = AnchorZoneBackColorInvalid
      Else
         ViewerZone.BackgroundColor = AnchorZoneBackColor
      End If
      ViewerZone.BorderColor = AnchorZoneBorderColor
   End Sub

   ''' <summary>
   ''' An invalid anchor is labelled as its name followed by the localized appendix in brackets, in
   ''' the form "Name (appendix)".
   ''' </summary>
   Private Function GetZoneLabel(ByVal AnchorZone As CscAdvZoneLocAnchorZone) As String
      Dim Label As String
      If AnchorZone.IsInvalid() Then
         Label = String.Format("{0} ({1})", AnchorZone.Name, My.Resources.frmZoneView_lng.InvalidAnchorAppendix)
      Else
         Label = AnchorZone.Name
      End If
      Return Label
   End Function

   ''' <summary>
   ''' Recolours each viewer zone whose ForeignId matches an anchor in m_AnchorZones, which also
   ''' undoes the grey from HighlightDependentAnchorZones. The flag is cleared only when at least
   ''' one zone matches.
   ''' </summary>
   Private Sub UpdateAnchorZones()
      Dim ViewerZone As MpsSelectionZone
      Dim AnchorZone As CscAdvZoneLocAnchorZone
      For i As Integer = 0 To m_AnchorZones.Count - 1
         AnchorZone = m_AnchorZones.Item(i)
         For j As Integer = 0 To m_Viewer.Zones.Count - 1
            ViewerZone = m_Viewer.Zones.Item(j)
            If AnchorZone.Id = ViewerZone.ForeignId Then
               SetAnchorZoneColor(ViewerZone, AnchorZone.IsInvalid())
               m_bDependentAnchorZonesMarked = False
            End If
         Next
      Next
   End Sub

   ''' <summary>
   ''' Decides from the source file of the shown page. A PDF source gives True. Otherwise the TIFF
   ''' colour type of the file is queried for the page: a result of 1 gives False and any other
   ''' value gives True. With no document loaded the function returns its default, False.
   ''' </summary>
   Private Function IsImageColor() As Boolean
      If Not m_CurrentXDoc Is Nothing Then
         If m_CurrentXDoc.CDoc.SourceFiles.ItemByIndex(m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).IndexOfSourceFile).FileType.ToLower() = "pdf" Then
            IsImageColor = True
         ElseIf (New CscImage).StgFilterControl(CscImageFileFormat.CscImgFileFormatTIFFUncompressed, CscStgControlOptions.CscStgCtrlTIFFColorType, m_CurrentXDoc.CDoc.SourceFiles.ItemByIndex(m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).IndexOfSourceFile).FileName, m_CurrentDisplayPage, 0) = 1 Then
            IsImageColor = False
         Else
            IsImageColor = True
         End If
      End If
   End Function

#End Region

#Region "Copy and Paste"

   ''' <summary>
   ''' Collects the selected viewer zones in ascending index order and passes the ForeignIds of
   ''' those with zone type 1 to the clipboard, skipping other types. The tools are refreshed
   ''' afterwards so that Paste can be enabled.
   ''' </summary>
   Private Function OnCopyZones() As Boolean
      If Not (m_IsSample And m_IsReference) Then
         Return False
      End If

      Dim ViewerZones As MpsSelectionZones = m_Viewer.Zones
      Dim SelectedIndices As New List(Of Integer)
      Dim ZoneIds As List(Of Integer)
      For i As Integer = 0 To ViewerZones.SelectedZonesCount - 1
         Dim ZoneIndex As Integer = ViewerZones.SelectedZonesIndex(i)
         SelectedIndices.Add(ZoneIndex)
      Next
      ' Sorted so that zones are copied in viewer order rather than in the order they were
      ' selected.
      SelectedIndices.Sort()

      ZoneIds = New List(Of Integer)
      For i As Integer = 0 To SelectedIndices.Count - 1
         Dim ZoneIndex As Integer = SelectedIndices(i)
         Dim ViewerZone As MpsSelectionZone = ViewerZones.Item(ZoneIndex)
         If ViewerZone.ZoneType = CType(1, MpsZoneType) Then
            ZoneIds.Add(ViewerZone.ForeignId)
         End If
      Next

      Dim Result As Boolean = _zoneClipboard.CopyZones(m_CurrentXDoc, CurrentDisplayPage, ZoneIds)
      UpdateCopyPasteTools()
      Return Result
   End Function

   ''' <summary>
   ''' After pasting, the viewer zones are rebuilt, the dialog is marked modified and its zone list
   ''' refreshed, and the pasted zones are selected by their ids.
   ''' </summary>
   Private Function OnPasteZones() As Boolean
      If Not (m_IsSample And m_IsReference) Then
         Return False
      End If

      Dim PastedIds As New List(Of Integer)
      Dim Result As Boolean = _zoneClipboard.PasteZones(m_CurrentXDoc, CurrentDisplayPage, PastedIds)
      If _cursorMode <> CursorMode.AddText Then
         CheckGroupZones()
      End If
      UpdateViewerZones()
      m_dlgLocZone.ModifiedFromViewer()
      ShowFONormal(True)
      m_dlgLocZone.UpdateZones(False, True)
      SelectViewerZonesByForeignId(PastedIds, MpsZoneType.MpsZoneTypeZone)
      Return Result
   End Function

   ''' <summary>
   ''' Copy is enabled once any selected zone of type 1 is found, and Paste follows the clipboard's
   ''' state. Both stay disabled unless the document is both a sample and a reference.
   ''' </summary>
   Private Sub UpdateCopyPasteTools()
      Dim CanCopy As Boolean = False
      Dim CanPaste As Boolean = False
      If m_IsSample And m_IsReference Then
         Dim ViewerZones As MpsSelectionZones = m_Viewer.Zones
         For i As Integer = 0 To ViewerZones.SelectedZonesCount - 1
            Dim ViewerZone As MpsSelectionZone = ViewerZones.Item(ViewerZones.SelectedZonesIndex(i))
            ' CanCopy is overwritten on each pass, so the loop exits at the first match to keep it
            ' True.
            CanCopy = ViewerZone.ZoneType = CType(1, MpsZoneType) And ViewerZone.Selected
            If CanCopy Then
               Exit For
            End If
         Next
         CanPaste = _zoneClipboard.CanPasteZones()
      End If
      UltraToolbarsManager1.Tools("Copy").SharedProps.Enabled = CanCopy
      UltraToolbarsManager1.Tools("Paste").SharedProps.Enabled = CanPaste
   End Sub

#End Region

#Region "Callback from dlgLocZone"

   ''' <summary>
   ''' Delegate signatures for callbacks: processing with classify and extract flags, saving,
   ''' showing a help topic by id, and reporting whether the viewer is visible.
   ''' </summary>
   Public Delegate Sub OnProcessCurrentDocumentEventHandler(ByVal bClassify As Boolean, ByVal bExtract As Boolean)
   Public Delegate Sub OnSaveCurrentDocumentEventHandler()
   Public Delegate Sub ShowHelpEventHandler(ByVal topicId As Integer)
   Public Delegate Sub ViewerVisibleEventHandler(ByVal bVisible As Boolean)

#End Region

End Class

#End Region
