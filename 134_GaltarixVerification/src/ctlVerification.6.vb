' Relays document, folder, field and annotation events to the script hosts m_oVerificationForm,
' m_oFolderPanel and m_oProj, and answers script requests for label text, folder class name, page,
' scroll and zoom by reading or setting the labels and m_DocViewer. Each Fire method sets its own
' processing flag before calling the script and clears it afterwards, and while m_bForceSyncEvents
' is set that flag drops nested calls to the same event. Script exceptions are caught and shown in
' a message box, so the flag is cleared again and the caller continues. PanelFields gets its
' folder-area background from DrawFolderBackground, which both the Paint and SizeChanged handlers
' call. GaltarixSuspendLayout and GaltarixResumeLayout must be called as a pair around batched
' changes to PanelFields.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Mailroom.Common
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared
Imports Galtarix.Shared.Annotations
Imports Galtarix.Shared.Commands.Framework
Imports Galtarix.Shared.Configuration
Imports Galtarix.Shared.Imaging
Imports Galtarix.Validation
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.IO
Partial Public Class ctlVerification
    Inherits UserControl

#Region "Events"
    Public Delegate Sub PageChangedEventHandler(ByVal PageIndex As Integer)
    Public Delegate Sub ZoomChangedEventHandler(ByVal ZoomStep As Double)
    Public Delegate Sub DocumentVerifiedEventHandler()
    Public Delegate Sub ViewerDockingChangedEventHandler()
    Public Delegate Sub AutomaticFocusChangedEventHandler(ByVal AutomaticFocus As Boolean)

    ''' <summary>
    ''' Explicit values fix the integer behind each docking side, which matters wherever a
    ''' DockingType is stored or compared as an Integer.
    ''' </summary>
    Public Enum DockingType As Integer
        DockLeft = 0
        DockRight = 1
        DockTop = 2
        DockBottom = 3
    End Enum

    Public Enum ImageQuadrant As Integer
        TopLeft = 0
        TopRight = 1
        BottomLeft = 2
        BottomRight = 3
    End Enum
#End Region

#Region "Declarations"

#End Region

#Region "Functions"
    '--------------------------------------------------------------------------
    ' Name: HandleFieldVerifiedChanged
    '
    ' Input:
    ' Output:
    ' Remarks:      Handles the VerifiedChanged event.
    '   it checks whether the field change is evaluated and sets the m_bDocModified flag
    '   the m_bDocModified flag is used to identify the modified state of the file
    '   At last it updates the textbox state, the field status and the icon
    '--------------------------------------------------------------------------
    Private Sub HandleFieldVerifiedChanged(ByVal oVerItem As ICscXDocVerificationItem)
        ' With m_bEvalFieldChange off, a verification change is ignored completely: the document
        ' is not marked modified and no textbox, status or icon is refreshed.
        If Not m_bEvalFieldChange Then Exit Sub



        m_bDocModified = True


        Dim oTB As VerificationTextBox
        oTB = GetTextBox(oVerItem)
        ' When no textbox is found for the item, only the textbox refresh is skipped; field status
        ' and the icon are still updated.
        If Not oTB Is Nothing Then UpdateTextBoxState(oTB, oVerItem)

        UpdateFieldStatus()
        UpdateIcon(oVerItem)
    End Sub
    Private Sub FireDocumentLoaded()
        ' Without a verification form there is no script host to notify.
        If m_oVerificationForm Is Nothing Then Exit Sub

        ' The re-entrancy guard only acts while m_bForceSyncEvents is set; otherwise a call made
        ' from inside the running script fires the script again.
        If m_bProcessingDocumentLoadedEvent And m_bForceSyncEvents Then Exit Sub

        m_bProcessingDocumentLoadedEvent = True

        Try
            m_oVerificationForm.ScriptFireDocumentLoaded(m_oXDoc)
        Catch ue As Exception
            MsgBox(ue.Message, MsgBoxStyle.Exclamation, Main.m_sMsgBoxTitle)
        End Try

        ' Because the catch above handles script exceptions, this reset is reached after a failing
        ' script too, so the guard does not stay set.
        m_bProcessingDocumentLoadedEvent = False
    End Sub
    ''' <summary>
    ''' oNextFocusField is ByRef: after the script runs, the next field is fetched again by name
    ''' from m_oXDoc.Fields, and the caller gets whatever item that name resolves to.
    ''' </summary>
    Private Sub FireBeforeFieldGetFocus(ByVal oLastFocusField As ICscXDocVerificationItem, ByRef oNextFocusField As ICscXDocVerificationItem)
        If m_oVerificationForm Is Nothing Then Exit Sub

        If m_bProcessingBeforeFieldGetFocusEvent And m_bForceSyncEvents Then Exit Sub

        m_bProcessingBeforeFieldGetFocusEvent = True

        Try
            ' A Nothing next field is passed to the script as an empty name.
            Dim sName As String = If(oNextFocusField Is Nothing, "", oNextFocusField.Name)
            If oLastFocusField Is Nothing Then
                ' Exit Try skips the script for a folder-level target but still reaches the flag
                ' reset below, leaving oNextFocusField unchanged.
                If oNextFocusField.OwnerType <> CscValidationItemOwnerType.CscVIOwnerDocType Then Exit Try

                m_oVerificationForm.ScriptFireBeforeFieldGetFocus(m_oXDoc, "", sName)
                oNextFocusField = m_oXDoc.Fields.ItemByName(sName)
            Else
                ' With a previous field, the script fires only when moving from a document field
                ' to another document field or to no field; any move involving a folder field
                ' skips it.
                If oLastFocusField.OwnerType = CscValidationItemOwnerType.CscVIOwnerDocType Then
                    If oNextFocusField Is Nothing OrElse oNextFocusField.OwnerType = CscValidationItemOwnerType.CscVIOwnerDocType Then
                        m_oVerificationForm.ScriptFireBeforeFieldGetFocus(m_oXDoc, oLastFocusField.Name, sName)
                        oNextFocusField = m_oXDoc.Fields.ItemByName(sName)
                    End If
                End If
            End If
        Catch ue As Exception
            MsgBox(ue.Message, MsgBoxStyle.Exclamation, Main.m_sMsgBoxTitle)
        End Try

        m_bProcessingBeforeFieldGetFocusEvent = False
    End Sub
    Private Sub FireAfterFieldConfirmed(ByVal oVerItem As ICscXDocVerificationItem)
        If m_oVerificationForm Is Nothing Then Exit Sub

        If m_bProcessingAfterFieldConfirmedEvent And m_bForceSyncEvents Then Exit Sub

        m_bProcessingAfterFieldConfirmedEvent = True

        Try
            ' Owner type picks the host: document fields go to the verification form with m_oXDoc,
            ' folder fields to the folder panel with m_oXFolder, and any other owner type fires
            ' nothing.
            Select Case oVerItem.OwnerType
                Case CscValidationItemOwnerType.CscVIOwnerDocType
                    ' Casting through Object converts the interface reference to the concrete
                    ' field class the script expects; if the item is not that class the cast
                    ' throws, and the catch shows it in a message box.
                    m_oVerificationForm.ScriptFireAfterFieldConfirmed(m_oXDoc, CType(CType(oVerItem, Object), Galtarix.Cascade.XDoc.CscXDocField))
                Case CscValidationItemOwnerType.CscVIOwnerFolderType
                    m_oFolderPanel.ScriptFireAfterFieldConfirmed(m_oXFolder, CType(CType(oVerItem, Object), Galtarix.Cascade.XDoc.CscXFolderField))
            End Select
        Catch ue As Exception
            MsgBox(ue.Message, MsgBoxStyle.Exclamation, Main.m_sMsgBoxTitle)
        End Try

        m_bProcessingAfterFieldConfirmedEvent = False
    End Sub
    Private Sub FireAfterFieldChanged(ByVal oVerItem As ICscXDocVerificationItem)
        If m_oVerificationForm Is Nothing Then Exit Sub

        ' Nothing fires while m_bDisplayingData is set, so values written into the controls during
        ' display do not reach the script as changes.
        If m_bDisplayingData Then Exit Sub

        ' m_bFireFieldChanged is a separate switch that mutes only this event; the other Fire
        ' methods do not check it.
        If Not m_bFireFieldChanged Then Exit Sub

        If m_bProcessingFieldChangedEvent And m_bForceSyncEvents Then Exit Sub

        m_bProcessingFieldChangedEvent = True

        Try
            Select Case oVerItem.OwnerType
                Case CscValidationItemOwnerType.CscVIOwnerDocType
                    m_oVerificationForm.ScriptFireAfterFieldChanged(m_oXDoc, CType(CType(oVerItem, Object), Galtarix.Cascade.XDoc.CscXDocField))
                Case CscValidationItemOwnerType.CscVIOwnerFolderType
                    m_oFolderPanel.ScriptFireAfterFieldChanged(m_oXFolder, CType(CType(oVerItem, Object), Galtarix.Cascade.XDoc.CscXFolderField))
            End Select
        Catch ue As Exception
            MsgBox(ue.Message, MsgBoxStyle.Exclamation, Main.m_sMsgBoxTitle)
        End Try

        m_bProcessingFieldChangedEvent = False
    End Sub
    Private Sub FireAfterFieldGotFocus(ByVal oVerItem As ICscXDocVerificationItem)
        If m_oVerificationForm Is Nothing Then Exit Sub

        ' As with field changes, got-focus is not reported to the script while data is being
        ' displayed.
        If m_bDisplayingData Then Exit Sub

        If m_bProcessingFieldGotFocusEvent And m_bForceSyncEvents Then Exit Sub

        m_bProcessingFieldGotFocusEvent = True

        Try
            Select Case oVerItem.OwnerType
                Case CscValidationItemOwnerType.CscVIOwnerDocType
                    m_oVerificationForm.ScriptFireFieldGotFocus(m_oXDoc, CType(CType(oVerItem, Object), Galtarix.Cascade.XDoc.CscXDocField))
                Case CscValidationItemOwnerType.CscVIOwnerFolderType
                    m_oFolderPanel.ScriptFireFieldGotFocus(m_oXFolder, CType(CType(oVerItem, Object), Galtarix.Cascade.XDoc.CscXFolderField))
            End Select
        Catch ue As Exception
            MsgBox(ue.Message, MsgBoxStyle.Exclamation, Main.m_sMsgBoxTitle)
        End Try

        m_bProcessingFieldGotFocusEvent = False
    End Sub
    Private Sub FireFolderLoaded()
        ' Only the folder panel's script is called here, so the check is on m_oFolderPanel rather
        ' than the verification form.
        If m_oFolderPanel Is Nothing Then Exit Sub

        If m_bProcessingFireFolderLoadedEvent And m_bForceSyncEvents Then Exit Sub

        m_bProcessingFireFolderLoadedEvent = True
        Try
            m_oFolderPanel.ScriptFireFolderLoaded(m_oXFolder)
        Catch ue As Exception
            MsgBox(ue.Message, MsgBoxStyle.Exclamation, Main.m_sMsgBoxTitle)
        End Try
        m_bProcessingFireFolderLoadedEvent = False
    End Sub
    Private Sub FireApplicationAnnotationSaved(ByVal p_iAntIndex As Integer)
        If m_bProcessingFireAnnotationSavedEvent And m_bForceSyncEvents Then Exit Sub

        m_bProcessingFireAnnotationSavedEvent = True
        Try
            ' The project raises the event first; the annotations of m_oXDoc for m_CurrentPage are
            ' then synced back to the viewer, so what the viewer shows follows the XDoc after the
            ' event has run.
            m_oProj.RaiseEventAnnotationSaved(m_oXDoc, p_iAntIndex)
            AnnotationProvider1.SyncXDocToViewer(m_oXDoc, m_CurrentPage, False)
        Catch ue As Exception
            MsgBox(ue.Message, MsgBoxStyle.Exclamation, Main.m_sMsgBoxTitle)
        End Try

        m_bProcessingFireAnnotationSavedEvent = False
    End Sub
    Private Sub FireApplicationAnnotationCreated(ByVal p_iAntIndex As Integer)
        If m_bProcessingFireAnnotationCreatedEvent And m_bForceSyncEvents Then Exit Sub

        m_bProcessingFireAnnotationCreatedEvent = True
        Try
            m_oProj.RaiseEventAnnotationCreated(m_oXDoc, p_iAntIndex)
            AnnotationProvider1.SyncXDocToViewer(m_oXDoc, m_CurrentPage, False)
        Catch ue As Exception
            MsgBox(ue.Message, MsgBoxStyle.Exclamation, Main.m_sMsgBoxTitle)
        End Try

        m_bProcessingFireAnnotationCreatedEvent = False
    End Sub

    '--------------------------------------------------------------------------
    ' Name: lblError_SizeChanged
    '
    ' Input:
    ' Output:
    ' Remarks: EventHandler for lblError.SizeChanged.
    '--------------------------------------------------------------------------
    Private Sub lblError_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblError.SizeChanged
        AdjustFontSize(lblError)
    End Sub
    Private Sub lblError_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblError.TextChanged
        AdjustFontSize(lblError)
    End Sub
    ''' <summary>
    ''' Paints the PanelFields background, marking the folder-field area at its top either as a
    ''' filled band or as a 4-pixel separator line below it, according to the form's SeparatorStyle.
    ''' </summary>
    Private Sub DrawFolderBackground(ByVal g As Graphics)
        ' Each early exit leaves the background unpainted; only a missing m_oClass clears it to
        ' white.
        If Not m_bPaint Then Exit Sub

        If m_oVerificationForm Is Nothing Then Exit Sub

        If m_FolderPanelHeight = 0 Then Exit Sub

        If m_oClass Is Nothing Then
            g.Clear(Color.White)
            Exit Sub
        End If
        If m_oVerificationForm.SeparatorStyle <> CscFolderFieldsValidationSeparatorStyle.CscFFVSeparatorStyleNone Then
            Dim sColor() As String
            Dim sColor2() As String
            Dim oColor As Color
            Dim oColor2 As Color
            ' BackColor is a "R;G;B" string; for "255;240;200" the parts become
            ' Color.FromArgb(255, 240, 200) at full alpha. Fewer than three parts, a non-numeric
            ' part or a value outside 0 to 255 makes this throw.
            sColor = m_oFolderPanel.BackColor.Split(";"c)
            oColor = Color.FromArgb(CType(sColor(0), Integer), CType(sColor(1), Integer), CType(sColor(2), Integer))
            Dim br As LinearGradientBrush
            Select Case m_oVerificationForm.SeparatorStyle
                Case CscFolderFieldsValidationSeparatorStyle.CscFFVSeparatorStyleGradient
                    sColor2 = m_oFolderPanel.Backcolor2.Split(";"c)
                    oColor2 = Color.FromArgb(CType(sColor2(0), Integer), CType(sColor2(1), Integer), CType(sColor2(2), Integer))
                    g.Clear(Color.White)
                    If m_oFolderPanel.UseGradient Then
                        ' The gradient runs horizontally across the panel width, from BackColor on
                        ' the left to Backcolor2 on the right.
                        br = New LinearGradientBrush(New Point(0, 0), New Point(PanelFields.Width, 0), oColor, oColor2)
                        ' AutoScrollPosition.Y is zero or negative, so the band moves up with
                        ' scrolling: with m_FolderPanelHeight 120 and the panel scrolled 50
                        ' pixels, the band is 120 + 4 - 50 = 74 pixels high.
                        g.FillRectangle(br, 0, 0, PanelFields.Width, m_FolderPanelHeight + 4 + PanelFields.AutoScrollPosition.Y)
                        br.Dispose()
                    Else
                        Using sb As New SolidBrush(oColor)
                            g.FillRectangle(sb, 0, 0, PanelFields.Width, m_FolderPanelHeight + 4 + PanelFields.AutoScrollPosition.Y)
                        End Using
                    End If

                Case CscFolderFieldsValidationSeparatorStyle.CscFFVSeparatorStyleSingle
                    g.Clear(Color.White)
                    Using sb As New SolidBrush(oColor)
                        ' The separator is a 4-pixel strip starting right below the folder area;
                        ' with height 120 and a 50-pixel scroll it is drawn at y = 70.
                        g.FillRectangle(sb, 0, m_FolderPanelHeight + PanelFields.AutoScrollPosition.Y, PanelFields.Width, 4)
                    End Using

                Case CscFolderFieldsValidationSeparatorStyle.CscFFVSeparatorStyleNone
            End Select
        Else
            g.Clear(Color.White)
        End If
    End Sub

    '--------------------------------------------------------------------------
    ' Name: PanelFields_Paint
    '
    ' Input:
    ' Output:
    ' Remarks: EventHandler for PanelFields.Paint.
    '--------------------------------------------------------------------------
    Private Sub PanelFields_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelFields.Paint
        DrawFolderBackground(e.Graphics)
    End Sub

    '--------------------------------------------------------------------------
    ' Name: PanelFields_SizeChanged
    '
    ' Input:
    ' Output:
    ' Remarks: EventHandler for PanelFields.SizeChanged.
    '   it calls drawfolderbackground sub to change the background color
    '--------------------------------------------------------------------------
    Private Sub PanelFields_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelFields.SizeChanged
        ' Drawing uses a Graphics from CreateGraphics, which the Using block disposes; nothing is
        ' kept, and the next Paint draws the background again.
        Using g As Graphics = PanelFields.CreateGraphics
            DrawFolderBackground(g)
        End Using
    End Sub

    '--------------------------------------------------------------------------
    ' Name: ApplyTextColor
    '
    ' Input: oldColor - The old TextColor, or the color that currently
    '   resides on the textboxes.
    '   newColor - The color to apply.
    '
    ' Output:
    '
    ' Remarks: Changes the text color on all verification textboxes with
    '   oldColor to newColor.  Used by the color picker.
    '--------------------------------------------------------------------------
    Private Sub ApplyTextColor(ByVal oldColor As Color, ByVal newColor As Color)
        ' Only direct children of each panel in m_Panels are visited, so controls nested deeper
        ' keep their color. The color test runs first, so IsVerificationTextbox is called only for
        ' controls that match oldColor.
        Dim p As Panel
        For Each p In m_Panels
            Dim c As Control
            For Each c In p.Controls
                If (Colorize.ColorsAreEqual(c.ForeColor, oldColor)) Then
                    If (IsVerificationTextbox(c)) Then
                        c.ForeColor = newColor
                    End If
                End If
            Next
        Next
    End Sub

    '--------------------------------------------------------------------------
    ' Name: ApplyHighlightColor
    '
    ' Input: oldColor - The old Highlight Color, or the color that currently
    '   resides on the selection zones.
    '   newColor - The color to apply.
    '
    ' Output:
    '
    ' Remarks: Changes the text highlight color on all verification
    '   selection zones with oldColor to newColor.  Used by the color picker.
    '--------------------------------------------------------------------------
    Private Sub ApplyHighlightColor(ByVal oldColor As UInt32, ByVal newColor As UInt32)
        Dim i As Int32
        ' Every zone is cast to MpsSelectionZone, so a zone of another type would throw. Colors
        ' are compared as packed UInt32 values, so a zone matches only if its value is exactly
        ' equal.
        For i = 0 To m_DocViewer.Zones.Count - 1
            If (CType(m_DocViewer.Zones(i), MpsSelectionZone).BackgroundColor.Equals(oldColor)) Then
                CType(m_DocViewer.Zones(i), MpsSelectionZone).BackgroundColor = newColor
            End If
        Next i
    End Sub

    '--------------------------------------------------------------------------
    ' Name: GetRootFolder
    '
    ' Input: oXFolder - A folder.
    '
    ' Output: The folders root folder.  Maybe the same as the parameter 
    '   returned if the parameter was the root folder.
    '
    ' Remarks: 
    '--------------------------------------------------------------------------
    Private Function GetRootFolder(ByVal oXFolder As Galtarix.Cascade.XDoc.CscXFolder) As Galtarix.Cascade.XDoc.CscXFolder
        ' Recurses up through ParentFolder until a folder has no parent; for a folder nested two
        ' levels deep it recurses twice and returns the top folder.
        If oXFolder.ParentFolder Is Nothing Then
            Return oXFolder
        Else
            Return GetRootFolder(oXFolder.ParentFolder)
        End If

    End Function

    '--------------------------------------------------------------------------
    ' Name: GetAllFolderFieldsVerified
    '
    ' Input:
    '
    ' Output: True if all folder fields of the current XFolder are verified,
    '   or if the folder panel is not shown.
    '
    ' Remarks: 
    '--------------------------------------------------------------------------
    Private Function GetAllFolderFieldsVerified() As Boolean
        Dim i As Int32

        ' A hidden folder panel never blocks verification: the result is True without looking at
        ' m_oXFolder. A folder with no fields also gives True.
        If Not m_bShowFolderPanel Then Return True

        For i = 0 To m_oXFolder.Fields.Count - 1
            If Not m_oXFolder.Fields.ItemByIndex(i).Verified Then
                Return False
            End If
        Next i
        Return True
    End Function

    '--------------------------------------------------------------------------
    ' Name: GetPanel
    '
    ' Input: c - A control.
    ' Output: The panel containing the control.
    '
    ' Remarks: Gets the panel that contains the control c.
    '   If no panel contains the control, PanelFields is returned.
    '--------------------------------------------------------------------------
    Private Function GetPanel(ByVal c As Control) As Panel
        ' Panels are matched by Name against the control's parent name, not by reference, so two
        ' panels with the same name resolve to the first in m_Panels. c must have a parent.
        For Each p As Panel In m_Panels
            If p.Name = c.Parent.Name Then Return p
        Next
        ' Controls outside every listed panel fall back to PanelFields.
        Return Me.PanelFields
    End Function

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' With m_bCanPaint False the base OnPaint is skipped, so this control's Paint event is not
        ' raised; child controls still paint themselves.
        If m_bCanPaint Then
            MyBase.OnPaint(e)
        End If
    End Sub

    '----------------------------------------------------------------------------
    ' Name: GaltarixSuspendLayout
    '
    ' Input: 
    ' Output: 
    '
    ' Remarks: Suspends painting of PanelFields and it's contents.
    '   To restart painting with all pending changes use GaltarixResumeLayout.
    '----------------------------------------------------------------------------
    Private Sub GaltarixSuspendLayout()
        ' LockWindowUpdate locks one window at a time, and every call must be paired with
        ' GaltarixResumeLayout, or the panel stays frozen.
        LockWindowUpdate(PanelFields.Handle)
    End Sub

    '-----------------------------------------------------------------------------
    ' Name: GaltarixResumeLayout
    '
    ' Input: 
    ' Output: 
    ' Remarks: Restarts painting of PanelFields and it's contents.
    '-----------------------------------------------------------------------------
    Private Sub GaltarixResumeLayout()
        ' Passing IntPtr.Zero to LockWindowUpdate unlocks whichever window is currently locked and
        ' lets the pending changes repaint.
        LockWindowUpdate(IntPtr.Zero)
    End Sub

    Private Sub UltraDockManager1_AfterDockChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinDock.PaneEventArgs) Handles UltraDockManager1.AfterDockChange
        ' The docking menus are refreshed with True only when the pane has ended up docked; any
        ' other docked state passes False.
        InternalUpdateDockingMenus(e.Pane.DockedState = Infragistics.Win.UltraWinDock.DockedState.Docked)
    End Sub

    Private Sub m_oVerificationForm_ScriptLabelGetText(ByVal Name As String, ByRef pText As String)
        ' The name is resolved in the form definition, then mapped to its UltraLabel on screen, so
        ' the script reads the text currently displayed, including earlier script changes.
        Dim oLabel As CscVerificationLabel = m_oVerificationForm.GetLabel(Name)
        Dim oUltraLabel As Infragistics.Win.Misc.UltraLabel = GetLabel(oLabel, CscValidationItemOwnerType.CscVIOwnerDocType)
        pText = oUltraLabel.Text
    End Sub

    Private Sub m_oVerificationForm_ScriptLabelSetText(ByVal Name As String, ByVal Text As String)
        ' Setting text changes only the displayed UltraLabel, not the label definition in
        ' m_oVerificationForm.
        Dim oLabel As CscVerificationLabel = m_oVerificationForm.GetLabel(Name)
        Dim oUltraLabel As Infragistics.Win.Misc.UltraLabel = GetLabel(oLabel, CscValidationItemOwnerType.CscVIOwnerDocType)
        oUltraLabel.Text = Text
    End Sub

    Private Sub m_oFolderPanel_ScriptLabelGetText(ByVal Name As String, ByRef pText As String)
        ' Folder-panel counterpart of the label lookup: the owner type selects the folder labels
        ' instead of the document labels.
        Dim oLabel As CscVerificationLabel = m_oFolderPanel.GetLabel(Name)
        Dim oUltraLabel As Infragistics.Win.Misc.UltraLabel = GetLabel(oLabel, CscValidationItemOwnerType.CscVIOwnerFolderType)
        pText = oUltraLabel.Text
    End Sub

    Private Sub m_oFolderPanel_ScriptLabelSetText(ByVal Name As String, ByVal Text As String)
        Dim oLabel As CscVerificationLabel = m_oFolderPanel.GetLabel(Name)
        Dim oUltraLabel As Infragistics.Win.Misc.UltraLabel = GetLabel(oLabel, CscValidationItemOwnerType.CscVIOwnerFolderType)
        oUltraLabel.Text = Text
    End Sub

    Private Sub m_oFolderPanel_ScriptPanelGetFolderClassName(ByRef FolderClassName As String)
        ' Without a folder definition, FolderClassName keeps whatever value the caller passed in.
        If Not m_oFolderDef Is Nothing Then FolderClassName = m_oFolderDef.Name
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerDisplayPage(ByVal PageIndex As Integer)
        DisplayPage(PageIndex)
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerGetActivePageIndex(ByRef PageIndex As Integer)
        ' Reports m_CurrentPage, the page index this control tracks, instead of asking the viewer.
        PageIndex = m_CurrentPage
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerGetXOffSet(ByRef XOffSet As Integer)
        XOffSet = m_DocViewer.ScrollOffsetX
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerGetYOffSet(ByRef YOffSet As Integer)
        YOffSet = m_DocViewer.ScrollOffsetY
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerGetZoomMode(ByRef eZoomMode As Integer)
        ' The viewer's zoom mode is handed to the script as a plain Integer; the setter below
        ' assigns the script's Integer back unchanged.
        eZoomMode = m_DocViewer.ZoomMode
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerGetZoomValue(ByRef ZoomValue As Double)
        ZoomValue = m_DocViewer.Zoom
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerSetZoomMode(ByVal eZoomMode As Integer)
        m_DocViewer.ZoomMode = eZoomMode
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerSetZoomValue(ByVal ZoomValue As Double)
        m_DocViewer.Zoom = ZoomValue
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerZoomIn()
        m_DocViewer.ZoomIn()
    End Sub

    Private Sub m_oVerificationForm_ScriptDocViewerZoomOut()
        m_DocViewer.ZoomOut()
    End Sub

    ''' <summary>
    ''' The rectangle is passed through unchanged, in whatever units m_DocViewer.ZoomToRectangle
    ''' expects.
    ''' </summary>
    Private Sub m_oVerificationForm_ScriptDocViewerZoomToRectangle(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        m_DocViewer.ZoomToRectangle(x, y, w, h)
    End Sub

    Private Sub m_oVerificationForm_ScriptPanelGetFolderClassName(ByRef FolderClassName As String)
        ' Same lookup as the folder panel's handler, so both script hosts receive
        ' m_oFolderDef.Name.
        If Not m_oFolderDef Is Nothing Then FolderClassName = m_oFolderDef.Name
    End Sub
#End Region
End Class
