' Activates the Cascade image, project, XDoc and record-search licences in that fixed order, and
' reports the outcome as a Boolean. On the first failure it shows an error dialog with the message
' for that component from the OEM licence object in Main._oem, logs it, and stops. CheckLicense
' reads only that OEM licence's expiry state. DeinitLicensing is the shutdown counterpart and
' disconnects project licensing.
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Shared
Imports Galtarix.OEM

Module modLicensing

#Region "Public Methods"

    ''' <summary>
    ''' Method that enables some custom modules during the runtime of Capture (e.g. import modules)
    ''' </summary>
    ''' <returns>True if License initialization was successful</returns> 
    Function InitComponent_Licensing() As Boolean

        ' Init image module licensing
        Try
            ' Each activation has its own Try block, so a failure can be matched to its own
            ' LicenseError value and the user sees which component failed.
            Dim imageLic As New Cascade.Image.CscImageLicensingClass
            ApplicationLogger.LogDebug("modLicensing", "InitComponent_Licensing", "ImageLic.ActivateLicense(): Activating Image licensing.")
            imageLic.ActivateLicense("Sample Licensee GmbH", "endless", "", 0) ' placeholder licence key
        Catch ex As Exception
            ' The dialog is shown before the log entry is written. Its text comes from the OEM
            ' licence for the matching component, not from the exception message.
            dlgErrorMessage.ShowErrorEx(ex, "", Main._oem.License.GetLicenseError(LicenseError.Image))
            ApplicationLogger.LogError("modLicensing", "InitComponent_Licensing", "Image license activation failed with error: " & ex.Message)
            ' This early return skips every later component. If XDoc fails, for example, record
            ' search is never attempted, and image and project licences already activated are not
            ' undone here.
            Return False
        End Try

        ' Init project licensing
        Try
            Dim projectLic As New Cascade.Project.CscProjectLicensingClass
            ApplicationLogger.LogDebug("modLicensing", "InitComponent_Licensing", "ProjectLic.ActivateLicense(): Activating Project licensing.")
            projectLic.ActivateLicense("Sample Licensee GmbH", "endless", "", 0) ' placeholder licence key
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", Main._oem.License.GetLicenseError(LicenseError.Project))
            ApplicationLogger.LogError("modLicensing", "InitComponent_Licensing", "Project license activation failed with error: " & ex.Message)
            Return False
        End Try

        ' Init XDoc licensing
        Try
            Dim xdocLic As New Cascade.XDoc.CscXDocLicensingClass
            ApplicationLogger.LogDebug("modLicensing", "InitComponent_Licensing", "XDocLic.ActivateLicense(): Activating XDoc licensing.")
            xdocLic.ActivateLicense("Sample Licensee GmbH", "endless", "", 0) ' placeholder licence key
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", Main._oem.License.GetLicenseError(LicenseError.XDoc))
            ApplicationLogger.LogError("modLicensing", "InitComponent_Licensing", "XDoc license activation failed with error: " & ex.Message)
            Return False
        End Try

        ' Init recognition search licensing
        Try
            Dim recSearchLic As New Cascade.RecSearch.CscRecordSearchLicensingClass
            ApplicationLogger.LogDebug("modLicensing", "InitComponent_Licensing", "RecSearchLic.ActivateLicense(): Activating Recognition Search licensing.")
            recSearchLic.ActivateLicense("Sample Licensee GmbH", "endless", "", 0) ' placeholder licence key
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", Main._oem.License.GetLicenseError(LicenseError.RecSearch))
            ApplicationLogger.LogError("modLicensing", "InitComponent_Licensing", "Recognition Search license activation failed with error: " & ex.Message)
            Return False
        End Try

        ' Reached only when all four activations completed without throwing.
        Return True
    End Function


    ''' <summary>
    ''' Check the current license
    ''' </summary>
    ''' <returns>Boolean TRUE if license is OK</returns>
    Function CheckLicense(ByVal oProject As Cascade.Project.CscProject) As Boolean

        ApplicationLogger.LogDebug("modLicensing", "CheckLicense", "Checking Verification license validity")

        ' The result rests on this expiry check alone, and the project passed in is not consulted.
        ' An expired licence is logged as an error but shows no dialog here.
        If Main._oem.License.IsExpired(True) Then
            ApplicationLogger.LogError("modLicensing", "CheckLicense", "Verification license has expired")
            Return False
        End If

        Return True
    End Function


#End Region


#Region "Internal Functions"


    ''' <summary>
    ''' Perform de-initialization of project license handling.
    ''' </summary>
    Friend Sub DeinitLicensing()

        ApplicationLogger.LogDebug("modLicensing", "DeinitLicensing", "Disconnecting project licensing")
        ' A new licensing object is created just to call Disconnect. The instances from
        ' InitComponent_Licensing were locals and are no longer reachable.
        Call (New Cascade.Project.CscProjectLicensingClass).Disconnect()
    End Sub

#End Region


End Module
