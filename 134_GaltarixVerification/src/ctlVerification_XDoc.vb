' Manages keyboard focus and per-field verification state for the verification control. It walks
' the panels in m_Panels in tab order to find the next unverified, writable field. When that field
' lies on another panel, it switches the UltraTabControl stored under "TABCONTROL" in PanelFields,
' then focuses the field through TryFocusField or FocusFirstField. VerifyItem checks typed text
' according to the field definition's verification mode; for double keying it keeps the previous
' entry in m_sTryToVerify and clears the box between tries. CheckAllFieldsVerified then either
' raises DocumentVerified or moves on to the next unverified field, while icons, colours and the
' error label follow each item's Verified flag.
Option Explicit On
Option Strict On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Shared
Imports Galtarix.Shared.modGeneral
Imports Galtarix.Transformation.Shared.modMain
Imports Galtarix.Cascade.OEM
Imports Galtarix.Validation
Imports Galtarix.Transformation.Shared.modGeneral
Imports Galtarix.Transformation.Shared

Partial Public Class ctlVerification
    Inherits System.Windows.Forms.UserControl

#Region "membervariables"

#End Region

#Region "private Methodes"

    ''' <summary>
    ''' Picks the status icon beside a field. An unverified field shows the read-only image when its
    ''' control (looked up with the two name prefixes) is read-only, and otherwise the not-verified
    ''' image with the item's error description as tooltip. A verified field shows the verified
    ''' image with an empty tooltip, and a field without an icon is left untouched.
    ''' </summary>
    Private Sub UpdateIcon(ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem)

        Dim oPicBox As Infragistics.Win.UltraWinEditors.UltraPictureBox = GetIcon(oVerItem)
        If oPicBox Is Nothing Then Return

        If Not oVerItem.Verified Then
            If IsVerControlReadonly(GetVerificationControl(oVerItem, "§$§CLASSFIELD§$§_", "§$§FOLDERFIELD§$§_")) Then
                oPicBox.Image = picReadOnly.Image
            Else
                oPicBox.Image = picNotVerified.Image
            End If
            ToolTip1.SetToolTip(oPicBox, oVerItem.ErrorDescription)
        Else
            oPicBox.Image = picVerified.Image
            ToolTip1.SetToolTip(oPicBox, "")
        End If

    End Sub

    ''' <summary>
    ''' Keeps the "no form" label 16 pixels narrower than the fields panel on every resize; for
    ''' example, a 400-pixel panel gives a 384-pixel label.
    ''' </summary>
    Private Sub Panel_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        lblNoForm.Width = PanelFields.Width - 16
    End Sub

    ''' <summary>
    ''' A field counts as visible exactly when a text box can be found for its verification item.
    ''' </summary>
    Private Function IsFieldVisible(ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem) As Boolean
        If GetTextBox(oVerItem) Is Nothing Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Writable means a text box exists and is enabled; a missing box yields False instead of an
    ''' error.
    ''' </summary>
    Private Function IsFieldWritable(ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem) As Boolean
        Dim oTextBox As System.Windows.Forms.TextBox
        oTextBox = GetTextBox(oVerItem)
        If oTextBox Is Nothing Then Return False
        Return oTextBox.Enabled
    End Function

    ''' <summary>
    ''' Hands the search over to FocusNextNotVerifiedField with the same arguments.
    ''' </summary>
    Private Sub EnterNextVerifiedField(ByVal bFromSelection As Boolean, ByVal oLastFocusField As Galtarix.Cascade.XDoc.ICscXDocVerificationItem)
        Dim oCtrl As System.Windows.Forms.Control

        If bFromSelection Then
            oCtrl = m_CurrentControl
        Else
            oCtrl = Me.ActiveControl
        End If

        FocusNextNotVerifiedField(bFromSelection, oLastFocusField)

    End Sub

    ''' <summary>
    ''' Searches the panels in m_Panels order for the first verification text box whose item is
    ''' unverified and whose control is not read-only, then passes it to TryFocusField so the
    ''' before-focus event fires for the move from oLastFocusField. If nothing qualifies,
    ''' FocusFirstField(True) runs only when CountFields reports at least one verified field.
    ''' </summary>
    Private Sub FocusNextNotVerifiedField(ByVal bFromSelection As Boolean, ByVal oLastFocusField As Galtarix.Cascade.XDoc.ICscXDocVerificationItem)
        Dim iMaxTabIndex As Integer = 999999
        Dim oNewTabCtrl As System.Windows.Forms.Control = Nothing

        Dim i As Integer
        Dim iPanelIndex As Integer
        Dim iTabIndex As Integer
        Dim iFields As Integer
        Dim iVerifiedFields As Integer
        Dim oCtrl As System.Windows.Forms.Control
        Dim oPanel As System.Windows.Forms.Panel

        Dim oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem

        If bFromSelection Then
            oCtrl = m_CurrentControl
            ' Starting from the control after m_CurrentControl keeps the search from returning the
            ' field that was just handled.
            oCtrl = GetNextControl(oCtrl, True)
        Else
            oCtrl = Me.ActiveControl
        End If

        For iPanelIndex = 0 To m_Panels.Count - 1
            i = iPanelIndex
            oPanel = m_Panels(i)

            ' The first panel continues from the starting control, while each later panel restarts
            ' at its lowest-TabIndex focusable child. A panel without controls keeps whatever
            ' oCtrl the previous panel's loop left behind.
            If iPanelIndex > 0 Then
                If oPanel.Controls.Count > 0 Then
                    oCtrl = GetFirstControlByTabIndex(oPanel)
                End If
            End If

            Do While Not (oCtrl Is Nothing)

                ' Prüfen, ob aktuelles Control ein Verifikationsfeld ist

                If (IsVerificationTextbox(oCtrl)) Then

                    oVerItem = GetVerItem(oCtrl)

                    ' Bei freigebbarem Feld Verifikation starten

                    If Not oVerItem.Verified And Not IsVerControlReadonly(oCtrl) Then
                        TryFocusField(oLastFocusField, oVerItem, oCtrl)
                        Exit Sub
                    End If

                End If

                ' iTabIndex is shared by all panels and never reset, so 3 × field count + 50
                ' bounds the total steps; for 20 fields that is 110. The check is skipped when no
                ' class is loaded.
                If Not m_oClass Is Nothing AndAlso iTabIndex > 3 * m_oClass.Fields.Count + 50 Then
                    ' Der Abruch der Schleife ist notwendig, da es sonst zur 
                    ' Endlosrekursion kommen kann, wenn Textboxen direkt ins
                    ' Panel gelegt werden.
                    Exit Do
                End If

                iTabIndex = iTabIndex + 1

                ' Nächstes Control holen
                oCtrl = oPanel.GetNextControl(oCtrl, True)

            Loop

        Next

        ' Reached only when no unverified, writable verification text box was found on any panel.
        CountFields(iFields, iVerifiedFields)

        If iVerifiedFields > 0 Then
            FocusFirstField(True)
        End If

    End Sub

    Private Function FocusNextFolderField(ByVal c As System.Windows.Forms.Control, ByVal bCheckInvalid As Boolean, ByVal bForward As Boolean, ByVal oLastFocusField As Galtarix.Cascade.XDoc.ICscXDocVerificationItem) As Boolean
        Dim i As Integer = 0

        Dim iReturn As Boolean

        Dim iNoControl, iFolderControl, iNoOrFolderControl As Integer

        Dim bCompX As Boolean

        bCompX = c Is Nothing

        iNoControl = If(bCompX, 1, 0)

        If c Is Nothing Then
            iFolderControl = 0
        Else
            iFolderControl = If(c.Name.StartsWith("§$§FOLDER"), 1, 0)
        End If

        iNoOrFolderControl = iNoControl Or iFolderControl

        Return iReturn
    End Function

    ''' <summary>
    ''' Moves focus forward or backward from the active control, or from oStartingControl when
    ''' given. The target is the next control that IsFieldVerItem accepts, that is not read-only and
    ''' that is not already active; a verification text box also gets its text selected. Nothing
    ''' happens without a starting control or an XDoc, and it also exits early when the XDoc is
    ''' present but the class is missing.
    ''' </summary>
    Private Sub FocusNextField(ByVal bForward As Boolean, Optional ByVal oStartingControl As System.Windows.Forms.Control = Nothing, Optional ByVal bLastCellActive As Boolean = False)
        Dim iMaxTabIndex As Integer = Integer.MaxValue

        Dim i As Integer
        Dim iTabIndex As Integer
        Dim iPanelIndex As Integer
        Dim iIsVisible As Integer
        Dim oCtrl As System.Windows.Forms.Control
        Dim oPanel As System.Windows.Forms.Panel

        Dim iTabControlIndex As Integer

        Dim bNumFieldsOnPanel As Boolean

        If oStartingControl Is Nothing Then
            oCtrl = Me.ActiveControl
        Else
            oCtrl = oStartingControl
        End If

        If oCtrl Is Nothing Then Exit Sub

        If Not m_oXDoc Is Nothing Then

            If m_oClass Is Nothing Then Exit Sub  ' Verification ohne Class ist nicht möglich

            ' iIsVisible counts the panels found so far that have no focusable items; it is
            ' subtracted from the panel index when moving forward and added when moving backward.
            iIsVisible = 0

            For iPanelIndex = 0 To m_Panels.Count - 1

                ' Bei folgendem Fall wurde das zu durchsuchende Panel anders festgelegt.
                ' Testlauf 0.5.G Nr. 110-3
                If Not (oCtrl Is Nothing) AndAlso oCtrl.Name.StartsWith("§$§FOLDER") Then

                    If bForward Then
                        iTabControlIndex = 0
                    Else
                        iTabControlIndex = 0
                    End If

                Else
                    iTabControlIndex = 0
                End If

                If bForward Then
                    ' Example with three panels and none empty: forward visits i = 0, 1, 2, while
                    ' backward visits (3 - 0) Mod 3 = 0, then 2, then 1, so both directions begin
                    ' on panel 0.
                    i = (iTabControlIndex + iPanelIndex - iIsVisible) Mod (m_Panels.Count)
                Else
                    i = (iTabControlIndex + m_Panels.Count - iPanelIndex + iIsVisible) Mod (m_Panels.Count)
                End If
                oPanel = m_Panels.Item(i)

                ' Ermittlung der freigebbaren Felder auf diesem Panel

                bNumFieldsOnPanel = GetFocussableItemsCount(oPanel) = 0

                If bNumFieldsOnPanel Then
                    iIsVisible = iIsVisible + 1
                End If

                ' The tab is switched here only when oCtrl is Nothing, the panel has no focusable
                ' items and the panel is not index 0.
                If oCtrl Is Nothing And bNumFieldsOnPanel AndAlso i <> 0 Then DirectCast(PanelFields.Controls("TABCONTROL"), Infragistics.Win.UltraWinTabControl.UltraTabControl).SelectedTab = DirectCast(PanelFields.Controls("TABCONTROL"), Infragistics.Win.UltraWinTabControl.UltraTabControl).Tabs(i)

                Do While Not (oCtrl Is Nothing)

                    ' GetNextControl on the panel only moves among that panel's descendants, so
                    ' running past its last or first control returns Nothing.
                    oCtrl = oPanel.GetNextControl(oCtrl, bForward)


                    ' On Nothing the search wraps to the panel's first or last tab stop, depending
                    ' on direction.
                    If oCtrl Is Nothing Then

                        If bForward Then
                            oCtrl = GetFirstControlByTabIndex(oPanel)
                        Else
                            oCtrl = GetLastControlByTabIndex(oPanel)
                        End If

                    End If

                    ' Excluding the active control keeps the search from stopping on the control
                    ' it started from.
                    If Not oCtrl Is Nothing Then

                        ' Prüfen, ob aktuelles Control ein Verifikationsfeld ist

                        If IsFieldVerItem(oCtrl) And Not IsVerControlReadonly(oCtrl) And oCtrl IsNot Me.ActiveControl Then

                            oCtrl.Focus()

                            If IsVerificationTextbox(oCtrl) Then
                                DirectCast(oCtrl, VerificationTextBox).SelectAll()
                            End If
                            Exit Sub
                        End If

                    End If

                    ' Shared cap of 4 × field count + 100 steps (180 for 20 fields) ends the panel
                    ' loop when the wrap-around keeps cycling without finding a target; m_oClass
                    ' is known to be set here because of the exit above.
                    If iTabIndex > m_oClass.Fields.Count * 4 + 100 Then
                        Exit Do
                    End If

                    iTabIndex = iTabIndex + 1

                Loop
            Next

        End If
    End Sub

    ''' <summary>
    ''' Counts only the panel's direct children that IsFieldValItem accepts and that are not
    ''' read-only. FocusNextField treats a result of 0 as a panel with nothing to focus.
    ''' </summary>
    Private Function GetFocussableItemsCount(ByVal oPanel As System.Windows.Forms.Panel) As Integer
        Dim oCtrl As System.Windows.Forms.Control
        Dim iCount As Integer = 0
        For Each oCtrl In oPanel.Controls
            If IsFieldValItem(oCtrl) AndAlso Not IsVerControlReadonly(oCtrl) Then
                iCount = iCount + 1
            End If
        Next

        Return iCount
    End Function

    ''' <summary>
    ''' Returns the direct child with the smallest TabIndex that can take focus and is a tab stop,
    ''' skipping UltraTabControl instances by type name, or Nothing when no child qualifies. Because
    ''' the comparison is strict, ties keep the first child met in the Controls collection.
    ''' </summary>
    Private Function GetFirstControlByTabIndex(ByVal oPanel As System.Windows.Forms.Panel) As System.Windows.Forms.Control
        Dim oCtrl As System.Windows.Forms.Control
        Dim iMinTabIndex As Integer = Integer.MaxValue
        GetFirstControlByTabIndex = Nothing

        For Each oCtrl In oPanel.Controls
            With oCtrl

                ' Working around:
                ' Ohne die TypeName = "UltraTabControl" - Abfrage greift
                ' die lokale Variable GetFirstControlByTabIndex = .... beim zweiten
                ' mal innerst der IF-Bedingung direkt auf das UltraTabControl - obwohl
                ' es normalerweise immer am meisten links oben oder oben ist.
                ' Durch dieses Working around setzen wir den Suchbeginn immer
                ' eins nach dem UltraTabControl an.

                If .TabIndex < iMinTabIndex AndAlso .CanFocus AndAlso .TabStop And .GetType.Name <> "UltraTabControl" Then

                    iMinTabIndex = .TabIndex
                    GetFirstControlByTabIndex = oCtrl

                End If
            End With
        Next
    End Function

    ''' <summary>
    ''' Counterpart of GetFirstControlByTabIndex that returns the largest TabIndex tab stop,
    ''' excluding UltraTabControl. The comparison starts at 0 and is strict, so a child with
    ''' TabIndex 0 is never returned, and a panel whose only tab stop has index 0 yields Nothing.
    ''' </summary>
    Private Function GetLastControlByTabIndex(ByVal oPanel As System.Windows.Forms.Panel) As System.Windows.Forms.Control
        Dim oCtrl As System.Windows.Forms.Control
        Dim iMaxTabIndex As Integer = 0
        GetLastControlByTabIndex = Nothing

        For Each oCtrl In oPanel.Controls
            With oCtrl
                If .TabIndex > iMaxTabIndex AndAlso .TabStop And .GetType.Name <> "UltraTabControl" Then
                    iMaxTabIndex = .TabIndex
                    GetLastControlByTabIndex = oCtrl
                End If
            End With
        Next
    End Function

    ''' <summary>
    ''' Handles a manual Tab or Shift+Tab by walking the whole control's tab order with
    ''' GetNextControl from the active control. It focuses the first control whose panel, found with
    ''' GetPanel and compared by Name, is the first panel in m_Panels. The walk stops on Nothing, on
    ''' the same control returned twice in a row, or after 4 × field count + 100 steps, and it does
    ''' nothing without a class.
    ''' </summary>
    Private Sub FocusNextFieldWithTab(ByVal bForward As Boolean)

        Dim iMaxTabIndex As Integer = 999999
        Dim oPrevTabCtrl As System.Windows.Forms.Control = Nothing
        Dim oNewTabCtrl As System.Windows.Forms.Control = Nothing

        Dim iTabIndex As Integer
        Dim oCtrl As System.Windows.Forms.Control

        Dim oFirstPanel As System.Windows.Forms.Panel
        Dim oActPanel As System.Windows.Forms.Panel

        If m_oClass Is Nothing Then Exit Sub

        ' Bei manueller Tab-Aktion muss zuerst das nächste freigebbare Control
        ' herausgefunden werden

        oCtrl = Me.ActiveControl

        If Not oCtrl Is Nothing Then
            If Not bForward Then
                ' Tab-Shift-Aktion:
                ' Ausnahme: Bei Shift-Tab muss aber jedes vorhergehende Control gesucht werden 
                ' (auch disable-Controls), sonst wird ein Schleifengang ausgelassen und es geht
                ' nicht rückwärts

                If oCtrl.GetType.Name = "EmbeddableTextBoxWithUIPermissions" Then oCtrl = Me.GetNextControl(oCtrl, bForward)

            End If
        End If


        ' Aufsuchen des vorausgehenden oder des folgenden freigebbaren Controls

        Do

            ' Nächstes Control holen

            oCtrl = Me.GetNextControl(oCtrl, bForward)

            oNewTabCtrl = oCtrl

            If oNewTabCtrl Is Nothing Then Exit Sub

            ' Selbe Suche nicht nochmals wegen:Testlauf 0.5.G Nr. 107-8
            ' Control, welches vorher erfasst wurde, wurde "noch einmal" im Zuge der Suche
            ' nach dem vorausgehenden Control wieder angetroffen.

            If oNewTabCtrl Is oPrevTabCtrl Then Exit Do
            ' Remembering the previous result lets the loop detect GetNextControl returning the
            ' same control again instead of advancing.
            oPrevTabCtrl = oNewTabCtrl

            ' Bei jedem neuen Control wieder von erstem Panel aus starten

            oFirstPanel = m_Panels.Item(0)

            ' Handelt es sich noch um Controls der 1. Karteikarte ?

            oActPanel = GetPanel(oCtrl)

            ' Controls on other panels are passed over and the walk continues to the next control.
            If oFirstPanel.Name = oActPanel.Name Then
                oCtrl.Focus()
                Exit Sub
            End If

            ' Testlauf 0.5.G Nr. 100-6
            ' Eine Endlosschleife wurde durch die Felder durchlaufen.
            If iTabIndex > m_oClass.Fields.Count * 4 + 100 Then
                Exit Do
            End If

            iTabIndex = iTabIndex + 1

        Loop
    End Sub

    ''' <summary>
    ''' Finds the enabled text box with the lowest tab position among document fields, plus folder
    ''' fields when m_bShowFolderPanel is set; with bCheckVerified only unverified items count. When
    ''' checking, the hit goes through TryFocusField so the before-focus event fires. Without the
    ''' check, the box is focused directly and its Enter handling is run by hand if Focus did not
    ''' trigger it.
    ''' </summary>
    Public Sub FocusFirstField(ByVal bCheckVerified As Boolean, Optional ByVal Tabindex As Integer = 0)

        If m_oXDoc Is Nothing Then Exit Sub

        Dim iMinTabIndex As Integer = Integer.MaxValue

        Dim oFirstFocusField As System.Windows.Forms.Control = Nothing    ' erstes Feld, in welches fokusniert wird
        Dim oFirstFocusVerificationItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem = Nothing

        Dim i As Integer
        Dim iFields As Integer

        ' Declared as Double to hold the position including the row offset before it is converted
        ' back to the Integer minimum.
        Dim iTabIndex As Double

        Dim oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem
        Dim oCurrCtrl As VerificationTextBox

        Dim iRowIndex As Integer

        ' Docfields
        For i = 0 To m_oXDoc.Fields.Count - 1

            oVerItem = DirectCast(m_oXDoc.Fields.ItemByIndex(i), Galtarix.Cascade.XDoc.ICscXDocVerificationItem)

            If Not oVerItem.Verified Or Not bCheckVerified Then

                ' iRowIndex is passed to GetTextBox and then used as the row offset below.
                oCurrCtrl = GetTextBox(oVerItem, iRowIndex)

                If Not (oCurrCtrl Is Nothing) Then

                    ' Rows are ranked by adding row index × 1000, so a field at TabIndex 5 in row
                    ' 2 ranks as 2005, behind any field on row 0.
                    iTabIndex = GetTabIndex(oCurrCtrl) + iRowIndex * 1000

                    ' The strict comparison lets the first field in collection order win among
                    ' equal positions, and a disabled box is never picked.
                    If iTabIndex < iMinTabIndex And oCurrCtrl.Enabled Then
                        iMinTabIndex = CInt(iTabIndex)
                        oFirstFocusField = oCurrCtrl
                        oFirstFocusVerificationItem = oVerItem
                    End If

                End If

            End If
        Next

        If m_bShowFolderPanel Then

            ' Folderfields
            For i = 0 To m_oXFolder.Fields.Count - 1

                oVerItem = DirectCast(m_oXFolder.Fields.ItemByIndex(i), Galtarix.Cascade.XDoc.ICscXDocVerificationItem)

                If Not oVerItem.Verified Or Not bCheckVerified Then

                    oCurrCtrl = GetTextBox(oVerItem)

                    If Not (oCurrCtrl Is Nothing) Then

                        ' Folder fields use their plain TabIndex without any row offset.
                        iTabIndex = GetTabIndex(oCurrCtrl)

                        If iTabIndex < iMinTabIndex And oCurrCtrl.Enabled Then
                            iMinTabIndex = CInt(iTabIndex)
                            oFirstFocusField = oCurrCtrl
                            oFirstFocusVerificationItem = oVerItem
                        End If

                    End If

                End If

            Next

        End If


        If bCheckVerified Then
            ' Find first invalid field: 

            If oFirstFocusVerificationItem Is Nothing And oFirstFocusField Is Nothing Then

                If m_oVerificationForm Is Nothing Then Exit Sub

                If m_oFolderPanel Is Nothing Then
                    iFields = GetFieldCount(m_oVerificationForm)
                Else
                    iFields = GetFieldCount(m_oVerificationForm) + GetFieldCount(m_oFolderPanel)
                End If

                ' If every field is verified (and a verification form exists), the search is
                ' repeated without the verified filter so focus still lands on the first field;
                ' the second call takes the other branch, so it does not recurse further.
                FocusFirstField(False)
                Exit Sub
            Else
                TryFocusField(Nothing, oFirstFocusVerificationItem, oFirstFocusField)
                Exit Sub
            End If
        Else
            If Not oFirstFocusField Is Nothing Then
                ' A box that already holds focus gets no Enter event from Focus, so the handler is
                ' called directly to set it up before its text is selected.
                If oFirstFocusField.ContainsFocus Then
                    If IsVerificationTextbox(oFirstFocusField) Then
                        FieldTextbox_Enter(oFirstFocusField, New System.EventArgs)
                        DirectCast(oFirstFocusField, VerificationTextBox).SelectAll()
                    End If
                Else
                    ' Cleared before Focus; if it is still False afterwards, Enter is treated as
                    ' not raised and the handler is invoked directly.
                    m_bControlEnterCalled = False

                    oFirstFocusField.Focus()

                    If Not m_bControlEnterCalled Then

                        ' Enter - Event, welches durch Focus() eventuell nicht 
                        ' hervorgerufen wurde

                        If IsVerificationTextbox(oFirstFocusField) Then
                            FieldTextbox_Enter(oFirstFocusField, New System.EventArgs)
                        End If

                    End If

                    If IsVerificationTextbox(oFirstFocusField) Then
                        DirectCast(oFirstFocusField, VerificationTextBox).SelectAll()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raises the before-focus event for the move from oLastFocusField to oNextFocusField, then
    ''' compares oNewFocusItem with the requested item by owner type and name. A differing item that
    ''' is still unverified becomes the target when it exists in the XDoc or, with the folder panel
    ''' shown, in the XFolder. The method then selects the target panel's tab when needed and
    ''' focuses the control, running Enter by hand if necessary and selecting all text.
    ''' </summary>
    Private Sub TryFocusField(ByVal oLastFocusField As Galtarix.Cascade.XDoc.ICscXDocVerificationItem, ByVal oNextFocusField As Galtarix.Cascade.XDoc.ICscXDocVerificationItem, ByVal oNextCtrl As System.Windows.Forms.Control)
        Dim oCtrl As System.Windows.Forms.Control

        Dim oNewFocusItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem = oNextFocusField

        'Beim Setzen des Focus auf das folgende Control muss Beforefieldgetfocus() des letzten
        'Kontrolls ausgelöst werden.

        oCtrl = oNextCtrl

        FireBeforeFieldGetFocus(oLastFocusField, oNewFocusItem)

        If Not (oNewFocusItem.OwnerType = oNextFocusField.OwnerType) _
        Or Not (oNewFocusItem.Name = oNextFocusField.Name) Then

            ' The name is looked up in the XDoc first and in the XFolder second; a replacement
            ' that is already verified is ignored and the original target is kept.
            If m_oXDoc.Fields.Exists(oNewFocusItem.Name) Then
                If Not (oNewFocusItem.Verified) Then
                    ' Das feld existiert im XDoc
                    oNextFocusField = oNewFocusItem
                End If
            ElseIf m_bShowFolderPanel AndAlso m_oXFolder.Fields.Exists(oNewFocusItem.Name) Then
                If Not (oNewFocusItem.Verified) Then
                    ' Das Feld existiert im XFolder
                    oNextFocusField = oNewFocusItem
                End If
            End If

            ' When the target changed, the control comes from the chosen item's text box; if none
            ' is found, the control passed in stays.
            Dim oTextBox As VerificationTextBox = GetTextBox(oNextFocusField)
            If Not oTextBox Is Nothing Then oCtrl = oTextBox

        End If

        If Not oCtrl Is Nothing Then

            Dim oPanelCurr, oPanelNew As System.Windows.Forms.Panel

            oPanelCurr = m_Panels(0)
            oPanelNew = GetPanel(oCtrl)

            ' Panels are compared by Name, and the new panel's Tag is converted with CInt to
            ' select the tab, so any panel other than the first must carry its tab index in Tag.
            If Not oPanelCurr.Name = oPanelNew.Name Then
                DirectCast(PanelFields.Controls("TABCONTROL"), Infragistics.Win.UltraWinTabControl.UltraTabControl).SelectedTab = DirectCast(PanelFields.Controls("TABCONTROL"), Infragistics.Win.UltraWinTabControl.UltraTabControl).Tabs(CInt(oPanelNew.Tag))
            End If

            ' m_bProgrammaticScroll is True only for the duration of the focus change below and is
            ' cleared afterwards.
            m_bProgrammaticScroll = True
            If oCtrl.ContainsFocus Then
                If IsVerificationTextbox(oCtrl) Then
                    FieldTextbox_Enter(oCtrl, New System.EventArgs)
                    DirectCast(oCtrl, VerificationTextBox).SelectAll()
                End If
            Else

                m_bControlEnterCalled = False
                oCtrl.Focus()

                If Not m_bControlEnterCalled Then

                    ' Enter - Event, welches durch Focus() eventuell nicht 
                    ' hervorgerufen wurde

                    If IsVerificationTextbox(oCtrl) Then
                        FieldTextbox_Enter(oCtrl, New System.EventArgs)
                    End If
                End If

                If IsVerificationTextbox(oCtrl) Then
                    DirectCast(oCtrl, VerificationTextBox).SelectAll()
                End If
            End If

            m_bProgrammaticScroll = False

        End If

    End Sub

    Private Function GetTabIndex(ByVal c As System.Windows.Forms.Control) As Double
        If c.Parent Is PanelFields Then
            Return c.TabIndex
        Else
            Return c.TabIndex
        End If
    End Function

    ''' <summary>
    ''' Returns -1 for controls placed directly on PanelFields, and otherwise the parent's Tag
    ''' converted with CInt; a parent whose Tag is Nothing gives 0.
    ''' </summary>
    Private Function GetIndexOfTab(ByVal c As System.Windows.Forms.Control) As Integer
        If c.Parent Is PanelFields Then
            Return -1
        Else
            Return CInt(c.Parent.Tag)
        End If
    End Function

    ''' <summary>
    ''' Fills a box when a field is first shown: verified items show Text, while unverified items
    ''' show ValidatedText. In double-keying and blind double-keying modes the unverified box starts
    ''' empty instead, so the value must be typed again. m_bAutomaticChanges is raised only around
    ''' the assignment.
    ''' </summary>
    Private Sub InitialUpdateTextBoxText(ByVal oTextBox As VerificationTextBox, ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem)

        m_bAutomaticChanges = True

        If Not oVerItem.Verified Then
            If oTextBox.VerificationMode <> Galtarix.Cascade.Project.CscVerificationMode.vmDoubleKeying AndAlso oTextBox.VerificationMode <> Galtarix.Cascade.Project.CscVerificationMode.vmBlindDoubleKeying Then
                oTextBox.Text = oVerItem.ValidatedText
            Else
                oTextBox.Text = ""
            End If
        Else
            oTextBox.Text = oVerItem.Text
        End If

        m_bAutomaticChanges = False

    End Sub

    ''' <summary>
    ''' Copies the item's Text into the box, with m_bAutomaticChanges raised around the assignment
    ''' as in InitialUpdateTextBoxText.
    ''' </summary>
    Private Sub UpdateTextBoxText(ByVal oTextBox As VerificationTextBox, ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem)

        m_bAutomaticChanges = True
        oTextBox.Text = oVerItem.Text
        m_bAutomaticChanges = False

    End Sub

    ''' <summary>
    ''' Builds the status text for the current control from its verification mode, and a verified
    ''' item clears it. Double keying shows the initial message until a first attempt sits in
    ''' m_sTryToVerify, then formats both values; blind double keying never shows values and picks
    ''' the first-try or several-tries message from m_TriesToVerify. m_CurrentControl must be a
    ''' VerificationTextBox, since DirectCast throws otherwise.
    ''' </summary>
    Private Sub UpdateErrorMessage(ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem)

        If m_CurrentControl Is Nothing Then Exit Sub

        Dim oCurrentTextBox As VerificationTextBox = DirectCast(m_CurrentControl, VerificationTextBox)
        Dim sError As String

        sError = ""

        If Not oVerItem.Verified Then
            Select Case oCurrentTextBox.VerificationMode
                Case Cascade.Project.CscVerificationMode.vmConfirm
                    sError = m_sConfirmInitialInfo

                Case Cascade.Project.CscVerificationMode.vmConfirmNoChanges
                    sError = String.Format(m_sConfirmNoChangesInitialInfo, oVerItem.ValidatedText)

                Case Cascade.Project.CscVerificationMode.vmDoubleKeying
                    If m_sTryToVerify Is Nothing Then
                        sError = m_sDoubleKeyingInitialInfo
                    Else
                        sError = String.Format(m_sDoubleKeyingValueInfo, oVerItem.ValidatedText, m_sTryToVerify)
                    End If

                Case Cascade.Project.CscVerificationMode.vmBlindDoubleKeying
                    If m_sTryToVerify Is Nothing Then
                        sError = m_sBlindDoubleKeyingInitialInfo
                    Else
                        If m_TriesToVerify = 1 Then
                            sError = m_sBlindDoubleKeyingInfoFirstTryInfo
                        Else
                            sError = m_sBlindDoubleKeyingInfoSeveralTriesInfo
                        End If
                    End If
            End Select
        End If

        ' The label is written only when the text actually differs.
        If lblError.Text <> sError Then
            lblError.Text = sError
        End If

    End Sub

    ''' <summary>
    ''' Colours the box by its Verified state and picks the icon; a disabled box gets the read-only
    ''' image in either state. GetIcon must return an icon here, because the result is used without
    ''' a Nothing check.
    ''' </summary>
    Private Sub UpdateTextBoxState(ByVal oTextBox As VerificationTextBox, ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem)

        Dim oPicBox As Infragistics.Win.UltraWinEditors.UltraPictureBox = GetIcon(oVerItem)

        If oVerItem.Verified Then
            oTextBox.ForeColor = m_TextColorVerified
            If oTextBox.Enabled Then
                oPicBox.Image = picVerified.Image
            Else
                oPicBox.Image = picReadOnly.Image
            End If
        Else
            oTextBox.ForeColor = m_TextColorNotVerified
            If Not oTextBox.Enabled Then
                oPicBox.Image = Me.picReadOnly.Image
            Else
                oPicBox.Image = Me.picNotVerified.Image
            End If
        End If

    End Sub

    ''' <summary>
    ''' Overloads that return the number of configured fields on a verification form or on a folder
    ''' panel.
    ''' </summary>
    Private Function GetFieldCount(ByVal oVerForm As Galtarix.Cascade.Project.CscVerificationForm) As Integer
        Return oVerForm.Fields.Count
    End Function

    Private Function GetFieldCount(ByVal oVerPanel As Galtarix.Cascade.Project.CscFolderVerificationPanel) As Integer
        Return oVerPanel.Fields.Count
    End Function

    ''' <summary>
    ''' Empties the current verification text box, then resets its item to zero size at position 0,0
    ''' on page -1 and marks it unverified. Nothing happens when the current control is not a
    ''' verification text box.
    ''' </summary>
    Private Sub ClearCurrField()
        Dim oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem = Nothing

        If IsVerificationTextbox(m_CurrentControl) Then
            Dim oTextBox As VerificationTextBox = DirectCast(m_CurrentControl, VerificationTextBox)
            oTextBox.Text = ""
            oVerItem = GetVerItem(oTextBox)
        End If

        If Not oVerItem Is Nothing Then
            oVerItem.Left = 0
            oVerItem.Top = 0
            oVerItem.Width = 0
            oVerItem.Height = 0
            oVerItem.PageIndex = -1
            oVerItem.Verified = False
        End If
    End Sub

    ''' <summary>
    ''' Sets localised toolbar captions from resources and registers accelerator keys from the given
    ''' registry path; skipped entirely in design mode.
    ''' </summary>
    Private Sub InitToolbar()
        If Me.DesignMode Then Exit Sub
        UltraToolbarsManager1.Tools.Item("DockViewer").SharedProps.Caption = My.Resources.ctlVerification_lng.TOOL_DockViewer
        UltraToolbarsManager1.Tools.Item("FloatViewer").SharedProps.Caption = My.Resources.ctlVerification_lng.TOOL_FloatViewer
        UltraToolbarsManager1.Tools.Item("DockTypeViewer").SharedProps.Caption = My.Resources.ctlVerification_lng.TOOL_DockTypeViewer
        UltraToolbarsManager1.Tools.Item("Left").SharedProps.Caption = My.Resources.ctlVerification_lng.TOOL_Left
        UltraToolbarsManager1.Tools.Item("Right").SharedProps.Caption = My.Resources.ctlVerification_lng.TOOL_Right
        UltraToolbarsManager1.Tools.Item("Top").SharedProps.Caption = My.Resources.ctlVerification_lng.TOOL_Top
        UltraToolbarsManager1.Tools.Item("Bottom").SharedProps.Caption = My.Resources.ctlVerification_lng.TOOL_Bottom
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' When the XDoc and all folder fields are verified, the field is displayed and
    ''' DocumentVerified is raised. When only the XDoc is verified, the folder state is read again
    ''' after DisplayField, and the method either raises the event or advances. Otherwise it
    ''' advances to the next unverified field only if this item is now verified, so a failed entry
    ''' keeps focus where it is.
    ''' </summary>
    Private Sub CheckAllFieldsVerified(ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem)
        Dim bXdocVerified As Boolean = m_oXDoc.Verified
        Dim bXFolderVerified As Boolean = GetAllFolderFieldsVerified()

        If bXdocVerified And bXFolderVerified Then

            DisplayField(oVerItem, True)
            RaiseEvent DocumentVerified()

        ElseIf bXdocVerified Then

            ' XDoc ist verifiziert, aber XFolder muss noch verifiziert werden
            DisplayField(oVerItem, True)
            bXFolderVerified = GetAllFolderFieldsVerified()

            If bXFolderVerified Then
                RaiseEvent DocumentVerified()
            ElseIf oVerItem.Verified Then
                EnterNextNotVerifiedField(False, oVerItem)
            End If
        ElseIf oVerItem.Verified Then
            EnterNextNotVerifiedField(False, oVerItem)
        End If

    End Sub

    ''' <summary>
    ''' Hands the search over to FocusNextNotVerifiedField with the same arguments.
    ''' </summary>
    Private Sub EnterNextNotVerifiedField(ByVal bFromSelection As Boolean, ByVal oLastFocusField As Galtarix.Cascade.XDoc.ICscXDocVerificationItem)
        Dim oCtrl As System.Windows.Forms.Control

        If bFromSelection Then
            oCtrl = m_CurrentControl
        Else
            oCtrl = Me.ActiveControl
        End If

        FocusNextNotVerifiedField(bFromSelection, oLastFocusField)

    End Sub

    ''' <summary>
    ''' Only the field counts are compared; when the class and the XDoc disagree, the class
    ''' reinitialises the XDoc fields through InitializeXDocFieldsPreserve.
    ''' </summary>
    Private Sub CheckXDocFields()
        If m_oClass Is Nothing Then Exit Sub

        If m_oClass.Fields.Count <> m_oXDoc.Fields.Count Then
            m_oClass.InitializeXDocFieldsPreserve(m_oXDoc)
        End If
    End Sub

    ''' <summary>
    ''' Decides whether typed text verifies the item. The mode comes from the class field definition
    ''' for document fields and from the folder field definition otherwise. None and confirm always
    ''' pass; confirm-no-changes counts an attempt and passes only when the text equals
    ''' ValidatedText; both double-keying modes go to VerifyItemByDoubleKeying. A mode outside these
    ''' cases falls through and returns False.
    ''' </summary>
    Private Function VerifyItem(ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem, ByVal sText As String) As Boolean
        Dim oFieldDef As Galtarix.Cascade.Project.CscFieldDef
        Dim oFolderFieldDef As Galtarix.Cascade.Project.CscFolderFieldDef

        If oVerItem.OwnerType = Galtarix.Cascade.XDoc.CscValidationItemOwnerType.vioDocumentField Then
            oFieldDef = m_oClass.Fields.ItemByName(oVerItem.Name)

            Select Case oFieldDef.VerificationMode
                Case Galtarix.Cascade.Project.CscVerificationMode.vmNone
                    ' should never happen, but return true if it happens
                    Return True

                Case Galtarix.Cascade.Project.CscVerificationMode.vmConfirm
                    ' should never happen, but return true if it happens
                    ' confirm is always true
                    Return True

                Case Galtarix.Cascade.Project.CscVerificationMode.vmConfirmNoChanges
                    m_TriesToVerify = m_TriesToVerify + 1
                    Return (oVerItem.ValidatedText = sText)

                Case Galtarix.Cascade.Project.CscVerificationMode.vmDoubleKeying, _
                     Galtarix.Cascade.Project.CscVerificationMode.vmBlindDoubleKeying

                    Return VerifyItemByDoubleKeying(oVerItem, sText)

            End Select
        Else
            oFolderFieldDef = m_oFolderDef.FolderFields.ItemByName(oVerItem.Name)

            Select Case oFolderFieldDef.VerificationMode
                Case Galtarix.Cascade.Project.CscVerificationMode.vmNone
                    ' should never happen, but return true if it happens
                    Return True

                Case Galtarix.Cascade.Project.CscVerificationMode.vmConfirm
                    ' should never happen, but return true if it happens
                    ' confirm is always true
                    Return True

                Case Galtarix.Cascade.Project.CscVerificationMode.vmConfirmNoChanges
                    m_TriesToVerify = m_TriesToVerify + 1
                    Return (oVerItem.ValidatedText = sText)

                Case Galtarix.Cascade.Project.CscVerificationMode.vmDoubleKeying, _
                     Galtarix.Cascade.Project.CscVerificationMode.vmBlindDoubleKeying

                    Return VerifyItemByDoubleKeying(oVerItem, sText)

            End Select
        End If

    End Function

    ''' <summary>
    ''' Passes at once when the text equals ValidatedText. Otherwise the first mismatching entry is
    ''' stored in m_sTryToVerify, a try is counted and the box is cleared; a later entry equal to
    ''' the stored one passes, even if it differs from ValidatedText. For example, with
    ''' ValidatedText 123, entries 124 then 124 pass on the second try, while 124 then 125 fail and
    ''' keep 125 as the new reference.
    ''' </summary>
    Private Function VerifyItemByDoubleKeying(ByVal oVerItem As Galtarix.Cascade.XDoc.ICscXDocVerificationItem, ByVal sText As String) As Boolean

        If oVerItem.ValidatedText = sText Then Return True

        If m_sTryToVerify Is Nothing Then
            m_sTryToVerify = sText
            m_TriesToVerify = m_TriesToVerify + 1
            ClearCurrentControl()
            Return False
        Else
            If m_sTryToVerify = sText Then Return True
            m_sTryToVerify = sText
            m_TriesToVerify = m_TriesToVerify + 1
            ClearCurrentControl()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Clears the current control's text with m_bAutomaticChanges raised around the change; does
    ''' nothing when there is no current control.
    ''' </summary>
    Private Sub ClearCurrentControl()
        If Not m_CurrentControl Is Nothing Then
            m_bAutomaticChanges = True
            m_CurrentControl.Text = ""
            m_bAutomaticChanges = False
        End If
    End Sub

#End Region

End Class
