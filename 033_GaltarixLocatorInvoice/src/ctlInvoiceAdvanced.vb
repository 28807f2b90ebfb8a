' A user control for editing the advanced settings of a date-extraction locator method: search
' confidence, evaluation confidence, training type and weak keyword dictionary. Init must run
' first. It casts the locator definition's method to CscGerDatesExtraction, loads the current
' values into the controls and fills the dictionary list from the project. After that, each
' control's handler writes the user's change straight back to that method object and raises
' Modified. The shared m_bInitializing flag keeps handlers from writing back during Init, and
' keeps a track bar and its text box from re-triggering each other.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.InvoiceLoc
Public Class ctlInvoiceAdvanced
    Inherits System.Windows.Forms.UserControl

#Region "Modified Event"

    ''' <summary>
    ''' Raised after a user change has been written to the locator method, so the host can mark the
    ''' definition as changed.
    ''' </summary>
    Public Event Modified()

#End Region

#Region "Member variables"

    Private m_oResMgr As New System.Resources.ResourceManager("Galtarix.Locator.Invoice.ctlInvoiceAdvanced_lng", GetType(ctlInvoiceAdvanced).Module.Assembly)
    Private m_oLocatorDef As CscLocatorDef
    Private m_oDateLoc As CscGerDatesExtraction
    Private m_oProject As CscProject
    ''' <summary>
    ''' True for the whole of Init, and briefly while a track bar handler rewrites its text box.
    ''' </summary>
    Private m_bInitializing As Boolean = False
#End Region

#Region "Initialization"


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Call Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent

    End Sub

    ''' <summary>
    ''' Confidences are stored as fractions and shown as percentages. For example, 0.125 becomes
    ''' text "12.5" but track bar 12, because CInt rounds 12.5 to the even integer. The option items
    ''' map by index to CscIGLTrainingType values.
    ''' </summary>
    Public Sub Init(ByVal oProj As CscProject, ByVal oLocDef As CscLocatorDef, ByVal s As List(Of String))
        m_bInitializing = True

        m_oLocatorDef = oLocDef
        m_oProject = oProj
        m_oDateLoc = CType(m_oLocatorDef.LocatorMethod, CscGerDatesExtraction)

        Me.tbSearchConf.Minimum = 0
        Me.tbSearchConf.Maximum = 100
        Me.tbSearchConf.Value = CInt(m_oDateLoc.SearchConfidence * 100)
        Me.txtSearchConf.Text = (m_oDateLoc.SearchConfidence * 100).ToString

        Me.tbEvalConf.Minimum = 0
        Me.tbEvalConf.Maximum = 100
        Me.tbEvalConf.Value = CInt(m_oDateLoc.EvalConfidence * 100)
        Me.txtEvalConf.Text = (m_oDateLoc.EvalConfidence * 100).ToString

        Me.optTrainingType.Items(0).DisplayText = m_oResMgr.GetString("TTGeneral")
        Me.optTrainingType.Items(1).DisplayText = m_oResMgr.GetString("TTSpecific")
        Me.optTrainingType.Items(2).DisplayText = m_oResMgr.GetString("TTBoth")
        Me.optTrainingType.CheckedIndex = CInt(m_oDateLoc.TrainingType)
        FillDictionaryCombobox()
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cmbWeakKeywordDict, New UltraToolTipInfo(m_oResMgr.GetString("TTWeakKeywords"), ToolTipImage.Info, m_oResMgr.GetString("TTWeakKeywordTitle"), DefaultableBoolean.True))
        ' The tooltip is attached to the combo box here but left switched off.
        Me.UltraToolTipManager1.Enabled = False

        m_bInitializing = False
    End Sub

    ''' <summary>
    ''' Index 0 is always the no-dictionary entry, followed by the project's dictionaries in order.
    ''' </summary>
    Private Sub FillDictionaryCombobox()
        Dim iEntries As Integer
        Dim sDictName As String
        Dim sCurVal As String
        Dim i As Integer

        'get currently selected dictionary
        sCurVal = m_oDateLoc.WeakKeywordDictionary

        Me.cmbWeakKeywordDict.Items.Clear()

        Me.cmbWeakKeywordDict.Items.Add(m_oResMgr.GetString("NoDictionary"))

        iEntries = m_oProject.Dictionaries.Count - 1
        For i = 0 To iEntries
            sDictName = m_oProject.Dictionaries.Item(i).Name
            Me.cmbWeakKeywordDict.Items.Add(sDictName)
        Next

        i = Me.cmbWeakKeywordDict.FindStringExact(sCurVal)
        ' FindStringExact returns -1 when nothing matches, and "> 0" also skips the placeholder at
        ' 0. An unknown saved name is therefore cleared on the locator method, without raising
        ' Modified.
        If i > 0 Then
            Me.cmbWeakKeywordDict.SelectedIndex = i
        Else
            Me.cmbWeakKeywordDict.SelectedIndex = 0
            If Len(sCurVal) > 0 Then
                m_oDateLoc.WeakKeywordDictionary = ""
            End If
        End If
    End Sub
#End Region

#Region "minimum confidence code"
    Private Sub tbMinConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSearchConf.Scroll
        If m_bInitializing Then Exit Sub
        ' Setting the flag stops the text assignment below from running txtMinConf_TextChanged and
        ' writing the value back a second time.
        m_bInitializing = True

        Me.txtSearchConf.Text = Me.tbSearchConf.Value.ToString
        RaiseEvent Modified()
        ' A track bar value of 40 is stored as 0.4.
        m_oDateLoc.SearchConfidence = Me.tbSearchConf.Value / 100

        m_bInitializing = False
    End Sub

    Private Sub txtSearchConf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchConf.KeyPress
        ' Characters that IsConfidenceKey rejects are discarded before they reach the text box.
        If Not IsConfidenceKey(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtMinConf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchConf.TextChanged
        If m_bInitializing Then Exit Sub
        Try
            Dim dTrackBar As Double
            Dim bOK As Boolean = True

            ' Text that cannot be parsed, such as an empty box, throws here and is swallowed, so
            ' the locator keeps its previous value.
            dTrackBar = Convert.ToDouble(Me.txtSearchConf.Text)

            If dTrackBar < 0 Or dTrackBar > 100 Then
                bOK = False
            End If

            If bOK Then
                ' Values outside 0 to 100 are ignored. The stored fraction comes from the rounded
                ' track bar value, so text "42.7" stores 0.43.
                tbSearchConf.Value = Convert.ToInt32(dTrackBar)
                m_oDateLoc.SearchConfidence = Me.tbSearchConf.Value / 100
                RaiseEvent Modified()
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Evaluation confidence code"
    Private Sub tbEvalConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbEvalConf.Scroll
        If m_bInitializing Then Exit Sub
        ' Same guard as the search track bar, so txtEvalConf_ValueChanged does not echo the change
        ' back.
        m_bInitializing = True

        Me.txtEvalConf.Text = Me.tbEvalConf.Value.ToString
        RaiseEvent Modified()
        m_oDateLoc.EvalConfidence = Me.tbEvalConf.Value / 100

        m_bInitializing = False
    End Sub

    Private Sub txtEvalConf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvalConf.KeyPress
        If Not IsConfidenceKey(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtEvalConf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvalConf.ValueChanged
        If m_bInitializing Then Exit Sub
        Try
            Dim dTrackBar As Double
            Dim bOK As Boolean = True

            ' Parse failures and out-of-range numbers leave EvalConfidence unchanged, as in the
            ' search confidence handler.
            dTrackBar = Convert.ToDouble(Me.txtEvalConf.Text)

            If dTrackBar < 0 Or dTrackBar > 100 Then
                bOK = False
            End If

            If bOK Then
                tbEvalConf.Value = Convert.ToInt32(dTrackBar)
                m_oDateLoc.EvalConfidence = Me.tbEvalConf.Value / 100
                RaiseEvent Modified()
            End If

        Catch ex As Exception

        End Try
    End Sub
#End Region


    Private Sub optTrainingType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTrainingType.ValueChanged
        If Not m_bInitializing Then
            m_oDateLoc.TrainingType = CType(Me.optTrainingType.CheckedIndex, CscIGLTrainingType)
            RaiseEvent Modified()
        End If

        ' This part runs even during Init, so the group boxes always match the stored type. The
        ' generalized type disables all three tuning groups.
        If m_oDateLoc.TrainingType = CscIGLTrainingType.CscIGLTT_Generalized Then
            Me.gbxSearchConf.Enabled = False
            Me.gbEvalConf.Enabled = False
            Me.gbWeakKeywordDict.Enabled = False
        Else
            Me.gbxSearchConf.Enabled = True
            Me.gbEvalConf.Enabled = True
            Me.gbWeakKeywordDict.Enabled = True
        End If
    End Sub

    Private Sub cmbWeakKeywordDict_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWeakKeywordDict.SelectedIndexChanged
        If Not m_bInitializing Then
            ' Choosing the localized placeholder stores an empty dictionary name. Any other entry
            ' stores its displayed name.
            If Me.cmbWeakKeywordDict.Text = m_oResMgr.GetString("NoDictionary") Then
                m_oDateLoc.WeakKeywordDictionary = ""
            Else
                m_oDateLoc.WeakKeywordDictionary = Me.cmbWeakKeywordDict.Text
            End If
            RaiseEvent Modified()
        End If
    End Sub


End Class
