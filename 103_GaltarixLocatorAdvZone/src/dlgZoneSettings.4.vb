' Dialog handlers that keep three views of a zone's blank-out regions in step: the
' m_BlankoutRegions list, the GridBOR rows and the viewer zones, which point back to a region
' through LongTag. Grid edits, add, delete and clear write to the region list first and then move,
' add or remove the matching viewer zone, with m_Prog raised only while the dialog itself changes
' viewer zones. Checkboxes and the rotation option copy their values to every selected zone and to
' m_ZoneParent, then rerun preprocessing or leave test mode. The BR, IPP and ABF test checkboxes
' depend on each other, and m_bEditing keeps their nested change events from cascading.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Forms
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Locator.Viewer
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Utils

Imports System.Math

Partial Public Class dlgZoneSettings
  Inherits System.Windows.Forms.Form

#Region "Private member variables"

#End Region

#Region "Viewer"
  Private Sub GridBOR_KeyUpEvent(sender As Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyUpEvent) Handles GridBOR.KeyUpEvent
    ' ListIndex is -1 when no row has the caret, so Delete only acts on an actual row.
    If e.keyCode = Keys.Delete And Not GridBOR.ListIndex = -1 Then
      DeleteBlanckOutRegions(GridBOR.ListIndex, False)
    End If
  End Sub

  Private Sub GridBOR_ItemClickAgain(sender As Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles GridBOR.ItemClickAgain
    ' A second click on the same cell opens in-place editing of exactly that cell.
    GridBOR.StartEdit(e.index, e.colNum)
  End Sub

  ''' <summary>
  ''' The edited value is pushed to the viewer zone, then the region is read back from it (rotated back
  ''' like a zone moved in the viewer) and shown rounded to one decimal, for example 12.345 becomes
  ''' 12.3. Exceptions are swallowed, and Finally marks the dialog modified whether or not the edit
  ''' took.
  ''' </summary>
  Private Sub GridBOR_PostEdit(sender As Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_PostEditEvent) Handles GridBOR.PostEdit
    If e.accepted Then
      Try
        ' e.index is used directly as the list position, so grid rows must stay in the same order
        ' as m_BlankoutRegions; an index out of range throws and ends in the Catch.
        Dim zone As CscAdvZoneLocBlankoutRegion = m_BlankoutRegions(e.index)
        Select Case e.colNum
          Case 0 'Left
            ' Text equal to the stored value's ToString counts as unchanged, so re-accepting
            ' "12.3" on a region already at 12.3 moves nothing.
            If GridBOR.CellText(e.index, 0) <> zone.Left.ToString Then
              zone.Left = ConvertToDouble(GridBOR.CellText(e.index, 0))
              m_Prog = True
              RepositionViewerZone(e.index)
              m_Prog = False
              RepositionZone(GetViewerZoneIndex(e.index))
            End If
          Case 1 'Top
            If GridBOR.CellText(e.index, 1) <> zone.Top.ToString Then
              zone.Top = ConvertToDouble(GridBOR.CellText(e.index, 1))
              m_Prog = True
              RepositionViewerZone(e.index)
              m_Prog = False
              RepositionZone(GetViewerZoneIndex(e.index))
            End If
          Case 2 'Width
            If GridBOR.CellText(e.index, 2) <> zone.Width.ToString Then
              zone.Width = ConvertToDouble(GridBOR.CellText(e.index, 2))
              m_Prog = True
              RepositionViewerZone(e.index)
              m_Prog = False
              RepositionZone(GetViewerZoneIndex(e.index))
            End If
          Case 3 'Height
            If GridBOR.CellText(e.index, 3) <> zone.Height.ToString Then
              zone.Height = ConvertToDouble(GridBOR.CellText(e.index, 3))
              m_Prog = True
              RepositionViewerZone(e.index)
              m_Prog = False
              RepositionZone(GetViewerZoneIndex(e.index))
            End If
        End Select
      Catch ex As Exception
        'no handling
      Finally
        Modified = True
      End Try
    End If
  End Sub

  Private Sub dlgZoneSettings_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Every close is cancelled while the error provider holds an error for the name box, whatever
    ' the close reason, and that error text is shown.
    If Not String.IsNullOrEmpty(Me.epZoneName.GetError(Me.tbName)) Then
      MessageBox.Show(Me.epZoneName.GetError(Me.tbName), AppTitle)
      e.Cancel = True
    End If
  End Sub

  Private Sub dlgZoneSettings_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
    ' Only a new zone starts with focus in the name box.
    If m_bIsNewZone Then
      Me.tbName.Focus()
      Me.tbName.Select()
    End If
  End Sub

  Private Sub dlgZoneSettings_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = System.Windows.Forms.Keys.F1 Then
      InternalShowHelp()
    End If
  End Sub

  Private Sub chkABFLeft_CheckedChanged(sender As Object, e As EventArgs) Handles chkABFLeft.CheckedChanged
    ' Nothing is written unless both parent and child zones exist, and nothing while m_UpdateData
    ' or m_bInit is set, so setting the box from code under those flags does not count as an edit.
    If Not (m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing) Then
      If Not m_UpdateData AndAlso Not m_bInit Then
        For Each z As CscAdvZoneLocZone In m_vSelectedZones
          z.ABFLeft = chkABFLeft.Checked
        Next
        m_ZoneParent.ABFLeft = chkABFLeft.Checked
        Modified = True
        ' Preprocessing reruns with the current test boxes so the new edge setting is visible at
        ' once.
        PerformPreprocessing(chkBRTest.Checked, chkIPPTest.Checked, chkABFTest.Checked, False)
      End If
    End If
  End Sub

  Private Sub chkABFTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkABFTop.CheckedChanged
    If Not (m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing) Then
      If Not m_UpdateData AndAlso Not m_bInit Then
        For Each z As CscAdvZoneLocZone In m_vSelectedZones
          z.ABFTop = chkABFTop.Checked
        Next
        m_ZoneParent.ABFTop = chkABFTop.Checked
        Modified = True
        PerformPreprocessing(chkBRTest.Checked, chkIPPTest.Checked, chkABFTest.Checked, False)
      End If
    End If
  End Sub

  Private Sub chkABFRight_CheckedChanged(sender As Object, e As EventArgs) Handles chkABFRight.CheckedChanged
    If Not (m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing) Then
      If Not m_UpdateData AndAlso Not m_bInit Then
        For Each z As CscAdvZoneLocZone In m_vSelectedZones
          z.ABFRight = chkABFRight.Checked
        Next
        m_ZoneParent.ABFRight = chkABFRight.Checked
        Modified = True
        PerformPreprocessing(chkBRTest.Checked, chkIPPTest.Checked, chkABFTest.Checked, False)
      End If
    End If
  End Sub

  Private Sub chkABFBottom_CheckedChanged(sender As Object, e As EventArgs) Handles chkABFBottom.CheckedChanged
    If Not (m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing) Then
      If Not m_UpdateData AndAlso Not m_bInit Then
        For Each z As CscAdvZoneLocZone In m_vSelectedZones
          z.ABFBottom = chkABFBottom.Checked
        Next
        m_ZoneParent.ABFBottom = chkABFBottom.Checked
        Modified = True
        PerformPreprocessing(chkBRTest.Checked, chkIPPTest.Checked, chkABFTest.Checked, False)
      End If
    End If
  End Sub

  Private Sub chkABFTest_CheckedChanged(sender As Object, e As EventArgs) Handles chkABFTest.CheckedChanged
    ' Viewer editing is allowed only for an editable non-child zone outside ABF test mode.
    Dim bEnable As Boolean = (Not (m_IsChild)) And m_bEditable And (Not chkABFTest.Checked)
    Viewer.AllowDeletion = bEnable
    Viewer.AllowInsert = bEnable
    Viewer.AllowMove = bEnable
    Viewer.AllowResize = bEnable
    Viewer.AllowSelection = bEnable
    ' While ABF testing is on, the add, delete and clear buttons are hidden, lblBOR is shown, and
    ' the grid panel shrinks from 122 to 98 to fill the freed space.
    Dim bHideBtns As Boolean = (chkABFTest.Checked() And (Not (m_IsChild)) And grpBORs.Enabled And m_bEditable)
    GridBOR.Enabled = m_bEditable And (Not (bHideBtns))
    If bHideBtns Then
      GridBOR_Panel.Height = 98
    Else
      GridBOR_Panel.Height = 122
    End If

    btnBORAdd.Visible = Not bHideBtns
    btnBORDelete.Visible = Not bHideBtns
    btnBORClear.Visible = Not bHideBtns
    lblBOR.Visible = bHideBtns
    grpBORs.Refresh()
    ' The layout above runs even when this handler fires nested, but the cascade below runs only
    ' at the outermost level. Setting the other test boxes here raises their handlers, which skip
    ' because m_bEditing is True, so exactly one PerformPreprocessing runs.
    If Not m_bEditing Then
      m_bEditing = True
      ' ABF testing needs IPP testing, and BR testing too when BR is enabled; switching ABF off
      ' clears them both.
      If chkABFTest.Checked Then
        If chkBREnable.Checked AndAlso Not chkBRTest.Checked Then chkBRTest.Checked = True
        If Not chkIPPTest.Checked Then chkIPPTest.Checked = True
      Else
        If chkBREnable.Checked AndAlso chkBRTest.Checked Then chkBRTest.Checked = False
        If chkIPPTest.Checked Then chkIPPTest.Checked = False
      End If
      PerformPreprocessing(chkBRTest.Checked, chkIPPTest.Checked, chkABFTest.Checked, False)
      m_bEditing = False
    End If
  End Sub

  Private Sub chkIPPTest_CheckedChanged(sender As Object, e As EventArgs) Handles chkIPPTest.CheckedChanged
    If Not m_bEditing Then
      m_bEditing = True
      ' Turning IPP testing on also turns on BR testing when BR is enabled; turning it off clears
      ' BR and ABF testing, since both are tied to it.
      If chkIPPTest.Checked Then
        If chkBREnable.Checked AndAlso Not chkBRTest.Checked Then chkBRTest.Checked = True
      Else
        If chkBRTest.Checked Then chkBRTest.Checked = False
        If chkABFTest.Checked Then chkABFTest.Checked = False
      End If
      ' ABF is passed as False because this path never leaves ABF testing active on its own.
      PerformPreprocessing(chkBRTest.Checked, chkIPPTest.Checked, False, False)
      m_bEditing = False
    End If
  End Sub

  Private Sub chkBRTest_CheckedChanged(sender As Object, e As EventArgs) Handles chkBRTest.CheckedChanged
    If Not m_bEditing Then
      m_bEditing = True
      ' Turning BR testing off clears the tests that build on it. Turning it on switches nothing
      ' else on, so only the BR step is run.
      If Not chkBRTest.Checked Then
        If chkABFTest.Checked Then chkABFTest.Checked = False
        If chkIPPTest.Checked Then chkIPPTest.Checked = False
      End If
      PerformPreprocessing(chkBRTest.Checked, False, False, False)
      m_bEditing = False
    End If
  End Sub

  Private Sub chkBREnable_CheckedChanged(sender As Object, e As EventArgs) Handles chkBREnable.CheckedChanged
    If Not (m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing) Then
      If Not m_UpdateData AndAlso Not m_bInit Then
        ' m_bEditing is set without checking it, so the test boxes cleared below do not cascade
        ' into their own preprocessing runs.
        m_bEditing = True
        m_ZoneParent.PerformBR = chkBREnable.Checked
        If m_ZoneParent.PerformBR Then
          ' Background removal settings are saved to this dialog and to m_dlgLocZone only when it
          ' is being enabled.
          SaveBackgroundRemoval()
          m_dlgLocZone.SaveBackgroundRemoval()
        End If
        Modified = True
        CheckBackgroundRemovalControls()
        If chkBRTest.Checked Then chkBRTest.Checked = False
        If chkABFTest.Checked Then chkABFTest.Checked = False
        If chkIPPTest.Checked Then chkIPPTest.Checked = False
        ' Every test mode is off after this change, so preprocessing runs with all flags False.
        PerformPreprocessing(False, False, False, False)
        m_bEditing = False
      End If
    End If
  End Sub

  Private Sub optRotation_ValueChanged(sender As Object, e As EventArgs) Handles optRotation.ValueChanged
    If Not (m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing) Then
      If Not m_UpdateData AndAlso Not m_bInit Then
        ' Only "0", "90", "180" and "270" map to a rotation; any other value changes no zone but
        ' still marks the dialog modified and refreshes the viewer.
        Select Case CType(optRotation.Value, String)
          Case "0"
            For Each z As CscAdvZoneLocZone In m_vSelectedZones
              z.Rotation = CscAdvZoneLocZoneRotation.adlzR0
            Next
            m_ZoneParent.Rotation = CscAdvZoneLocZoneRotation.adlzR0
          Case "90"
            For Each z As CscAdvZoneLocZone In m_vSelectedZones
              z.Rotation = CscAdvZoneLocZoneRotation.adlzR90
            Next
            m_ZoneParent.Rotation = CscAdvZoneLocZoneRotation.adlzR90
          Case "180"
            For Each z As CscAdvZoneLocZone In m_vSelectedZones
              z.Rotation = CscAdvZoneLocZoneRotation.adlzR180
            Next
            m_ZoneParent.Rotation = CscAdvZoneLocZoneRotation.adlzR180
          Case "270"
            For Each z As CscAdvZoneLocZone In m_vSelectedZones
              z.Rotation = CscAdvZoneLocZoneRotation.adlzR270
            Next
            m_ZoneParent.Rotation = CscAdvZoneLocZoneRotation.adlzR270
        End Select
        Modified = True
        UpdateViewerZones()
        CancelTestMode()
      End If
    End If
  End Sub

  Private Sub GridBOR_CaretChange(sender As Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles GridBOR.CaretChange
    m_Prog = True
    ' The grid row index is passed as the viewer zone position directly, not looked up through
    ' GetViewerZoneIndex.
    Viewer.Zones.SelectZone(e.index, True)
    m_Prog = False
  End Sub

#End Region

#Region "Blank-out regions"

  Private Sub btnBORAdd_Click(sender As Object, e As EventArgs) Handles btnBORAdd.Click
    Dim zone As New CscAdvZoneLocBlankoutRegion
    ' Without a small zone image the new region is a fixed 20 by 10 at the origin, in the same
    ' millimetre units the converter returns.
    If m_ZoneImageSmall Is Nothing Then
      zone.Left = 0
      zone.Top = 0
      zone.Width = 20
      zone.Height = 10
    Else
      zone.Left = UnitOfMeasurementConverter.ToMillimeter(5, GetXResolution)
      zone.Top = UnitOfMeasurementConverter.ToMillimeter(5, GetYResolution)
      ' Size is capped so the region keeps its offset as a margin on both sides, for example an
      ' image converting to 15 mm wide with Left at 0.5 mm gives Width = Min(20, 15 - 1) = 14.
      zone.Width = Min(20, UnitOfMeasurementConverter.ToMillimeter(m_ZoneImageSmall.Width, GetXResolution) - 2 * zone.Left)
      zone.Height = Min(10, UnitOfMeasurementConverter.ToMillimeter(m_ZoneImageSmall.Height, GetYResolution) - 2 * zone.Top)
    End If
    ' The region is appended last, so its index is Count - 1; the grid row and the viewer zone are
    ' added after it under that same index.
    m_BlankoutRegions.Append(zone)
    Dim index As Integer = m_BlankoutRegions.Count - 1
    GridBlankoutRegionUpdate(index, True)
    UpdateControls()
    m_Prog = True
    AddViewerZone(index)
    m_Prog = False
    Modified = True
  End Sub

  Private Sub btnBORDelete_Click(sender As Object, e As EventArgs) Handles btnBORDelete.Click
    ' The caret row must also be selected; a caret on an unselected row deletes nothing.
    If Not GridBOR.ListIndex = -1 AndAlso GridBOR.Selected(GridBOR.ListIndex) Then
      DeleteBlanckOutRegions(GridBOR.ListIndex, False)
    End If
  End Sub

  Private Function GetViewerZoneIndex(ByVal blankOutRegionIndex As Integer) As Integer
    ' Linear scan in viewer order that returns the first zone whose LongTag equals the region
    ' index, or -1 when no zone has it.
    For i As Integer = 0 To Viewer.Zones.Count - 1
      If Viewer.Zones(i).LongTag = blankOutRegionIndex Then
        Return i
      End If
    Next
    Return -1
  End Function

  Private Function GetViewerZone(ByVal blankOutRegionIndex As Integer) As MpsSelectionZone
    Dim zoneIndex As Integer = GetViewerZoneIndex(blankOutRegionIndex)
    ' Callers get Nothing instead of an index when no viewer zone carries that region index.
    If zoneIndex = -1 Then
      Return Nothing
    End If
    Return Viewer.Zones(zoneIndex)
  End Function

  Private Sub DeleteBlanckOutRegions(ByVal blankOutRegionIndex As Integer, ByVal calledFromZoneDeletedEvent As Boolean)
    ' Indexes of -1 or at or past Count are ignored, so repeated or stale calls do nothing.
    If (blankOutRegionIndex <> -1) AndAlso (blankOutRegionIndex < m_BlankoutRegions.Count) Then
      ' List and grid drop the same position, which keeps grid row n tied to region n.
      m_BlankoutRegions.Remove(blankOutRegionIndex)
      GridBOR.RemoveItem(blankOutRegionIndex)
      UpdateControls()
      For i As Integer = 0 To Viewer.Zones.Count - 1
        ' Region indexes above the deleted one shift down to match the list, for example deleting
        ' region 1 of 3 turns a zone tagged 2 into 1; each zone's text is then rebuilt from its
        ' position and new tag.
        If (Viewer.Zones(i).LongTag > blankOutRegionIndex) Then
          Viewer.Zones(i).LongTag -= 1
        End If
        Viewer.Zones(i).Text = "Index=" & i.ToString & " BOR=" & Viewer.Zones(i).LongTag.ToString
      Next i
      ' The viewer has already removed its zone here, so only the grid selection is moved. It goes
      ' to the previous row when the deleted index was past the new last row.
      If (calledFromZoneDeletedEvent) Then
        'The zone has already been deleted. No need to delete it through VB.
        If m_BlankoutRegions.Count > 0 Then
          If blankOutRegionIndex >= m_BlankoutRegions.Count Then
            'deleted zone was in the end of the list - adjusting ListIndex
            GridBOR.ListIndex = blankOutRegionIndex - 1
            GridBOR.Selected(blankOutRegionIndex - 1) = True
          Else
            'deleted zone was in the middle of the list
            GridBOR.ListIndex = blankOutRegionIndex
            GridBOR.Selected(blankOutRegionIndex) = True
          End If
        End If
      Else
        m_Prog = True
        ' When the call does not come from the viewer's own deletion event, the viewer zone is
        ' removed here, with m_Prog marking it as a change made by the dialog.
        DeleteViewerZone(GetViewerZoneIndex(blankOutRegionIndex))
        m_Prog = False
      End If
      ' Any deletion ends test mode and marks the dialog modified.
      CancelTestMode()
      Modified = True
    End If
  End Sub

  Private Sub btnBORClear_Click(sender As Object, e As EventArgs) Handles btnBORClear.Click
    If MessageBox.Show(My.Resources.dlgZoneSettings_lng.ClearBORPrompt, AppTitle, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
      ' Index 0 is deleted repeatedly because each deletion shifts the rest down, so position 0
      ' stays valid until the list is empty and the loop ends.
      While m_BlankoutRegions.Count > 0
        DeleteBlanckOutRegions(0, False)
      End While
    End If
  End Sub

#End Region

End Class
