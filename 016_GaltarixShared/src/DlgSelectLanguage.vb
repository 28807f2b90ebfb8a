' Lets the user pick one of the installed languages and, after a confirmation prompt, stores it as
' the active language. DisplayLanguageDialog loads the installed list and the active language
' through Culture, fills the combo box with FillLanguageComboBox, then shows the form modally. The
' chosen LanguageItem is read back from the combo box only when the dialog returns OK. Both fields
' are set before the combo box is filled and are read again after the dialog closes. Help requests
' from the button or F1 are not handled here but are passed to the caller through ShowHelp.
Option Explicit On
Option Strict On

Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

''' <summary>
'''  Dialog box to select a language.
''' </summary>
Public Class dlgSelectLanguage

    ''' <summary>
    ''' Raised with HELP_CONTEXT_ID, so the owning code decides how help is displayed.
    ''' </summary>
    Public Event ShowHelp(ByVal topicId As Integer)

    ''' <summary>
    ''' Holds Culture.LanguageItem objects and must be assigned before FillLanguageComboBox runs,
    ''' because that method iterates it.
    ''' </summary>
    Private _installedLanguages As ArrayList

    Private _regKeyLanguage As String

    Private Const HELP_CONTEXT_ID As Integer = 2027

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    '''  Shows the 'Select Language' dialog.
    ''' </summary>
    ''' <param name="sRegKeyInstalledLanguages">The registry key which contains the installed languages.</param>
    ''' <param name="sRegKeySelectedLanguage">The registry key which contains the selected language.</param>
    ''' <param name="sMsgBoxTitle">Used as caption for message box.</param>
    ''' <remarks>When the user clicks OK the new language will be stored in the registry.</remarks>
    Public Sub DisplayLanguageDialog(ByVal oParent As IWin32Window,
                                     ByVal sRegKeyInstalledLanguages As String,
                                     ByVal sRegKeySelectedLanguage As String,
                                     ByVal sMsgBoxTitle As String,
                                     Optional bShowLanguageLink As Boolean = True)

        _installedLanguages = Culture.InstalledLanguages(sRegKeyInstalledLanguages)
        _regKeyLanguage = sRegKeySelectedLanguage

        Dim sCurrentLanguage As String = Culture.GetActiveLanguage(sRegKeySelectedLanguage)

        FillLanguageComboBox(sCurrentLanguage)

        ' Blocks until the dialog closes, and nothing is written unless the result is OK.
        If ShowDialog(oParent) = DialogResult.OK Then

            Dim item As Culture.LanguageItem = CType(cmbInstalledLanguages.SelectedItem.DataValue, Culture.LanguageItem)

            ' The stored language is read again and compared with the selection, so picking the
            ' language that is already active returns without asking.
            Dim currentLanguage As String = Culture.GetActiveLanguage(_regKeyLanguage)

            If item.LanguageId = currentLanguage Then
                Return
            End If

            ' The new language is saved only if the user confirms with OK in this message box;
            ' Cancel leaves the stored language unchanged.
            Dim result As DialogResult =
                    MessageBox.Show(
                Resources.dlgSelectLanguage_lng.QuestionApplicationLanguageChanged,
                sMsgBoxTitle, MessageBoxButtons.OKCancel,
                MessageBoxIcon.Question)

            If result = DialogResult.OK Then
                Culture.SetActiveLanguage(_regKeyLanguage, item.LanguageId)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each combo box entry shows the full display name as its text, while its value is a new
    ''' LanguageItem that carries a shortened name and the same LanguageId.
    ''' </summary>
    Private Sub FillLanguageComboBox(activeLanguage As String)

        Dim item As Culture.LanguageItem
        Dim newitem As Culture.LanguageItem
        Dim valueListItem As ValueListItem
        Dim selectedValueListItem As ValueListItem = Nothing
        Dim defaultValueListItem As ValueListItem = Nothing
        Dim iStartIndex As Integer
        Dim iEndIndex As Integer

        cmbInstalledLanguages.Items.Clear()

        For i As Integer = 0 To _installedLanguages.Count - 1
            item = CType(_installedLanguages(i), Culture.LanguageItem)

            iStartIndex = item.DisplayName.LastIndexOf("(", System.StringComparison.Ordinal)
            iEndIndex = item.DisplayName.LastIndexOf(")", System.StringComparison.Ordinal)
            Dim shortName As String

            ' The text between the last "(" and the last ")" becomes the short name, so "Abc
            ' (Xyz)" gives start 4 and end 8, and Substring(5, 3) returns "Xyz". Names that start
            ' with "English", or that lack a correctly ordered bracket pair, keep the whole text.
            If (Not item.DisplayName.StartsWith("English") AndAlso iStartIndex > -1 AndAlso iEndIndex > -1 AndAlso iEndIndex > iStartIndex) Then
                shortName = item.DisplayName.Substring(iStartIndex + 1, iEndIndex - (iStartIndex + 1))
            Else
                shortName = item.DisplayName
            End If

            newitem = New Culture.LanguageItem(shortName, item.LanguageId)
            valueListItem = cmbInstalledLanguages.Items.Add(newitem)
            valueListItem.DisplayText = item.DisplayName

            If i = 0 Then ' select first Item in case there are no more items in the list
                defaultValueListItem = valueListItem
            End If

            ' Is that combo box entry the currently active language?
            If item.LanguageId = activeLanguage Then
                selectedValueListItem = valueListItem
            End If
        Next

        ' Entries are sorted by their values, not by the full name shown.
        cmbInstalledLanguages.SortStyle = ValueListSortStyle.AscendingByValue

        ' If no entry matches the active language, the first added entry is selected; with an
        ' empty list both variables are Nothing and no item is selected.
        If selectedValueListItem IsNot Nothing Then
            cmbInstalledLanguages.SelectedItem = selectedValueListItem
        Else
            cmbInstalledLanguages.SelectedItem = defaultValueListItem
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalHelp()
    End Sub

    Private Sub InternalHelp()
        RaiseEvent ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' Pressing F1 sends the same help request as the help button.
    ''' </summary>
    Private Sub dlgSelectLanguage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalHelp()
        End If
    End Sub
End Class
