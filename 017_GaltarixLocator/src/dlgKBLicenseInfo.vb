' Shows, in a modal dialog, the license serial numbers that an extraction method holds for one
' knowledge base, and lets the user add or remove them. The shared DisplayLicenseInfo creates the
' form, runs OnDisplayLicenseInfo, disposes the form and returns whether any license changed.
' FillSerialNumbers rebuilds the list by filtering the method's license entries on the knowledge
' base name. Each list item keeps its position in the method's full license list, so a removal
' targets the right entry.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared.modMain


Public Class dlgKBLicenseInfo

	Private m_oKnowledgeBaseInfo As CscKnowledgeBaseInfo
	Private m_trainableExtractionMethod As ICscTrainableExtractionMethod
	Private m_bModified As Boolean = False
	
	''' <summary>
	''' List entry whose text is the serial number. It remembers the entry's index in the method's
	''' full license list, which differs from its list box position once licenses of other knowledge
	''' bases are skipped.
	''' </summary>
	Private Class LBoxItem
		Private m_SerialNumber As String
		Private m_Index As Integer
		
		Public Sub New(ByVal SerialNumber As String, ByVal index As Integer)
			MyBase.New()
			Me.m_SerialNumber = SerialNumber
            m_Index = index
        End Sub
        Public Overrides Function ToString() As String
            Return Me.m_SerialNumber
        End Function
        Public Function GetIndex() As Integer
            Return m_Index
        End Function
    End Class

    ''' <summary>
    ''' Shared event, so every instance raises help requests to the same subscribers.
    ''' </summary>
    Shared Shadows Event ShowHelp(ByVal topicId As Integer)
	Const HELP_CONTEXT_ID As Integer = 2063

	
	
	Public Shared Function DisplayLicenseInfo(ByVal trainableExtractionMethod As ICscTrainableExtractionMethod, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
		Dim dlg As dlgKBLicenseInfo = New dlgKBLicenseInfo
		
		Dim bResult As Boolean = dlg.OnDisplayLicenseInfo(trainableExtractionMethod, oKnowledgeBaseInfo, oParent)
		
		dlg.Dispose()
		Return bResult
	End Function
	
	
	Public Function OnDisplayLicenseInfo(ByVal trainableExtractionMethod As ICscTrainableExtractionMethod, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
		lblKBName.Text = oKnowledgeBaseInfo.Name
		
		m_oKnowledgeBaseInfo = oKnowledgeBaseInfo
		
		m_trainableExtractionMethod = trainableExtractionMethod
		
		lblKBName.Text = oKnowledgeBaseInfo.Name
		
		FillSerialNumbers()
        ShowDialog(oParent)

        ' True only if an insert reported success or a removal was confirmed.
        Return m_bModified
    End Function
	
	Private Sub FillSerialNumbers()
		Dim i As Integer
		lboxSerialNumbers.Items.Clear()
		' Example: licenses 0 (KB A), 1 (KB B), 2 (KB A) give two items for KB A, with stored
		' indices 0 and 2. A count of zero leaves the list empty.
		For i = 0 To m_trainableExtractionMethod.LicenseSNCount - 1
			If m_oKnowledgeBaseInfo.Name = m_trainableExtractionMethod.LicenseKB(i) Then
			lboxSerialNumbers.Items.Add(New LBoxItem(m_trainableExtractionMethod.LicenseSerialNumber(i), i))
			End If
		Next i
		' Preselecting the first item lets Remove act without a click. With no items there is
		' nothing to remove, so the button is disabled.
		If lboxSerialNumbers.Items.Count > 0 Then
			lboxSerialNumbers.SelectedIndex = 0
			btnRemoveLicense.Enabled = True
		Else
			btnRemoveLicense.Enabled = False
		End If
    End Sub

    Private Sub btnInsertLicense_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInsertLicense.Click
        If dlgInsertKBLicense.DisplayInsertLicDlg(Me.m_trainableExtractionMethod, m_oKnowledgeBaseInfo, Me) Then
            m_bModified = True
        End If

        ' Refilled even when the insert dialog returns False, so the list always mirrors the
        ' method's current licenses.
        FillSerialNumbers()
    End Sub

    Private Sub btnRemoveLicense_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveLicense.Click
        If lboxSerialNumbers.SelectedIndex >= 0 Then
            Dim oItem As LBoxItem = CType(lboxSerialNumbers.SelectedItem, LBoxItem)
            Dim strSerialNumber As String = oItem.ToString()
            Dim nSelectedItemIndex As Integer = oItem.GetIndex()
            Dim prompt As String = String.Format(My.Resources.dlgKBLicenseInfo_lng.RemoveLicense, strSerialNumber)
            ' Only Yes removes. No and Cancel both leave the licenses untouched.
            If MsgBox(prompt, vbYesNoCancel Or vbQuestion, AppTitle) = vbYes Then
                m_trainableExtractionMethod.RemoveLicenseSerialNumber(nSelectedItemIndex)
                ' Rebuilding from the method means every item's stored index comes from the
                ' license list as it is after the removal.
                FillSerialNumbers()
                m_bModified = True
            End If
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Help()
    End Sub

    Private Sub Help()
        RaiseEvent ShowHelp(HELP_CONTEXT_ID)
    End Sub

End Class
