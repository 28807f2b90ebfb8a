Imports System.IO
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.OEM
Imports Galtarix.Transformation.Shared.IO

''' <summary>
''' The program's start: the product's OEM object and its licence, then the window, which logs in to the capture host
''' on its first activation and polls from then on.
''' </summary>
Module modMain

    ''' <summary>The product's OEM object, loaded with its licence by InitOem.</summary>
    Friend m_IOEM As IOEM_Server

    ''' <summary>The private folder that the program's .config names in its probing path, empty without one.</summary>
    Friend m_OEMPrivateFolder As String = ""

    Sub Main()
        Dim sMessage As String = ""
        Dim sConfigFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        If Not String.IsNullOrEmpty(sConfigFile) Then
            m_OEMPrivateFolder = FileFunctions.GetPrivateFolder(sConfigFile)
        End If

        Application.EnableVisualStyles()
        If InitOem(Path.Combine(Path.GetDirectoryName(GetType(modMain).Assembly.Location), m_OEMPrivateFolder), New KcLicenseProvider(), sMessage) Then
            Application.Run(New frmMain)
        Else
            MessageBox.Show(sMessage, If(m_IOEM Is Nothing, "", m_IOEM.MsgBoxTitle), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Loads the product's OEM object from the folder and hands it the licence that the licence client reads. False,
    ''' with the reason in sMessage, when the folder holds no product or the client gives no licence.
    ''' </summary>
    Friend Function InitOem(ByVal sFolder As String, ByVal licenseProvider As ILicenseProvider, ByRef sMessage As String) As Boolean
        Try
            m_IOEM = New OEMInfo().InitServerResources(sFolder)
        Catch ex As Exception
            sMessage = ex.Message
            Return False
        End Try

        Dim licenseData As LicenseData50 = licenseProvider.GetLicenseData(sMessage)
        If licenseData Is Nothing Then
            Return False
        End If
        m_IOEM.License.SetLicense(licenseData)
        Return True
    End Function

End Module
