Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports System.Management
Imports System.ComponentModel
Imports Galtarix.ProjectExtension

''' <summary>
''' Dialog for activating a new license. Init must run after the constructor and before ShowDialog,
''' because m_RegLicCur is only assigned there and every display step reads it.
''' </summary>
Public Class dlgLicenseChange

#Region " Constructor "

    ''' <summary>
    ''' Standard .Net Constructor
    ''' </summary>

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region " Member Variables "

    ' Help context ID for this box
    Private HELP_CONTEXT_ID As Int32 = 62

    ' Title of the message box
    Private m_MsgBoxTitle As String

    ' Structure holding the current License data
    Private m_RegLicCur As clsRegLicData

    ' Structure holding the new License data
    Private m_RegLicNew As New clsRegLicData

#End Region

#Region " Init method "

    ''' <summary>
    ''' Init method - must be called immediatly after constructor
    ''' </summary>
    ''' <param name="RegLicCur">Current license structure</param>
    ''' <param name="ShowInTaskbar">true, if this form should be shown in the task bar.</param>
    ''' <param name="MsgBoxTitle">Message box titlebar text, used for error and information messages</param>

    Public Sub Init(ByVal RegLicCur As clsRegLicData, _
                    ByVal ShowInTaskbar As Boolean, _
                    ByVal MsgBoxTitle As String)
        ' Initializes the class, must be called before ShowDialog

        Me.m_RegLicCur = RegLicCur
        ' ShowInTaskbar is assigned before the caption test below, which reads it.
        Me.ShowInTaskbar = ShowInTaskbar
        Me.m_MsgBoxTitle = MsgBoxTitle

        ' Prefix the caption with the message box title when shown in the task bar.
        If Me.ShowInTaskbar Then
            ' For example, a MsgBoxTitle of "Builder" and a caption of "License" give "Builder -
            ' License".
            Me.Text = MsgBoxTitle & " - " & Me.Text
        End If

        ' A demo license blanks name and company so the user has to type them. The Closing checks
        ' then refuse activation while either field is still empty.
        If m_RegLicCur.LD.LicType = Mailroom.Licensing.LicenseType.LicenseDemo Then
            ' Demo license has no name and company, only a dongle number, which will be entered by the user
            ' No name and company has to be provided. We need to do this to avoid prefilled edit boxes.
            m_RegLicNew.Name = ""
            m_RegLicNew.Company = ""
        Else
            ' Name and company have been read from the existing license
            m_RegLicNew.Name = m_RegLicCur.Name
            m_RegLicNew.Company = m_RegLicCur.Company
        End If
        ' Fill in all other fields of the new license data from the dongle.
        GetDongleInfo(m_RegLicNew)
        ' Display the information
        ShowLicCur()
        ' GetDongleInfo runs before ShowLicNew so the labels show the dongle data and not the
        ' defaults of a new object.
        ShowLicNew()

    End Sub

#End Region

#Region " ShowLicCur "

    ''' <summary>
    ''' Display the current license information on the screen
    ''' </summary>

    Private Sub ShowLicCur()

        lblNameCur.Text = m_RegLicCur.Name
        lblCompanyCur.Text = m_RegLicCur.Company

        ' Len returns 0 for Nothing as well, so a missing dongle number also shows NoDongleNumber.
        If Len(m_RegLicCur.LD.DongleNumber) = 0 Then
            lblDongleCur.Text = My.Resources.dlgLicenseChange_lng.NoDongleNumber
        Else
            lblDongleCur.Text = m_RegLicCur.LD.DongleNumber
        End If

        If Len(m_RegLicCur.LD.Expires) = 0 Then
            lblExpiresCur.Text = My.Resources.dlgLicenseChange_lng.NoExpires
        ElseIf m_RegLicCur.LD.Expires = "2000-01-01" Then
            lblExpiresCur.Text = ""
        Else
            lblExpiresCur.Text = m_RegLicCur.LD.ExpirationDate().ToShortDateString()
        End If

        ' There is no Case Else, so any other LicType leaves the label text unchanged.
        Select Case m_RegLicCur.LD.LicType
            Case Mailroom.Licensing.LicenseType.LicenseNone
                lblEvalCur.Text = My.Resources.dlgLicenseChange_lng.NoLicense
            Case Mailroom.Licensing.LicenseType.LicenseDemo
                lblEvalCur.Text = My.Resources.dlgLicenseChange_lng.DemoLicense
            Case Mailroom.Licensing.LicenseType.LicenseEvaluation
                lblEvalCur.Text = My.Resources.dlgLicenseChange_lng.EvaluationLicense
            Case Mailroom.Licensing.LicenseType.LicensePermanent
                lblEvalCur.Text = My.Resources.dlgLicenseChange_lng.PermanentLicense
        End Select

        If m_RegLicCur.Valid Then
            lblValidCur.Text = My.Resources.dlgLicenseChange_lng.ValidLicense
            lblValidCur.ForeColor = Color.Green
        Else
            lblValidCur.Text = My.Resources.dlgLicenseChange_lng.InvalidOrExpiredLicense
            lblValidCur.ForeColor = Color.Red
        End If

    End Sub

#End Region

#Region " ShowLicNew "

    ''' <summary>
    ''' Display information on the screen
    ''' </summary>

    Private Sub ShowLicNew()

        ' Setting these texts raises ValueChanged, which writes the same value back into
        ' m_RegLicNew.
        txtNameNew.Text = m_RegLicNew.Name
        txtCompanyNew.Text = m_RegLicNew.Company

        If Len(m_RegLicNew.LD.DongleNumber) = 0 Then
            lblDongleNew.Text = My.Resources.dlgLicenseChange_lng.NoDongleNumber
        Else
            lblDongleNew.Text = m_RegLicNew.LD.DongleNumber
        End If

        If Len(m_RegLicNew.LD.Expires) = 0 Then
            lblExpiresNew.Text = My.Resources.dlgLicenseChange_lng.NoExpires
        ElseIf m_RegLicNew.LD.Expires = "2000-01-01" Then
            lblExpiresNew.Text = ""
        Else
            lblExpiresNew.Text = m_RegLicNew.LD.ExpirationDate().ToShortDateString()
        End If

        Select Case m_RegLicNew.LD.LicType
            Case Mailroom.Licensing.LicenseType.LicenseNone
                lblEvalNew.Text = My.Resources.dlgLicenseChange_lng.NoLicense
            Case Mailroom.Licensing.LicenseType.LicenseDemo
                lblEvalNew.Text = My.Resources.dlgLicenseChange_lng.DemoLicense
            Case Mailroom.Licensing.LicenseType.LicenseEvaluation
                lblEvalNew.Text = My.Resources.dlgLicenseChange_lng.EvaluationLicense
            Case Mailroom.Licensing.LicenseType.LicensePermanent
                lblEvalNew.Text = My.Resources.dlgLicenseChange_lng.PermanentLicense
        End Select

        If m_RegLicNew.Valid Then
            lblValidNew.Text = My.Resources.dlgLicenseChange_lng.ValidLicense
            lblValidNew.ForeColor = Color.Green
        Else
            lblValidNew.Text = My.Resources.dlgLicenseChange_lng.InvalidOrExpiredLicense
            lblValidNew.ForeColor = Color.Red
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Read only property for the new license data.
    ''' *** Must be called only after ShowDialog and if return value is DialogResult.OK
    ''' </summary>
    ''' <returns>new license data</returns>
    Public ReadOnly Property RegLicDataNew() As clsRegLicData
        Get
            ' This returns the same instance the dialog edits, not a copy.
            Return m_RegLicNew
        End Get
    End Property

#Region " InternalShowHelp "

    Private Sub InternalShowHelp()
        ' Shows the help file

        modMain.ShowHelp(HELP_CONTEXT_ID)

    End Sub

#End Region

#Region " GetMacAddress "

    ''' <summary>
    ''' This returns the MacAddress of the first IP-enabled adapter in WMI enumeration order, or ""
    ''' when there is none.
    ''' </summary>
    Private Function GetMacAddress() As String

        Dim MC As New System.Management.ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim MOC As System.Management.ManagementObjectCollection = MC.GetInstances()
        Dim MO As System.Management.ManagementObject

        For Each MO In MOC
            If CBool(MO("IPEnabled")) Then Return CStr(MO("MacAddress"))
        Next

        Return ""

    End Function

#End Region

#Region " ValueChanged "

    Private Sub txtNameNew_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNameNew.ValueChanged
        ' This keeps m_RegLicNew in step with the edit box, so RegLicDataNew returns the typed
        ' name without any copy step on close.
        m_RegLicNew.Name = txtNameNew.Text
    End Sub

    Private Sub txtCompanyNew_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompanyNew.ValueChanged
        m_RegLicNew.Company = txtCompanyNew.Text
    End Sub

#End Region

#Region " dlgLicenseChange_Closing "

    ''' <summary>
    ''' Checks run only when DialogResult is OK, set by btnActivate or by Enter through
    ''' AcceptButton. Cancel and the close box skip them. Setting e.Cancel keeps the dialog open,
    ''' and the first failing check wins.
    ''' </summary>
    Private Sub dlgLicenseChange_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Me.DialogResult = DialogResult.OK Then

            ' Validity is checked first, so no name or company message appears while the license
            ' itself is not valid.
            If Not m_RegLicNew.Valid Then
                ' Only a valid license can be activated
                MsgBox(My.Resources.dlgLicenseChange_lng.NoValidLicToActivate, MsgBoxStyle.OkOnly, Me.m_MsgBoxTitle)
                e.Cancel = True
                Exit Sub
            End If

            ' Only an empty string is refused here. Text made of spaces counts as filled in.
            If Me.txtNameNew.Text.Length = 0 Then
                ' Name may not be empty
                MsgBox(My.Resources.dlgLicenseChange_lng.NameNeeded, MsgBoxStyle.OkOnly, Me.m_MsgBoxTitle)
                txtNameNew.Focus()
                e.Cancel = True
                Exit Sub
            End If

            If Me.txtCompanyNew.Text.Length = 0 Then
                ' Company may not be empty
                MsgBox(My.Resources.dlgLicenseChange_lng.CompanyNeeded, MsgBoxStyle.OkOnly, Me.m_MsgBoxTitle)
                txtCompanyNew.Focus()
                e.Cancel = True
                Exit Sub
            End If

            ' The fields are compared exactly as typed, with no trimming.
            If Me.txtNameNew.Text = Me.txtCompanyNew.Text Then
                ' Name MUST be different than the Company
                MsgBox(My.Resources.dlgLicenseChange_lng.NameEqualsCompany, MsgBoxStyle.OkOnly, Me.m_MsgBoxTitle)
                txtCompanyNew.Focus()
                e.Cancel = True
                Exit Sub
            End If

        End If

    End Sub

#End Region

#Region " btnHelp_Click "

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

#End Region

#Region " dlgLicenseChange_KeyDown "

    ''' <summary>
    ''' Event procedure called when keys are pressed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub dlgLicenseChange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Check for F1.

        If e.KeyCode = Keys.F1 Then InternalShowHelp()

    End Sub

#End Region

#Region " btnDongle_Click "

    ''' <summary>
    ''' This re-reads the dongle into the same m_RegLicNew object and redraws it, so the Closing
    ''' check uses the latest Valid flag.
    ''' </summary>
    Private Sub btnDongle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDongle.Click

        ' Show the wait cursor
        Me.Cursor = Cursors.WaitCursor

        ' Read the dongle
        modRegLicTools.GetDongleInfo(Me.m_RegLicNew)

        ' Display the new license information
        ShowLicNew()

        ' Reset the mouse
        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
