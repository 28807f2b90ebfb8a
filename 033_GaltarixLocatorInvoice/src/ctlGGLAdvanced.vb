' A user control for editing a general group locator's advanced settings: search and evaluation
' confidence, training type and weak keyword dictionary. Init must be called first. It stores the
' project and locator definition, reads the locator method and fills the controls while
' m_bInitializing suppresses the change handlers. Afterwards each handler writes the edited value
' back to that locator object and raises Modified. Each confidence is stored as a fraction from 0
' to 1 but shown as a percent, in a trackbar paired with a text box.
Imports System.Resources
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinEditors

Public Class ctlGGLAdvanced

  Public Event Modified()
  Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.Locator.Invoice.ctlGGLAdvanced_lng", GetType(ctlGGLAdvanced).Module.Assembly)

  Private m_oLocatorDef As CscLocatorDef
  Private m_oGeneralGL As CscGeneralGroupLocator
  Private m_oProject As CscProject

  ''' <summary>
  ''' True while Init runs or while a scroll handler updates its paired text box, so the
  ''' ValueChanged handlers skip writing back.
  ''' </summary>
  Private m_bInitializing As Boolean = False

  ' Form methods

  Public Sub New()
    MyBase.New()
    InitializeComponent()
    SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
    Me.BackColor = Color.Transparent
  End Sub

  ''' <summary>
  ''' Loading 0.85 sets the trackbar to 85 and the text to "85". The trackbar gets the rounded
  ''' integer, while the text shows the unrounded product.
  ''' </summary>
  Public Sub Init(ByVal oProj As CscProject, ByVal oLocDef As CscLocatorDef, ByVal s As List(Of String))

    m_bInitializing = True
    m_oLocatorDef = oLocDef
    m_oProject = oProj
    m_oGeneralGL = m_oLocatorDef.LocatorMethod

    tbSearchConf.Minimum = 0
    tbSearchConf.Maximum = 100
    tbSearchConf.Value = CInt(m_oGeneralGL.SearchConfidence * 100.0)
    txtSearchConf.Text = (m_oGeneralGL.SearchConfidence * 100.0).ToString

    tbEvalConf.Minimum = 0
    tbEvalConf.Maximum = 100
    tbEvalConf.Value = CInt(m_oGeneralGL.EvalConfidence * 100.0)
    txtEvalConf.Text = (m_oGeneralGL.EvalConfidence * 100.0).ToString

    optTrainingType.Items.Item(0).DisplayText = m_oResMgr.GetString("TTGeneral")
    optTrainingType.Items.Item(1).DisplayText = m_oResMgr.GetString("TTSpecific")
    optTrainingType.Items.Item(2).DisplayText = m_oResMgr.GetString("TTBoth")

    ' The radio index is taken from the enum's integer value, so item order must match the enum.
    ' Setting it fires ValueChanged, which does not write back under the flag but still enables or
    ' disables the group boxes.
    optTrainingType.CheckedIndex = CInt(m_oGeneralGL.TrainingType)

    FillDictionaryCombobox()

    m_bInitializing = False

  End Sub

  ''' <summary>
  ''' Entry 0 is the localized no-dictionary placeholder, followed by the project's dictionaries in
  ''' order.
  ''' </summary>
  Private Sub FillDictionaryCombobox()

    Dim index As Integer
    Dim sDictName As String
    Dim sLocDict As String

    sDictName = m_oGeneralGL.WeakKeywordDictionary

    cmbWeakKeywordDict.Items.Clear()
    cmbWeakKeywordDict.Items.Add(m_oResMgr.GetString("NoDictionary"))
    For index = 0 To m_oProject.Dictionaries.Count() - 1
      sLocDict = m_oProject.Dictionaries(index).Name
      cmbWeakKeywordDict.Items.Add(sLocDict)
    Next

    ' FindStringExact returns -1 when nothing matches, and index 0 is the placeholder, so only an
    ' index above 0 counts as a match. A stored name absent from the project is cleared on the
    ' locator without raising Modified.
    index = cmbWeakKeywordDict.FindStringExact(sDictName)
    If index > 0 Then
      cmbWeakKeywordDict.SelectedIndex = index
    Else
      cmbWeakKeywordDict.SelectedIndex = 0
      If Len(sDictName) > 0 Then
        ' selected dictionary seems to be not available
        m_oGeneralGL.WeakKeywordDictionary = ""
      End If
    End If

  End Sub

  Private Sub tbMinConf_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSearchConf.Scroll
    If Not m_bInitializing Then
      ' Setting the flag first stops txtSearchConf_ValueChanged from reparsing the text and
      ' resetting the trackbar. A value of 42 becomes SearchConfidence 0.42.
      m_bInitializing = True
      txtSearchConf.Text = tbSearchConf.Value.ToString
      RaiseEvent Modified()
      m_oGeneralGL.SearchConfidence = CDbl(tbSearchConf.Value) / 100
      m_bInitializing = False
    End If
  End Sub

  Private Sub tbEvalConf_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbEvalConf.Scroll
    If Not m_bInitializing Then
      m_bInitializing = True
      txtEvalConf.Text = tbEvalConf.Value.ToString
      RaiseEvent Modified()
      m_oGeneralGL.EvalConfidence = CDbl(tbEvalConf.Value) / 100
      m_bInitializing = False
    End If
  End Sub

  Private Sub txtEvalConf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvalConf.ValueChanged
    If Not m_bInitializing Then
      Try
        Dim dValue As Double
        Dim bOK As Boolean

        bOK = True

        dValue = Convert.ToDouble(txtEvalConf.Text)

        If dValue < 0 Or dValue > 100 Then
          bOK = False
          ErrorProvider1.SetError(txtEvalConf, m_oResMgr.GetString("InvalidConfidence"))
        End If

        If bOK Then
          tbEvalConf.Value = Convert.ToInt32(dValue)
          m_oGeneralGL.EvalConfidence = CDbl(tbEvalConf.Value) / 100
          ErrorProvider1.SetError(txtEvalConf, "")
          RaiseEvent Modified()
        End If

      Catch ex As Exception
        ErrorProvider1.SetError(txtEvalConf, m_oResMgr.GetString("InvalidConfidence"))
      End Try
    Else
      ' While the flag is set, during Init or a scroll, any stale error is cleared.
      ErrorProvider1.SetError(txtEvalConf, String.Empty)
    End If
  End Sub

  ''' <summary>
  ''' Same parsing, range check and rounding as the evaluation handler, but using ErrorProvider2.
  ''' </summary>
  Private Sub txtSearchConf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchConf.ValueChanged
    If Not m_bInitializing Then
      Try
        Dim dValue As Double
        Dim bOK As Boolean

        bOK = True

        dValue = Convert.ToDouble(txtSearchConf.Text)

        If dValue < 0 Or dValue > 100 Then
          bOK = False
          ErrorProvider2.SetError(txtSearchConf, m_oResMgr.GetString("InvalidConfidence"))
        End If

        If bOK Then
          tbSearchConf.Value = Convert.ToInt32(dValue)
          m_oGeneralGL.SearchConfidence = CDbl(tbSearchConf.Value) / 100
          ErrorProvider2.SetError(txtSearchConf, "")
          RaiseEvent Modified()
        End If

      Catch ex As Exception
        ErrorProvider2.SetError(txtSearchConf, m_oResMgr.GetString("InvalidConfidence"))
      End Try
    Else
      ErrorProvider2.SetError(txtSearchConf, String.Empty)
    End If
  End Sub

  Private Sub optTrainingType_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTrainingType.ValueChanged
    If Not m_bInitializing Then
      m_oGeneralGL.TrainingType = CType(optTrainingType.CheckedIndex, CscIGLTrainingType)
      RaiseEvent Modified()
    End If
    ' This runs even during Init so the group boxes match the loaded training type. Specific-only
    ' training disables the confidence and dictionary settings.
    If m_oGeneralGL.TrainingType = CscIGLTrainingType.igtSpecific Then
      gbxSearchConf.Enabled = False
      gbEvalConf.Enabled = False
      gbWeakKeywordDict.Enabled = False
    Else
      gbxSearchConf.Enabled = True
      gbEvalConf.Enabled = True
      gbWeakKeywordDict.Enabled = True
    End If
  End Sub

  Private Sub cmbWeakKeywordDict_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbWeakKeywordDict.SelectedIndexChanged
    If Not m_bInitializing Then
      ' The displayed text is compared with the localized placeholder, which maps to an empty
      ' dictionary name.
      If cmbWeakKeywordDict.Text = m_oResMgr.GetString("NoDictionary") Then
        m_oGeneralGL.WeakKeywordDictionary = ""
      Else
        m_oGeneralGL.WeakKeywordDictionary = cmbWeakKeywordDict.Text
      End If
      RaiseEvent Modified()
    End If
  End Sub
End Class
