' Lets the user edit the table locator's order-number search and shows which locators it searches.
' Init copies the locator's settings into the controls while m_bLoading is set. The handlers then
' write each user change straight into the locator and raise Modified. UpdateControls enables the
' locator choice and threshold only while the search is on.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.TableLoc

''' <summary>
''' The Advanced tab of the table locator: whether order numbers are searched, with which locator
''' and from which confidence, and the locators whose results the table locator searches for.
''' </summary>
Public Class ctlAdvanced

    Public Event Modified()

    Private m_oTableLoc As CscTableLocator
    ''' <summary>
    ''' While True, the handlers below neither write to the locator nor raise Modified. The control
    ''' setup in Init would otherwise look like user edits.
    ''' </summary>
    Private m_bLoading As Boolean

    Public Property Project As CscProject
    Public Property CscClass As CscClass

    Public Sub New()
        InitializeComponent()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    ''' <summary>
    ''' inputLocators are the class's locators that can give the order numbers.
    ''' </summary>
    Public Sub Init(ByVal oLocatorDef As CscLocatorDef, ByVal inputLocators As List(Of String))
        m_bLoading = True
        m_oTableLoc = CType(oLocatorDef.LocatorMethod, CscTableLocator)
        optONLN0.Text = ctlAdvanced_lng.optONLN0
        optONLN1.Text = ctlAdvanced_lng.optONLN1
        optONLN1.Checked = m_oTableLoc.SearchOrderNumbers
        ' Setting both buttons raises CheckedChanged twice; m_bLoading keeps these from writing
        ' back.
        optONLN0.Checked = Not m_oTableLoc.SearchOrderNumbers

        cmbOrderNumberLoc.Items.Clear()
        For Each name As String In inputLocators
            cmbOrderNumberLoc.Items.Add(name)
            ' If no name matches the stored locator name, nothing is selected.
            If name = m_oTableLoc.OrderNumberLocatorName Then cmbOrderNumberLoc.SelectedIndex = cmbOrderNumberLoc.Items.Count - 1
        Next
        ' The threshold is a fraction, shown in percent.
        nudThreshold.Value = Math.Max(nudThreshold.Minimum, Math.Min(nudThreshold.Maximum, CDec(m_oTableLoc.OrderNumberThreshold * 100)))

        lstSearchItems.Items.Clear()
        For i As Integer = 0 To m_oTableLoc.SearchItems.Count - 1
            lstSearchItems.Items.Add(m_oTableLoc.SearchItems.ItemByIndex(i).LocatorName)
        Next
        UpdateControls()
        m_bLoading = False
    End Sub

    Private Sub UpdateControls()
        cmbOrderNumberLoc.Enabled = optONLN1.Checked
        nudThreshold.Enabled = optONLN1.Checked
    End Sub

    Private Sub optONLN_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optONLN0.CheckedChanged, optONLN1.CheckedChanged
        UpdateControls()
        ' Switching buttons fires this for both. Only the one becoming checked writes, so Modified
        ' is raised once per switch, while UpdateControls still runs during loading.
        If m_bLoading OrElse Not CType(sender, RadioButton).Checked Then Return
        m_oTableLoc.SearchOrderNumbers = optONLN1.Checked
        RaiseEvent Modified()
    End Sub

    Private Sub cmbOrderNumberLoc_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrderNumberLoc.SelectionChangeCommitted
        ' SelectionChangeCommitted fires only on a user choice, not when Init sets SelectedIndex.
        If m_bLoading OrElse cmbOrderNumberLoc.SelectedItem Is Nothing Then Return
        m_oTableLoc.OrderNumberLocatorName = CStr(cmbOrderNumberLoc.SelectedItem)
        RaiseEvent Modified()
    End Sub

    Private Sub nudThreshold_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudThreshold.ValueChanged
        If m_bLoading Then Return
        ' Percent back to a fraction: 85 becomes 0.85.
        m_oTableLoc.OrderNumberThreshold = CDbl(nudThreshold.Value) / 100
        RaiseEvent Modified()
    End Sub
End Class
