' A user control that edits the settings of a CscAddressEvaluator: field delimiter characters, a
' first-line-is-caption flag, an ignore-case flag and a list of search/replace substitution pairs.
' Intialize binds the evaluator through ShowDatabaseSettings, fills the pair grid, then copies the
' scalar settings into the controls while m_bDuringInit is set. Add, Modify and Delete edit the
' grid, and SaveChanges writes the pairs back at once. The scalar settings reach the evaluator
' only when the host calls Save. Changes to them raise DetectFields.
Imports System.Resources
Imports Galtarix.Cascade.AddrEvaluator
Imports Galtarix.Shared.modMain

Public Class ctrlEvaluatorDatabase1
    Inherits System.Windows.Forms.UserControl
  '#----------------------------------------------------------------------------
  '# declarations
  '#----------------------------------------------------------------------------
  Private m_oResMgr As New ResourceManager("Galtarix.Locator.AddressEval.ctrlEvaluatorDatabase1_lng", GetType(ctrlMappingGrid).Module.Assembly)
  ''' <summary>
  ''' Set by every add, modify or delete so SaveChanges knows the grid differs from the evaluator's
  ''' pairs; cleared after a rebuild and when a new evaluator is bound.
  ''' </summary>
  Private m_bSubPairsChanged As Boolean
  Private m_bChanged As Boolean = False

  Private m_oAddressEval As CscAddressEvaluator
  ''' <summary>
  ''' True while controls are filled from the evaluator, so the change handlers below do not raise
  ''' DetectFields for values that came from the evaluator.
  ''' </summary>
  Private m_bDuringInit As Boolean

  Public Sub New()
    MyBase.New()

    '#------------------------------------------------------------------------
    '# initialize components
    '#------------------------------------------------------------------------
    InitializeComponent()
    ' WinForms accepts Color.Transparent as BackColor only after SupportsTransparentBackColor is
    ' enabled, so this style must be set before the next line.
    SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
    BackColor = Color.Transparent

  End Sub

  Public Event DetectFields()

  ''' <summary>
  ''' Binds the evaluator and reloads the grid from it; the scalar controls are set by Intialize,
  ''' not here.
  ''' </summary>
  Public Function ShowDatabaseSettings(ByVal oAddressEval As CscAddressEvaluator) As Boolean
    m_bSubPairsChanged = False

    m_oAddressEval = oAddressEval

    InitDialogFromObject()
  End Function

  ''' <summary>
  ''' Writes only the three scalar settings; pairs are already saved by SaveChanges on each edit.
  ''' Needs a bound evaluator.
  ''' </summary>
  Public Sub Save()
      m_oAddressEval.DelimiterChars = txtFieldDelimiter.Text
      m_oAddressEval.FirstLineIsCaption = chkFirstLineHasCaption.Checked
      m_oAddressEval.IgnoreCase = chkConvToLCase.Checked
  End Sub

  ''' <summary>
  ''' Replaces the evaluator's whole pair list with the grid rows. Removal runs from the last index
  ''' down, e.g. with 3 pairs it removes 2, 1, 0, so each index is still valid when removed.
  ''' </summary>
  Private Sub SaveChanges()
    If m_bSubPairsChanged Then
      Dim i As Integer

      i = m_oAddressEval.SubstitutionPairCount - 1
      While i >= 0
        m_oAddressEval.RemoveSubstitutionPair(i)
        i = i - 1
      End While

      Dim sSearch As String
      Dim sReplace As String
      ' Grid row order becomes pair order; column 0 is the search text, column 1 the replacement.
      For i = 0 To MpsSubPairList.ListCount - 1
        sSearch = MpsSubPairList.CellText(i, 0)
        sReplace = MpsSubPairList.CellText(i, 1)
        m_oAddressEval.AddSubstitutionPair(sSearch, sReplace)
      Next
      m_bSubPairsChanged = False
    End If
  End Sub

  Private Sub InitDialogFromObject()

    'init var
    m_bDuringInit = True

    FillSubPairList()

    m_bDuringInit = False
  End Sub

  Private Sub FillSubPairList()
    Dim sSearch As String = ""
    Dim sReplace As String = ""
    Dim i As Integer
    Dim nIdx As Integer

    MpsSubPairList.Clear()
    MpsSubPairList.OpenEnded = True

    MpsSubPairList.Columns = 2
    MpsSubPairList.RowHeaderAppearance = 0
    MpsSubPairList.ColHeaderAppearance = 1
    MpsSubPairList.NoFocusStyle = 0      'show no focus and keep selections while focus is lost


    MpsSubPairList.ColumnText(0) = m_oResMgr.GetString("SearchText")
    MpsSubPairList.ColumnText(1) = m_oResMgr.GetString("ReplaceText")

    ' GetSubstitutionPair fills sSearch and sReplace by reference; AddItem puts the search text in
    ' column 0 and returns the row index used for column 1.
    For i = 0 To m_oAddressEval.SubstitutionPairCount - 1
      m_oAddressEval.GetSubstitutionPair(i, sSearch, sReplace)
      nIdx = MpsSubPairList.AddItem(sSearch)
      MpsSubPairList.CellText(nIdx, 1) = sReplace
    Next

    MpsSubPairList.ColumnWidth(0) = txtSearch.Width

    'update buttons enable state
    UpdateSubPairButtons()
  End Sub

  ''' <summary>
  ''' Rejects a pair whose replacement contains the search text, ignoring case; e.g. search "str",
  ''' replace "Strasse" fails because InStr finds it at position 1. An empty search text also fails,
  ''' since InStr then returns 1.
  ''' </summary>
  Private Function CheckSubPair(ByVal sSearch As String, ByVal sReplace As String) As Boolean
    Dim bResult As Boolean = True

    If InStr(sReplace, sSearch, CompareMethod.Text) > 0 Then
      bResult = False
    Else
      bResult = True
    End If
    CheckSubPair = bResult
  End Function

  Private Sub btnAddSub_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddSub.Click
    Dim i As Integer

    If txtSearch.Text.Length() = 0 Then
      MessageBox.Show(m_oResMgr.GetString("No empty strings allowed"), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    If Not CheckSubPair(txtSearch.Text, txtReplace.Text) Then
      MessageBox.Show(m_oResMgr.GetString("Search text must not be part"), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    ' Looks for the search text in column 0 from row 0; -1 means no row has it.
    If MpsSubPairList.FindStringExact(0, 0, txtSearch.Text) > -1 Then
      If MessageBox.Show(m_oResMgr.GetString("Do you want to replace the existing entry?"), AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
        Exit Sub
      End If
      i = MpsSubPairList.FindStringExact(0, 0, txtSearch.Text)
    Else
      ' AddItem returns the new row's index, so both branches leave i pointing at the row to
      ' update.
      i = MpsSubPairList.AddItem(txtSearch.Text)
    End If

    MpsSubPairList.CellText(i, 1) = txtReplace.Text
    MpsSubPairList.ListIndex = i
    MpsSubPairList.Selected(i) = True
    m_bSubPairsChanged = True
    m_bChanged = True

    SaveChanges()
    'update buttons enable state
    UpdateSubPairButtons()
  End Sub

  ''' <summary>
  ''' Removes the selected row after confirmation, then rebuilds the evaluator's pairs from the
  ''' remaining rows.
  ''' </summary>
  Private Sub btnDeleteSub_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteSub.Click
    If MpsSubPairList.ListIndex >= 0 Then
      If MessageBox.Show(m_oResMgr.GetString("Do you want to delete the selected search text?"), AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
        MpsSubPairList.RemoveItem(MpsSubPairList.ListIndex)
        If MpsSubPairList.ListCount >= 0 Then MpsSubPairList.Selected(MpsSubPairList.ListIndex) = True

        m_bSubPairsChanged = True
        m_bChanged = True

        'update buttons enable state
        UpdateSubPairButtons()

        SaveChanges()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Edits the selected row in place. The check on the replacement runs before the empty check, so
  ''' an empty search text gets the "must not be part" message.
  ''' </summary>
  Private Sub btnModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModify.Click
    If MpsSubPairList.ListCount <> 0 Then

      If Not CheckSubPair(txtSearch.Text, txtReplace.Text) Then
        MessageBox.Show(m_oResMgr.GetString("Search text must not be part"), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      If txtSearch.Text.Length() = 0 Then
        MessageBox.Show(m_oResMgr.GetString("No empty strings allowed"), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      ' Search texts in column 0 stay unique. Another row with the same search text is removed
      ' after the user confirms.
      Dim nIdx As Integer = MpsSubPairList.FindStringExact(0, 0, txtSearch.Text)
      If nIdx > -1 AndAlso nIdx <> MpsSubPairList.ListIndex Then
        If MessageBox.Show(m_oResMgr.GetString("Do you want to replace the existing entry?"), AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
          Exit Sub
        End If
      Else
        ' A match on the selected row itself is not a duplicate, so nothing is removed later.
        nIdx = -1
      End If

      MpsSubPairList.CellText(MpsSubPairList.ListIndex, 0) = txtSearch.Text
      MpsSubPairList.CellText(MpsSubPairList.ListIndex, 1) = txtReplace.Text
      ' The duplicate row is removed only after the selected row has been rewritten.
      If nIdx > -1 Then MpsSubPairList.RemoveItem(nIdx)
      m_bSubPairsChanged = True
      m_bChanged = True

      SaveChanges()
    End If
  End Sub

  Private Sub UpdateSubPairButtons()
    Dim bEnabled As Boolean

    If MpsSubPairList.ListCount > 0 Then
      bEnabled = True
    Else
      bEnabled = False
    End If

    'falls die Liste leer ist, sollen die Buttons zum Loeschen
    'bzw. Modifizieren deaktiviert werden
    btnDeleteSub.Enabled = bEnabled
    btnModify.Enabled = bEnabled
  End Sub

  ''' <summary>
  ''' All three setting handlers raise DetectFields only for user edits, not while Intialize is
  ''' filling the controls.
  ''' </summary>
  Private Sub txtFieldDelimiter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldDelimiter.TextChanged
    If Not m_bDuringInit Then RaiseEvent DetectFields()
  End Sub

  Private Sub chkFirstLineHasCaption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFirstLineHasCaption.CheckedChanged
    If Not m_bDuringInit Then RaiseEvent DetectFields()
  End Sub

  Private Sub chkConvToLCase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConvToLCase.CheckedChanged
    If Not m_bDuringInit Then RaiseEvent DetectFields()
  End Sub

  ''' <summary>
  ''' Entry point for the host. It binds the evaluator and fills the grid, then sets the scalar
  ''' controls under m_bDuringInit.
  ''' </summary>
  Sub Intialize(ByVal oAddressEval As CscAddressEvaluator)
    ShowDatabaseSettings(oAddressEval)

    'update controls (to guide user we set the control for him)
    m_bDuringInit = True

    ' An empty delimiter leaves the text box's current text in place.
    If m_oAddressEval.DelimiterChars.Length > 0 Then
        txtFieldDelimiter.Text = oAddressEval.DelimiterChars
    End If

    chkConvToLCase.Checked = oAddressEval.IgnoreCase
    chkFirstLineHasCaption.Checked = oAddressEval.FirstLineIsCaption

    m_bDuringInit = False
  End Sub

End Class
