' Edits the advanced settings of an amount locator: a search and an evaluation confidence, a
' training type, a weak-keyword dictionary and a list of currency abbreviations with result
' strings. Init must run first, because it takes the locator method from the locator definition
' and fills the controls from it. After that, each control's handler writes a user change straight
' into that locator object and raises Modified. The shared m_bInitializing flag stops handlers
' from acting while code sets control values itself, so those updates are not treated as user
' edits. Confidences are stored as fractions from 0 to 1 and shown as percentages from 0 to 100.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.InvoiceLoc
Imports System.Resources

Public Class ctlAmountAdvanced


    ''' <summary>
    ''' Raised after a user change has been written into the locator, and never for values loaded by
    ''' Init.
    ''' </summary>
    Public Event Modified()

    'Resource Manager
    Private m_oResMgr As New ResourceManager("Galtarix.Locator.Invoice.ctlAmountAdvanced_lng", GetType(ctlAmountAdvanced).Module.Assembly)
    ''' <summary>
    ''' These three fields stay Nothing until Init runs, and every handler below relies on
    ''' m_oAmountLoc.
    ''' </summary>
    Private m_oLocatorDef As CscLocatorDef
    Private m_oProject As CscProject
    Private m_oAmountLoc As CscGerAmountExtraction

    ''' <summary>
    ''' Guards against re-entry: when it is True, handlers return early or skip their write-back.
    ''' </summary>
    Private m_bInitializing As Boolean = False

    Public Sub New()

        MyBase.New()

        'Component Designer Initializations
        InitializeComponent()

        ' WinForms accepts a Transparent BackColor only when SupportsTransparentBackColor is
        ' enabled, so this style must be set before the next line.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        BackColor = Color.Transparent
        LocalizeControls()

    End Sub

    Public Sub Init(ByVal oProj As CscProject, ByVal oLocDef As CscLocatorDef, ByVal s As List(Of String))

        Dim i As Integer

        ' The flag is set so that setting trackbar and text values below does not write back to
        ' the locator or raise Modified.
        m_bInitializing = True

        m_oLocatorDef = oLocDef
        m_oProject = oProj
        m_oAmountLoc = m_oLocatorDef.LocatorMethod

        tbSearchConf.Minimum = 0
        tbSearchConf.Maximum = 100
        ' The stored fraction becomes a percentage, for example 0.75 becomes 75. The Double is
        ' then rounded to an Integer for the trackbar, while the text box shows the unrounded
        ' value.
        tbSearchConf.Value = m_oAmountLoc.SearchConfidence * 100
        txtSearchConf.Text = (m_oAmountLoc.SearchConfidence * 100).ToString()

        tbEvalConf.Minimum = 0
        tbEvalConf.Maximum = 100
        tbEvalConf.Value = m_oAmountLoc.EvalConfidence * 100
        txtEvalConf.Text = (m_oAmountLoc.EvalConfidence * 100).ToString()

        If m_oAmountLoc.GetCurrencyCount() = 0 Then
            btnDeleteCurrency.Enabled = False
        Else
            btnDeleteCurrency.Enabled = True
        End If

        InitTreeCurrencies()

        ' Each currency becomes one row, with the abbreviation in the first column and Result as a
        ' subitem. The row index therefore equals the currency index, which
        ' btnDeleteCurrency_Click relies on.
        For i = 0 To m_oAmountLoc.GetCurrencyCount - 1
            CurrenciesTree.Items.Add(m_oAmountLoc.GetCurrency(i).Abbreviation).SubItems.Add(m_oAmountLoc.GetCurrency(i).Result)
        Next
        If CurrenciesTree.Items.Count = 0 Then
            btnDeleteCurrency.Enabled = False
        End If

        ' EDoc training types
        optTrainingType.Items(0).DisplayText = m_oResMgr.GetString("TTGeneral")
        optTrainingType.Items(1).DisplayText = m_oResMgr.GetString("TTSpecific")
        optTrainingType.Items(2).DisplayText = m_oResMgr.GetString("TTBoth")
        ' The option order must match the CscIGLTrainingType values, because
        ' optTrainingType_ValueChanged casts CheckedIndex straight back to that enum.
        optTrainingType.CheckedIndex = m_oAmountLoc.TrainingType

        ' Dictionary
        FillDictionaryCombobox()
        ' tooltips
        UltraToolTipManager1.SetUltraToolTip(Me.cmbWeakKeywordDict, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(m_oResMgr.GetString("TTWeakKeywords"), Infragistics.Win.ToolTipImage.Info, m_oResMgr.GetString("TTWeakKeywordTitle"), Infragistics.Win.DefaultableBoolean.True))
        UltraToolTipManager1.Enabled = False

        m_bInitializing = False

    End Sub

    ''' <summary>
    ''' Clears the rows and adds the Abbr. and Result columns, each 60 pixels wide. Init calls it
    ''' once, before any rows are added.
    ''' </summary>
    Private Sub InitTreeCurrencies(Optional ByVal SelectIndex As Integer = -1)

        CurrenciesTree.Items.Clear()

        CurrenciesTree.Columns.Add(m_oResMgr.GetString("Abbr."), 60, HorizontalAlignment.Left)
        CurrenciesTree.Columns.Add(m_oResMgr.GetString("Result"), 60, HorizontalAlignment.Left)

    End Sub

    ''' <summary>
    ''' Item 0 is always the localized no-dictionary entry, followed by the project's dictionaries
    ''' in project order.
    ''' </summary>
    Private Sub FillDictionaryCombobox()
        Dim s As String
        Dim iIdx As Integer
        Dim sDict As String = m_oAmountLoc.WeakKeywordDictionary

        cmbWeakKeywordDict.Items.Clear()
        ' default no dictionary
        cmbWeakKeywordDict.Items.Add(m_oResMgr.GetString("NoDictionary"))
        For i = 0 To m_oProject.Dictionaries.Count - 1
            s = m_oProject.Dictionaries(i).Name
            cmbWeakKeywordDict.Items.Add(s)
        Next

        iIdx = cmbWeakKeywordDict.FindStringExact(sDict)
        ' FindStringExact returns -1 when nothing matches, and 0 only for the no-dictionary entry,
        ' so only a result above 0 is a real project dictionary.
        If iIdx > 0 Then
            cmbWeakKeywordDict.SelectedIndex = iIdx
        Else
            ' not found or default
            cmbWeakKeywordDict.SelectedIndex = 0
            ' was a wrong dictionary assigned to the locator -> remove now
            If Len(sDict) > 0 Then
                ' A stale name is cleared on the locator here during Init, and Modified is not
                ' raised for it.
                m_oAmountLoc.WeakKeywordDictionary = ""
            End If
        End If
    End Sub

    Private Sub LocalizeControls()
        ' Returns at once; the localized texts are set in Init, InitTreeCurrencies and
        ' FillDictionaryCombobox.
        Return
    End Sub

    Private Sub tbMinConf_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles tbSearchConf.Scroll

        If m_bInitializing = True Then Return

        ' The flag is set so the text update below does not fire txtMinConf_TextChanged. The
        ' trackbar value becomes a fraction, for example 42 becomes 0.42.
        m_bInitializing = True

        txtSearchConf.Text = tbSearchConf.Value.ToString
        RaiseEvent Modified()

        m_oAmountLoc.SearchConfidence = tbSearchConf.Value / 100

        m_bInitializing = False

    End Sub

    Private Sub txtSearchConf_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtSearchConf.KeyPress
        ' Any character that IsConfidenceKey rejects is swallowed by marking it handled.
        If Not IsConfidenceKey(e.KeyChar) Then
            e.Handled = True

        End If

    End Sub

    Private Sub txtMinConf_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearchConf.TextChanged

        If m_bInitializing = True Then Return

        Dim dVal As Double

        Try

            Dim bIsOK As Boolean = True

            dVal = Convert.ToDouble(txtSearchConf.Text)

            ' When the value is out of range, the stored value is shown again and the caret moves
            ' to the end so typing can continue.
            If dVal < 0 Or dVal > 100 Then
                'Keep the original
                bIsOK = False
                m_bInitializing = True
                txtSearchConf.Text = (m_oAmountLoc.SearchConfidence * 100).ToString()
                txtSearchConf.SelectionStart = txtSearchConf.Text.Length
                m_bInitializing = False
            End If

            If bIsOK Then
                ' Convert.ToInt32 rounds to even, so 42.6 becomes 43 and 42.5 becomes 42. The
                ' locator keeps the rounded trackbar value, not the typed text. Text that cannot
                ' be parsed, such as an empty box, throws, and the Catch ignores it, so the
                ' locator is left unchanged.
                tbSearchConf.Value = Convert.ToInt32(dVal)
                m_oAmountLoc.SearchConfidence = tbSearchConf.Value / 100
                RaiseEvent Modified()
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub tbEvalConf_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles tbEvalConf.Scroll


        If m_bInitializing = True Then Return

        ' Works like tbMinConf_Scroll, but for the evaluation confidence.
        m_bInitializing = True
        txtEvalConf.Text = tbEvalConf.Value.ToString
        RaiseEvent Modified()

        m_oAmountLoc.EvalConfidence = tbEvalConf.Value / 100

        m_bInitializing = False

    End Sub

    Private Sub txtEvalConf_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtEvalConf.KeyPress
        If Not IsConfidenceKey(e.KeyChar) Then
            e.Handled = True

        End If

    End Sub

    Private Sub txtEvalConf_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtEvalConf.ValueChanged

        ' Uses the same parse, range check and rounding as txtMinConf_TextChanged, but for
        ' EvalConfidence.
        If m_bInitializing = True Then Return

        Dim dVal As Double

        Try

            Dim bIsOK As Boolean = True
            dVal = Convert.ToDouble(txtEvalConf.Text)

            If dVal < 0 Or dVal > 100 Then
                'Keep the original
                bIsOK = False
                m_bInitializing = True
                txtEvalConf.Text = (m_oAmountLoc.EvalConfidence * 100).ToString()
                txtEvalConf.SelectionStart = txtEvalConf.Text.Length
                m_bInitializing = False
            End If

            If bIsOK Then
                tbEvalConf.Value = Convert.ToInt32(dVal)
                m_oAmountLoc.EvalConfidence = tbEvalConf.Value / 100
                RaiseEvent Modified()
            End If


        Catch ex As Exception

        End Try

    End Sub

    Private Sub optTrainingType_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optTrainingType.ValueChanged

        If Not m_bInitializing Then
            m_oAmountLoc.TrainingType = CType(optTrainingType.CheckedIndex, CscIGLTrainingType)
            RaiseEvent Modified()
        End If

        ' control the other enables
        If m_oAmountLoc.TrainingType = CscIGLTrainingType.cscEDTrainTypeSpecific Then
            gbxSearchConf.Enabled = False
            gbEvalConf.Enabled = False
            gbWeakKeywordDict.Enabled = False
        Else
            gbxSearchConf.Enabled = True
            gbEvalConf.Enabled = True
            gbWeakKeywordDict.Enabled = True
        End If

    End Sub


    Private Sub cmbWeakKeywordDict_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbWeakKeywordDict.SelectedIndexChanged
        If m_bInitializing = True Then Return
        ' Matching is by display text, so the localized no-dictionary entry is stored as an empty
        ' name.
        If cmbWeakKeywordDict.Text() = m_oResMgr.GetString("NoDictionary") Then
            m_oAmountLoc.WeakKeywordDictionary = ""
        Else
            m_oAmountLoc.WeakKeywordDictionary = cmbWeakKeywordDict.Text()
        End If
        RaiseEvent Modified()
    End Sub

    Private Sub btnAddCuurency_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddCuurency.Click

        If txtAbbr.Text.Length = 0 Then
            MsgBox(m_oResMgr.GetString("NoAbbr"), MsgBoxStyle.OkOnly, Galtarix.Shared.modMain.AppTitle)
            Return
        End If

        ' Only the abbreviation is required; the result may be empty. Duplicates are not checked,
        ' and the new row is appended so that list order keeps matching the locator's currency
        ' order.
        m_oAmountLoc.AddCurrency(txtAbbr.Text, txtResult.Text)

        CurrenciesTree.Items.Add(txtAbbr.Text).SubItems.Add(txtResult.Text)

        btnDeleteCurrency.Enabled = True
        ' Only the abbreviation box is cleared, so the result text stays in place for the next
        ' entry.
        txtAbbr.Text = ""
        RaiseEvent Modified()

    End Sub

    Private Sub btnDeleteCurrency_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteCurrency.Click

        If CurrenciesTree.SelectedIndices.Count = 0 Then Return

        ' The currency is removed from the locator by list index, so this relies on rows and
        ' currencies staying in the same order. Only the first selected row is removed.
        m_oAmountLoc.RemoveCurrency(CurrenciesTree.SelectedIndices(0))
        CurrenciesTree.Items.RemoveAt(CurrenciesTree.SelectedIndices(0))
        If CurrenciesTree.Items.Count = 0 Then
            btnDeleteCurrency.Enabled = False
        End If
        RaiseEvent Modified()

    End Sub

End Class
