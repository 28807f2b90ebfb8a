' Shows and edits the table locator's settings. Init copies the mode, the table model name and the
' names of the line item matching locator and the amounts locator from the locator into option
' buttons and combos. After that, each user change is written straight back into the locator and
' reported through events. Project and CscClass must be set before Init, which reads their table
' models and locators. m_bLoading keeps the handlers from writing or raising events while Init
' fills the controls. IsLimLocHappy lets the host check the semi-automatic settings.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.TableLoc
Imports Galtarix.Cascade.LineItemMatchingLocator

''' <summary>
''' The Settings tab of the table locator: its method (manual, automatic, or semi-automatic over a
''' line item matching locator and an amounts locator) and the table model it fills.
''' </summary>
Public Class ctlSettings

    ''' <summary>
    ''' Raised after every setting that a handler here writes into the locator.
    ''' </summary>
    Public Event Modified()
    Public Event MethodChanged()
    Public Event TableModelChanged()
    ''' <summary>
    ''' Raised when the table model or either input locator changes.
    ''' </summary>
    Public Event ResetTestButtons()
    Public Event SampleFileDeleted()

    Private m_oLocatorDef As CscLocatorDef
    Private m_oTableLoc As CscTableLocator
    ''' <summary>
    ''' True only during Init; the handlers then update the controls but write nothing to the
    ''' locator.
    ''' </summary>
    Private m_bLoading As Boolean

    Public Property Project As CscProject
    Public Property CscClass As CscClass
    Public Property TableViewer As frmTableView
    Public Property XDoc As CscXDocument

    Public Sub New()
        InitializeComponent()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    ''' <summary>
    ''' Fills the controls from the locator; inputLocators are the class's locators that the table
    ''' locator may take as its amounts locator.
    ''' </summary>
    Public Sub Init(ByVal oLocatorDef As CscLocatorDef, ByVal inputLocators As List(Of String))
        m_bLoading = True
        m_oLocatorDef = oLocatorDef
        ' The locator definition must hold a table locator; for any other kind of locator, CType
        ' throws.
        m_oTableLoc = CType(oLocatorDef.LocatorMethod, CscTableLocator)

        optManual.Text = ctlSettings_lng.optModeManual
        optAutomatic.Text = ctlSettings_lng.optModeAutomatic
        ' Any mode other than automatic or semi-automatic, including manual, checks the manual
        ' option.
        Select Case m_oTableLoc.TableDefSettings.Mode
            Case CscTableMode.eAutomatic
                optAutomatic.Checked = True
            Case CscTableMode.eSemiAutomatic
                optSemiAutomatic.Checked = True
            Case Else
                optManual.Checked = True
        End Select

        cmbTableModel.Items.Clear()
        ' Entry 0 is "none" and stays selected when no name matches; the handlers store "" for it.
        cmbTableModel.Items.Add(ctlSettings_lng.__none__)
        cmbTableModel.SelectedIndex = 0
        For i As Integer = 0 To Project.TableModels.Count - 1
            Dim name As String = Project.TableModels(i).Name
            cmbTableModel.Items.Add(name)
            ' When table model names repeat, the last match wins the selection.
            If name = m_oTableLoc.TableDefSettings.TableModelName Then cmbTableModel.SelectedIndex = cmbTableModel.Items.Count - 1
        Next

        cmbLimLoc.Items.Clear()
        cmbLimLoc.Items.Add(ctlSettings_lng.LimLoc_None)
        cmbLimLoc.SelectedIndex = 0
        For i As Integer = 0 To CscClass.Locators.Count - 1
            Dim oLoc As CscLocatorDef = CscClass.Locators.ItemByIndex(i)
            ' Only line item matching locators are offered here, while the amounts list comes from
            ' the caller.
            If TypeOf oLoc.LocatorMethod Is CscLineItemMatchingLocator Then
                cmbLimLoc.Items.Add(oLoc.Name)
                If oLoc.Name = m_oTableLoc.LimLocatorName Then cmbLimLoc.SelectedIndex = cmbLimLoc.Items.Count - 1
            End If
        Next

        cmbAmountsLoc.Items.Clear()
        cmbAmountsLoc.Items.Add(ctlSettings_lng.None)
        cmbAmountsLoc.SelectedIndex = 0
        For Each name As String In inputLocators
            cmbAmountsLoc.Items.Add(name)
            If name = m_oTableLoc.AmountsLocatorName Then cmbAmountsLoc.SelectedIndex = cmbAmountsLoc.Items.Count - 1
        Next

        ' Called explicitly because CheckedChanged does not fire when the option was already
        ' checked.
        UpdateModeControls()
        m_bLoading = False
    End Sub

    ''' <summary>
    ''' In semi-automatic mode the line item matching locator must exist in the class, be one, and
    ''' fill the same table model as the table locator.
    ''' </summary>
    Public Function IsLimLocHappy(ByRef errMessage As String) As Boolean
        ' Other modes, or no locator at all, always pass; errMessage is only set when a check
        ' fails.
        If m_oTableLoc Is Nothing OrElse m_oTableLoc.TableDefSettings.Mode <> CscTableMode.eSemiAutomatic Then Return True
        Dim limName As String = m_oTableLoc.LimLocatorName
        If String.IsNullOrEmpty(limName) Then
            errMessage = ctlSettings_lng.LimLoc_NoneChosen
            Return False
        End If
        ' The checks run in this order and the first failure sets the message. For example, an
        ' existing locator of another kind gives LimLoc_NotLimLoc.
        If Not CscClass.Locators.ItemExists(limName) Then
            errMessage = String.Format(ctlSettings_lng.LimLoc_NotFound, limName)
            Return False
        End If
        Dim oMethod As ICscExtractionMethod = CscClass.Locators.ItemByName(limName).LocatorMethod
        If Not TypeOf oMethod Is CscLineItemMatchingLocator Then
            errMessage = String.Format(ctlSettings_lng.LimLoc_NotLimLoc, limName)
            Return False
        End If
        If String.IsNullOrEmpty(oMethod.TableModelName) Then
            errMessage = String.Format(ctlSettings_lng.LimLoc_NoTableModel, limName)
            Return False
        End If
        ' Both locators must name the same table model; for example, "A" against "B" fails.
        If oMethod.TableModelName <> m_oTableLoc.TableDefSettings.TableModelName Then
            errMessage = String.Format(ctlSettings_lng.LimLoc_TableModelsMismatch, limName)
            Return False
        End If
        Return True
    End Function

    Private Sub UpdateModeControls()
        Dim semi As Boolean = optSemiAutomatic.Checked
        ' Only the semi-automatic mode uses the two locator combos; the steps label describes the
        ' chosen mode.
        lblLimLoc.Enabled = semi
        cmbLimLoc.Enabled = semi
        lblAmountsLoc.Enabled = semi
        cmbAmountsLoc.Enabled = semi
        If optAutomatic.Checked Then
            lblSteps.Text = ctlSettings_lng.Step0auto
        ElseIf semi Then
            lblSteps.Text = ctlSettings_lng.Step0limloc
        Else
            lblSteps.Text = ctlSettings_lng.Step0man
        End If
    End Sub

    Private Sub opt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optManual.CheckedChanged, optAutomatic.CheckedChanged, optSemiAutomatic.CheckedChanged
        ' CheckedChanged fires both for the option that loses its check and the one that gains it;
        ' only the one that gains it acts, so the mode is written once.
        If Not CType(sender, RadioButton).Checked Then Return
        UpdateModeControls()
        If m_bLoading Then Return
        If optAutomatic.Checked Then
            m_oTableLoc.TableDefSettings.Mode = CscTableMode.eAutomatic
        ElseIf optSemiAutomatic.Checked Then
            m_oTableLoc.TableDefSettings.Mode = CscTableMode.eSemiAutomatic
        Else
            m_oTableLoc.TableDefSettings.Mode = CscTableMode.eManual
        End If
        RaiseEvent MethodChanged()
        RaiseEvent Modified()
    End Sub

    Private Sub cmbTableModel_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTableModel.SelectionChangeCommitted
        If m_bLoading Then Return
        ' Index 0 ("none") or no selection is stored as "".
        m_oTableLoc.TableDefSettings.TableModelName = If(cmbTableModel.SelectedIndex <= 0, "", CStr(cmbTableModel.SelectedItem))
        RaiseEvent TableModelChanged()
        RaiseEvent ResetTestButtons()
        RaiseEvent Modified()
    End Sub

    Private Sub cmbLimLoc_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLimLoc.SelectionChangeCommitted
        If m_bLoading Then Return
        m_oTableLoc.LimLocatorName = If(cmbLimLoc.SelectedIndex <= 0, "", CStr(cmbLimLoc.SelectedItem))
        RaiseEvent ResetTestButtons()
        RaiseEvent Modified()
    End Sub

    Private Sub cmbAmountsLoc_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAmountsLoc.SelectionChangeCommitted
        If m_bLoading Then Return
        m_oTableLoc.AmountsLocatorName = If(cmbAmountsLoc.SelectedIndex <= 0, "", CStr(cmbAmountsLoc.SelectedItem))
        RaiseEvent ResetTestButtons()
        RaiseEvent Modified()
    End Sub
End Class
