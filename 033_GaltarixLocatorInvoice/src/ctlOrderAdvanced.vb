' A user control that edits an order-extraction locator's settings: search and evaluation
' confidence, training type and a weak-keyword dictionary. Init must run first; it loads the
' locator's values into the controls while m_bInitializing is set, so the change handlers do not
' write them back. Each confidence is shown both as a 0–100 track bar and as a text box, while the
' locator stores a fraction, so values are divided by 100 on the way back. Accepted user changes
' are written straight to the locator and raise Modified.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.project
Imports Galtarix.Cascade.XDoc
Public Class ctlOrderAdvanced
    Private m_oResMgr As Resources.ResourceManager = New Resources.ResourceManager("Galtarix.Locator.Invoice.ctlOrderAdvanced_lng", GetType(ctlOrderAdvanced).Module.Assembly)
    Private m_oLocatorDef As CscLocatorDef
    Private m_oOrderLoc As CscGerOrderExtraction
    Private m_oProject As CscProject
    ''' <summary>
    ''' Blocks write-back during Init, and is also set by the scroll handlers so that the text they
    ''' put in the box is not parsed again by the text handlers.
    ''' </summary>
    Private m_bInitializing As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        BackColor = Color.Transparent
    End Sub

    Public Event Modified()

    Public Sub Init(ByVal oProj As CscProject, ByVal oLocDef As CscLocatorDef, ByVal s As List(Of String))
        m_bInitializing = True
        ' Probabilities
        m_oLocatorDef = oLocDef
        m_oProject = oProj
        ' All later reads and writes go through this method object, not through the locator
        ' definition.
        m_oOrderLoc = m_oLocatorDef.LocatorMethod
        With tbSearchConf
            .Minimum = 0
            .Maximum = 100
            ' The stored fraction is scaled to the bar's range, e.g. 0.85 gives 85.
            .Value = m_oOrderLoc.SearchConfidence * 100
        End With
        txtSearchConf.Text = (m_oOrderLoc.SearchConfidence * 100D).ToString
        With tbEvalConf
            .Minimum = 0
            .Maximum = 100
            .Value = m_oOrderLoc.EvalConfidence * 100
        End With
        txtEvalConf.Text = (m_oOrderLoc.EvalConfidence * 100D).ToString

        optTrainingType.Items(0).DisplayText = m_oResMgr.GetString("TTGeneral")
        optTrainingType.Items(1).DisplayText = m_oResMgr.GetString("TTSpecific")
        optTrainingType.Items(2).DisplayText = m_oResMgr.GetString("TTBoth")
        ' The index order 0, 1, 2 matches the general, specific and both items set just above.
        optTrainingType.CheckedIndex = m_oOrderLoc.TrainingType
        FillDictionaryCombobox()
        'There is no description for the dictionary yet.
        UltraToolTipManager1.SetUltraToolTip(cmbWeakKeywordDict, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(m_oResMgr.GetString("TTWeakKeywords"), Infragistics.Win.ToolTipImage.Info, m_oResMgr.GetString("TTWeakKeywordTitle"), Infragistics.Win.DefaultableBoolean.True))
        ' The tooltip is registered but the manager is switched off, so it is not shown.
        UltraToolTipManager1.Enabled = False
        m_bInitializing = False
    End Sub
    Private Sub FillDictionaryCombobox()
        Dim iDict As Integer
        Dim sDict As String
        Dim iHelp As Integer
        Dim sDictValue As String

        sDictValue = (m_oOrderLoc.WeakKeywordDictionary)
        cmbWeakKeywordDict.Items.Clear()
        'Add first the "none" element to the combobox
        cmbWeakKeywordDict.Items.Add(m_oResMgr.GetString("NoDictionary"))
        ' Index 0 holds the "none" entry, so project dictionaries fill indexes 1 to Count.
        For iDict = 0 To m_oProject.Dictionaries.Count - 1
            sDict = m_oProject.Dictionaries.Item(iDict).Name
            cmbWeakKeywordDict.Items.Add(sDict)
        Next

        ' FindStringExact gives -1 when nothing matches and 0 for the "none" label, so only a
        ' result above 0 is a real dictionary.
        iHelp = cmbWeakKeywordDict.FindStringExact(sDictValue)
        If iHelp > 0 Then
            cmbWeakKeywordDict.SelectedIndex = iHelp
        Else
            cmbWeakKeywordDict.SelectedIndex = 0
            ' A stored name that no project dictionary has is cleared in the locator here, without
            ' raising Modified.
            If Len(sDictValue) > 0 Then m_oOrderLoc.WeakKeywordDictionary = ""
        End If
    End Sub


    Private Sub tbMinConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSearchConf.Scroll
        If m_bInitializing = True Then
            Exit Sub
        End If
        ' Setting the text below would otherwise run txtMinConf_TextChanged.
        m_bInitializing = True

        txtSearchConf.Text = (tbSearchConf.Value).ToString
        RaiseEvent Modified()
        ' The bar position is turned back into a fraction, e.g. 73 becomes 0.73.
        m_oOrderLoc.SearchConfidence = tbSearchConf.Value / 100

        m_bInitializing = False
    End Sub

    Private Sub txtSearchConf_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchConf.KeyPress
        ' Keys that IsConfidenceKey rejects are swallowed before they reach the box.
        If IsConfidenceKey(e.KeyChar) = False Then e.Handled = True
    End Sub

    Private Sub txtMinConf_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSearchConf.TextChanged
        If m_bInitializing = True Then
            Exit Sub
        End If
        Dim sValue As Double
        Dim bOK As Boolean = True

        Try
            ' Text that does not parse throws and is ignored by the empty Catch, so the locator
            ' keeps its previous value.
            sValue = Convert.ToDouble(txtSearchConf.Text)
            If sValue < 0 Or sValue > 100 Then
                bOK = False
            End If

            If bOK = True Then
                ' CInt rounds, so typing 42.6 moves the bar to 43 and stores 0.43.
                tbSearchConf.Value = CInt(sValue)
                m_oOrderLoc.SearchConfidence = tbSearchConf.Value / 100
                RaiseEvent Modified()
            End If
        Catch oEx As Exception
        End Try

    End Sub

    Private Sub tbEvalConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbEvalConf.Scroll
        If m_bInitializing = True Then
            Exit Sub
        End If
        m_bInitializing = True

        txtEvalConf.Text = (tbEvalConf.Value).ToString
        RaiseEvent Modified()
        m_oOrderLoc.EvalConfidence = tbEvalConf.Value / 100

        m_bInitializing = False
    End Sub

    Private Sub txtEvalConf_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvalConf.KeyPress
        If IsConfidenceKey(e.KeyChar) = False Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same logic as the search box, but it is bound to ValueChanged rather than TextChanged.
    ''' </summary>
    Private Sub txtEvalConf_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEvalConf.ValueChanged
        If m_bInitializing = True Then
            Exit Sub
        End If
        Dim sValue As Double
        Dim bOK As Boolean = True

        Try
            sValue = Convert.ToDouble(txtEvalConf.Text)
            If sValue < 0 Or sValue > 100 Then
                bOK = False
            End If

            If bOK = True Then
                tbEvalConf.Value = CInt(sValue)
                m_oOrderLoc.EvalConfidence = tbEvalConf.Value / 100
                RaiseEvent Modified()
            End If
        Catch oEx As Exception
        End Try

    End Sub


    Private Sub optTrainingType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTrainingType.ValueChanged
        If Not m_bInitializing Then
            m_oOrderLoc.TrainingType = optTrainingType.CheckedIndex
            RaiseEvent Modified()
        End If

        ' This part runs even during Init, so the groups match the loaded type; type 1 disables
        ' all three groups.
        If m_oOrderLoc.TrainingType = 1 Then
            gbxSearchConf.Enabled = False
            gbEvalConf.Enabled = False
            gbWeakKeywordDict.Enabled = False
        Else
            gbxSearchConf.Enabled = True
            gbEvalConf.Enabled = True
            gbWeakKeywordDict.Enabled = True
        End If

    End Sub

    Private Sub cmbWeakKeywordDict_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWeakKeywordDict.SelectedIndexChanged
        If m_bInitializing = True Then
            Exit Sub
        End If
        ' The choice is made by the shown text, so the localized "none" label is stored as an
        ' empty name.
        If cmbWeakKeywordDict.Text = m_oResMgr.GetString("NoDictionary") Then
            m_oOrderLoc.WeakKeywordDictionary = ""
        Else

            m_oOrderLoc.WeakKeywordDictionary = (cmbWeakKeywordDict.Text)
        End If
        RaiseEvent Modified()
    End Sub
End Class
