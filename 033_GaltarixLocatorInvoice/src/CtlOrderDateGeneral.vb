' A user control that edits an order-date locator's settings: the minimum confidence, the date
' formatter and the validation methods for order number and order date. Init receives the project
' and locator definition, casts the locator method to CscGerOrderExtraction and fills the
' trackbar, text box and combos while m_bInitializing holds back the change handlers. Confidence
' and formatter reach the locator only when Save runs, but a committed validation-method choice is
' written at once. Each user edit raises Modified so the host can track unsaved changes, and Init
' must run first because Save and the combo handlers rely on the fields it sets.
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.Project

Public Class ctlOrderDateGeneral
    Inherits System.Windows.Forms.UserControl
    Public Event Modified()

    Dim m_oResMgr As New System.Resources.ResourceManager("Galtarix.Locator.Invoice.ctlOrderDateGeneral_lng", GetType(ctlOrderDateGeneral).Module.Assembly)
    Dim m_oLocatorDef As CscLocatorDef
    Dim m_oOrderDateLoc As CscGerOrderExtraction
    ''' <summary>
    ''' Re-entrancy guard, set during Init and while the scroll handler rewrites the text box, so
    ''' programmatic updates are not treated as user edits.
    ''' </summary>
    Dim m_bInitializing As Boolean = False
    Dim m_oProject As CscProject

    Public Sub New()
        InitializeComponent()
        ' A transparent BackColor is only accepted once SupportsTransparentBackColor is enabled,
        ' so this must come before the next line.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    ' --------------------------------------------------------------------------------
    '   Init
    ' --------------------------------------------------------------------------------
    Public Sub Init(ByVal oProj As CscProject, ByVal oLocDef As CscLocatorDef, ByVal s As List(Of String))
        m_bInitializing = True
        m_oLocatorDef = oLocDef
        ' CType throws InvalidCastException if the locator method is of any other type.
        m_oOrderDateLoc = CType(m_oLocatorDef.LocatorMethod, CscGerOrderExtraction)
        m_oProject = oProj
        tbMinConf.Minimum = 0
        tbMinConf.Maximum = 100
        ' MinConfidence is kept as a fraction and shown as a percent, so 0.75 shows as 75; the
        ' trackbar gets the rounded integer, while the text shows the unrounded product.
        tbMinConf.Value = CInt(m_oOrderDateLoc.MinConfidence * 100)
        txtMinConf.Text = (m_oOrderDateLoc.MinConfidence * 100).ToString()
        ' The flag is still set here, so selections made while filling do not raise Modified.
        FillDateFormatterCombo()
        FillValCombos()
        m_bInitializing = False
    End Sub

    ' --------------------------------------------------------------------------------
    '   Save
    ' --------------------------------------------------------------------------------
    Public Sub Save()
        Dim sFormatter As String = ""

        ' The trackbar, not the text box, is the source; typed text reaches it through the text
        ' handler, so 42 saves as 0.42.
        m_oOrderDateLoc.MinConfidence = tbMinConf.Value / 100.0

        ' Index 0 is the default-formatter entry and saves as an empty name, which
        ' FillDateFormatterCombo maps back to that entry; -1, meaning nothing selected, also saves
        ' empty.
        If cmbDateFormatter.SelectedIndex > 0 Then
            sFormatter = cmbDateFormatter.Text
        End If

        m_oOrderDateLoc.DateFormatterName = sFormatter

    End Sub

    Private Sub tbMinConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConf.Scroll
        If Not m_bInitializing Then
            ' Stops the text handler, triggered by the next line, from setting the trackbar again
            ' and raising Modified a second time.
            m_bInitializing = True
            txtMinConf.Text = tbMinConf.Value.ToString()
            ErrorProvider1.SetError(txtMinConf, "")
            RaiseEvent Modified()
            m_bInitializing = False
        End If
    End Sub

    ' --------------------------------------------------------------------------------
    '   txtMinConf_TextChanged
    '
    '   Purpose: The user changed the text. Validate what's there, then if OK raise
    '             modified event
    ' --------------------------------------------------------------------------------
    Private Sub txtMinConf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinConf.ValueChanged
        If Not m_bInitializing Then
            Try
                Dim dConf As Double
                Dim bOK As Boolean
                bOK = True
                ' Non-numeric or empty text throws here and is handled by the Catch, which shows
                ' the same error.
                dConf = Convert.ToDouble(txtMinConf.Text)
                If dConf < 0 Or dConf > 100.0 Then
                    bOK = False
                    ErrorProvider1.SetError(txtMinConf, m_oResMgr.GetString("InvalidConfidence"))
                End If
                If bOK Then
                    ErrorProvider1.SetError(txtMinConf, "")
                    ' Convert.ToInt32 rounds half to even, so 42.5 becomes 42 and 43.5 becomes 44.
                    tbMinConf.Value = Convert.ToInt32(dConf)
                    RaiseEvent Modified()
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(txtMinConf, m_oResMgr.GetString("InvalidConfidence"))
            End Try
        Else
            ' Clears any stale error while text is being set by code.
            ErrorProvider1.SetError(txtMinConf, "")
        End If
    End Sub

    ' --------------------------------------------------------------------------------
    '   cmbDateFormatter_ValueChanged
    ' --------------------------------------------------------------------------------
    Private Sub cmbDateFormatter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDateFormatter.ValueChanged
        If Not m_bInitializing Then
            RaiseEvent Modified()
        End If
    End Sub

    ' --------------------------------------------------------------------------------
    '   FillValCombos
    '
    '   Purpose: Fill order number and order date combos with all single-field 
    '               validation methods
    ' --------------------------------------------------------------------------------
    Private Sub FillValCombos()
        Dim i As Integer

        cmbOrderNumber.Items.Clear()
        cmbOrderDate.Items.Clear()
        cmbOrderNumber.Items.Add(m_oResMgr.GetString("<none>"), m_oResMgr.GetString("<none>"))
        cmbOrderDate.Items.Add(m_oResMgr.GetString("<none>"), m_oResMgr.GetString("<none>"))
        cmbOrderNumber.SelectedIndex = 0
        cmbOrderDate.SelectedIndex = 0
        For i = 0 To m_oProject.ValidationMethods.Count - 1
            If m_oProject.ValidationMethods.Item(i).IsSingleFieldMethod Then
                cmbOrderNumber.Items.Add(m_oProject.ValidationMethods.Item(i).Name, m_oProject.ValidationMethods.Item(i).Name)
                cmbOrderDate.Items.Add(m_oProject.ValidationMethods.Item(i).Name, m_oProject.ValidationMethods.Item(i).Name)

                If m_oOrderDateLoc.ValidationMethodOrderNumber = m_oProject.ValidationMethods.Item(i).Name Then
                    cmbOrderNumber.SelectedIndex = cmbOrderNumber.Items.Count - 1
                End If
                If m_oOrderDateLoc.ValidationMethodOrderDate = m_oProject.ValidationMethods.Item(i).Name Then
                    cmbOrderDate.SelectedIndex = cmbOrderDate.Items.Count - 1
                End If
            End If
        Next
    End Sub

    ' --------------------------------------------------------------------------------
    '   FillDateFormatterCombo
    ' --------------------------------------------------------------------------------
    Private Sub FillDateFormatterCombo()
        Dim nIndex As Integer
        Dim sFormatter As String
        Dim sName As String
        Dim oFormatter As CscDateFormatter
        Dim vItem As Infragistics.Win.ValueListItem

        oFormatter = New CscDateFormatter()
        sFormatter = m_oOrderDateLoc.DateFormatterName
        cmbDateFormatter.Items.Clear()
        vItem = cmbDateFormatter.Items.Add(m_oResMgr.GetString("DefFormatter"))
        ' An empty stored name selects the default entry.
        If Len(sFormatter) = 0 Then
            cmbDateFormatter.SelectedItem = vItem
        End If
        For nIndex = 0 To m_oProject.FieldFormatters.Count - 1
            sName = m_oProject.FieldFormatters.Item(nIndex).Name
            ' Only formatters whose TypeName equals that of a new CscDateFormatter are offered; a
            ' stored name matching none of them leaves nothing selected, so Save then writes an
            ' empty name.
            If m_oProject.FieldFormatters.Item(nIndex).TypeName = oFormatter.TypeName Then
                vItem = cmbDateFormatter.Items.Add(sName)
                If Len(sFormatter) > 0 Then
                    If sFormatter = sName Then
                        cmbDateFormatter.SelectedItem = vItem
                    End If
                End If
            End If
        Next
    End Sub

    ' --------------------------------------------------------------------------------
    '   cmbOrderNumber_SelectionChangeCommitted
    ' --------------------------------------------------------------------------------
    Private Sub cmbOrderNumber_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrderNumber.SelectionChangeCommitted
        If Not m_bInitializing Then
            ' Unlike confidence and formatter, this change goes to the locator immediately rather
            ' than waiting for Save.
            If cmbOrderNumber.Text = m_oResMgr.GetString("<none>") Then
                m_oOrderDateLoc.ValidationMethodOrderNumber = ""
            Else
                m_oOrderDateLoc.ValidationMethodOrderNumber = cmbOrderNumber.Text
            End If
            RaiseEvent Modified()
        End If
    End Sub

    ' --------------------------------------------------------------------------------
    '   cmbOrderDate_SelectionChangeCommitted
    ' --------------------------------------------------------------------------------
    Private Sub cmbOrderDate_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrderDate.SelectionChangeCommitted
        If Not m_bInitializing Then
            If cmbOrderDate.Text = m_oResMgr.GetString("<none>") Then
                m_oOrderDateLoc.ValidationMethodOrderDate = ""
            Else
                m_oOrderDateLoc.ValidationMethodOrderDate = cmbOrderDate.Text
            End If
            RaiseEvent Modified()
        End If
    End Sub

End Class
