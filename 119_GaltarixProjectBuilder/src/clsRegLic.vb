Imports Microsoft.Win32
Imports Galtarix.OEM

Public Class clsRegLic
    Private m_OemLicense As Galtarix.OEM.Licensing

    'MsgBox title
    Private m_MsgBoxTitle As String

    Private m_RegLicData As clsRegLicData

    'constructor
    Public Sub New()
        MyBase.New()
        m_RegLicData = New clsRegLicData()
    End Sub

    ''' <summary>
    ''' Must run before LoadLic or ChangeLic, because InstallLic calls SetLicense on m_OemLicense.
    ''' </summary>
    Public Sub Init(ByVal oem As IOEM_ProjectBuilder)
        m_OemLicense = oem.License
        m_MsgBoxTitle = oem.MsgBoxTitle
    End Sub

    ''' <summary>
    ''' Returns True when a licence ends up installed. With WithUserInteraction False, every failure
    ''' returns False without a message. Otherwise a message is shown and the result of ChangeLic is
    ''' returned.
    ''' </summary>
    Public Function LoadLic(ByVal WithUserInteraction As Boolean) As Boolean
        Dim error_message As String = "", regkey As RegistryKey, dpptoi As String, Supportsegin As String, DOI As DateTime, LicExpires As DateTime, DoiPlus3 As Long, license As String

        'read license from registry
        'CU, LM S. 1100

        regkey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0\Licensing")
        ' CurrentUser is read first. LocalMachine is used only when the CurrentUser key is
        ' missing, and WriteLic writes both.
        If regkey Is Nothing Then
            regkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0\Licensing")

            If regkey Is Nothing Then
                'No license - user canceled ChangeLic or not WithUserIntaction
                'if LicChange is cancelled and Wiz is started,the registry key does not exist.
                If WithUserInteraction = False Then
                    Return False
                End If
                MsgBox(String.Format(My.Resources.clsRegLic_lng.CouldNotOpenRegistryForReading, "SOFTWARE\Galtarix\Transformation\4.0\Licensing"), MsgBoxStyle.OkOnly, m_MsgBoxTitle) 'cannot open registry, switch to "license change" dialog
                Return ChangeLic(True)
            End If
        End If

        ' A missing value gives an empty string, which leads into the three-day trial path.
        license = regkey.GetValue("License", "").ToString()

        If Len(license) = 0 Then
            'No license - not installed OR user canceled ChangeLic
            'if LicChange is cancelled and Wiz is started,the registry key does not exist.
            If WithUserInteraction = False Then
                Return False
            End If

            dpptoi = regkey.GetValue("DOI", "").ToString()

            If Len(dpptoi) = 0 Then
                'No DOI ==> license data invalid (deleted or key forged)
                MsgBox(My.Resources.clsRegLic_lng.DoiNotFound, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
                Return ChangeLic(True)  'no DOI switch to "license change" dialog
            End If

            If Not Decrypt(dpptoi) Then
                'Cannot decrypt doi  ==> license data invalid (deleted or key forged)
                MsgBox(My.Resources.clsRegLic_lng.CouldNotDecryptDoi, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
                Return ChangeLic(True)  'cannot decrypt doi switch to "license change" dialog
            End If

            Try
                DOI = DateTime.Parse(dpptoi)
            Catch ParseDoi As Exception
                MsgBox(My.Resources.clsRegLic_lng.CouldNotParseDoi, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
                Return ChangeLic(True)  'cannot parse doi switch to "license change" dialog
            End Try

            'now that we have the date of Install, we check whether this is still to be done via  "attended registration" or 3 days demo
            DoiPlus3 = DateDiff(DateInterval.Day, DOI, DateTime.Today, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)

            ' DoiPlus3 counts whole days from install to today. If installed on day 10, days 10
            ' through 13 give 0 to 3 and pass, and day 14 gives 4 and fails. A negative value
            ' means the install date lies after today.
            If DoiPlus3 < 0 Or DoiPlus3 > 3 Then
                ' >3 ==> use period expired ;<0 ==> doi is forged
                MsgBox(My.Resources.clsRegLic_lng.DoiTooLongAgo, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
                Return ChangeLic(True)
            End If

            regkey.Close()

            'temporary license valid 3 days
            LicExpires = DOI.Add(New TimeSpan(3, 0, 0, 0))  'date of install + 3 Days
            ' The expiry is the install date plus three days, so day 10 gives day 13, written as
            ' yyyy-MM-dd.
            Supportsegin = LicExpires.ToString("yyyy-MM-dd")

            ' The demo data is written to the License value like any other licence. From the next
            ' start on, LoadLic takes the License branch and no longer reads DOI.
            m_RegLicData.SetToDemo(Supportsegin)

            'write license to registry
            If WriteLic(m_RegLicData) Then
                ' Both answers return True, because the demo licence is already written and
                ' installed. The result of ChangeLic is not used.
                If MsgBox(My.Resources.clsRegLic_lng.UsingDemoLicenseWantToChange, MsgBoxStyle.YesNo, m_MsgBoxTitle) = MsgBoxResult.Yes Then
                    ChangeLic(True)
                    Return True
                Else
                    Return True
                End If
            Else
                'Could not write license to registry
                Return False
            End If
        End If

        'license installed
        If Not Decrypt(license) Then
            'cannot decrypt license  ==> license data invalid (deleted or key forged)
            If WithUserInteraction = False Then
                Return False
            End If
            MsgBox(My.Resources.clsRegLic_lng.LicNotDecrypted, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
            Return ChangeLic(True)  'no valid license installed switch to "license change" dialog
        End If

        'parse license data
        If Not m_RegLicData.ReadFromString(license, error_message) Then
            'Could not parse license
            If WithUserInteraction = False Then
                Return False
            End If

            MsgBox(My.Resources.clsRegLic_lng.LicNotParsed, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
            Return ChangeLic(True)  'no valid license installed switch to "license change" dialog
        End If

        'we have a valid license, check synaxis and expiration date
        If CheckLic(m_RegLicData, error_message) Then
            InstallLic(m_RegLicData)

            If m_RegLicData.LD.LicType = Galtarix.Mailroom.Licensing.LicenseType.LicenseDemo Then
                If WithUserInteraction = False Then
                    Return True
                End If
                If MsgBox(My.Resources.clsRegLic_lng.UsingDemoLicenseWantToChange, MsgBoxStyle.YesNo, m_MsgBoxTitle) = MsgBoxResult.Yes Then
                    ChangeLic(True)
                    'nevertheless, there is a valid license
                    Return True
                Else
                    Return True
                End If
            Else
                Return True
            End If
        End If

        'check license failed (expired or fingerprint mismatch)
        If WithUserInteraction = False Then
            Return False
        End If
        MsgBox(My.Resources.clsRegLic_lng.LicExpiredOrInvalid, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
        Return ChangeLic(True)

    End Function

    Public Function ChangeLic(ByVal showInTaskbar As Boolean) As Boolean
        Dim ChangeLicDlg As dlgLicenseChange
        ChangeLicDlg = New dlgLicenseChange()

        ' After a failed registry write the dialog is shown again. The loop ends only on a
        ' successful write or on Cancel.
        While True
            ChangeLicDlg.Init(m_RegLicData, showInTaskbar, m_MsgBoxTitle)
            If ChangeLicDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If (WriteLic(ChangeLicDlg.RegLicDataNew)) Then
                    ' m_RegLicData is replaced only after the write succeeded. Otherwise the
                    ' previous data is passed to the next Init.
                    m_RegLicData = ChangeLicDlg.RegLicDataNew
                    MsgBox(My.Resources.clsRegLic_lng.LicChangeSuccessful, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
                    ChangeLicDlg.Dispose()
                    Return True
                End If

                'write lic to Registry failed
                MsgBox(My.Resources.clsRegLic_lng.LicChangeFailed, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
                Continue While
            End If
            ChangeLicDlg.Dispose()

            'User clicked Cancel
            Return False
        End While
    End Function

    Private Function WriteLic(ByVal RegLicData As clsRegLicData) As Boolean
        Dim regkey As RegistryKey, license As String
        license = CreateLicString(RegLicData)

        If license Is Nothing Then
            Return False
        End If

        'sucessfully installed
        InstallLic(RegLicData)

        Encrypt(license)

        'write license to registry
        'put into LocalMachine and CurrentUser (CU, LM S. 1180)
        Try
            ' save License in LocalMachine registry
            regkey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0\Licensing")
            ' Writing under LocalMachine usually needs administrator rights, so a failure there is
            ' ignored. Only a CurrentUser failure makes WriteLic return False.
            regkey.SetValue("License", license)
            regkey.Close()
        Catch ex As Exception
            'when registry key could not be written, it does not matter.
            'applications tries to write to HKCU then
        End Try

        'try to write to HKCU
        Try
            regkey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0\Licensing")
            regkey.SetValue("License", license)
            regkey.Close()
        Catch ex As Exception
            'CU registry could not be written
            MsgBox(My.Resources.clsRegLic_lng.CouldNotWriteToRegistry, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
            Return False
        End Try

        Return True

    End Function

    Private Function InstallLic(ByVal RegLicData As clsRegLicData) As Boolean
        If Not RegLicData.Valid Or RegLicData.LD.LicType = Galtarix.Mailroom.Licensing.LicenseType.LicenseNone Then
            MsgBox(My.Resources.clsRegLic_lng.TryingToInstallInvalidLicense, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
            Return False
        End If

        m_OemLicense.SetLicense(RegLicData.LD)
        Return True
    End Function

    Private Function CheckLic(ByVal RegLicData As clsRegLicData, ByVal ErrorMessage As String) As Boolean

        Dim exp_warning As Long, expirationDate As DateTime, currentMac As String

        ' Valid is cleared first so every early return leaves it False. InstallLic refuses data
        ' whose Valid is False.
        RegLicData.Valid = False

        If RegLicData.LD.LicType = Galtarix.Mailroom.Licensing.LicenseType.LicenseNone Then
            ErrorMessage = "No license."
            Return False
        End If

        If Len(RegLicData.LD.Expires) Then
            'license with limit
            'demo license: limited
            Try
                expirationDate = DateTime.Parse(RegLicData.LD.Expires)
            Catch
                ErrorMessage = "Parsing of expiration date failed."
                Return False
            End Try

            ' Counts days from today to expiry. The expiry day itself gives 0 and still passes, so
            ' a licence ending on day 13 fails from day 14.
            exp_warning = DateDiff(DateInterval.Day, DateTime.Today, expirationDate, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)

            If (exp_warning < 0) Then
                ErrorMessage = "License expired."
                RegLicData.Valid = False
                Return False
            End If
        End If

        ' Compared against the MAC list that CreateLicString stored when the licence was written.
        ' A licence copied to another machine fails here.
        currentMac = GetMacAddresses()
        'the fingerprint must match
        If Not CheckMacAddresses(RegLicData.MacAddresses, currentMac) Then
            'fingerpint does not match
            ErrorMessage = "The MAC addresses do not match."
            Return False
        End If

        'nothing wrong => license is valid and usable
        RegLicData.Valid = True
        Return True
    End Function

    Private Function CreateLicString(ByVal RegLicData As clsRegLicData) As String
        Dim license As String

        ' Title and Capture licences need a dongle number. Every other type has it blanked before
        ' the string is built.
        If RegLicData.LD.LicType = Galtarix.Mailroom.Licensing.LicenseType.LicenseTitle Or RegLicData.LD.LicType = Galtarix.Mailroom.Licensing.LicenseType.LicenseCapture Then
            If RegLicData.LD.DongleNumber Is Nothing Then
                Return Nothing
            End If
        Else
            RegLicData.LD.DongleNumber = ""
        End If

        ' The current MAC list is stored in the licence string, and CheckLic later compares
        ' against it.
        RegLicData.MacAddresses = GetMacAddresses()

        If RegLicData.MacAddresses Is Nothing Then
            Return Nothing
        End If

        license = RegLicData.WriteToString()
        Return license

    End Function

    Public Function GetInfo() As clsRegLicData
        Dim license As String, error_message As String = ""
        If m_RegLicData Is Nothing Then
            Return Nothing
        End If

        ' Returns a separate instance rebuilt from the string, so callers do not hold m_RegLicData
        ' itself. Valid is copied explicitly after the rebuild.
        GetInfo = New clsRegLicData
        license = m_RegLicData.WriteToString()
        Call GetInfo.ReadFromString(license, error_message)

        GetInfo.Valid = m_RegLicData.Valid
    End Function
End Class
