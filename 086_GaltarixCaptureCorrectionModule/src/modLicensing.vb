' Activates and releases licensing for the Image, Project, XDoc and RecSearch libraries, and
' checks whether the application's own license has expired. InitComponent_Licensing runs the four
' activations one after another and stops at the first failure. It logs the failure through
' ApplicationLogger and shows an error dialog whose text comes from Main._oem.License. Both
' CheckLicense and those failure paths depend on Main._oem being set beforehand. DeinitLicensing
' disconnects project licensing only.
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.RecSearch
Imports Galtarix.Mailroom.Logger
Imports Galtarix.OEM
Imports Galtarix.Shared

Friend Module modLicensing

    ' Initializes the Image, Project, XDoc and Recognition Search licensing libraries
    ' INI Parameters:  -
    ' Return Value:   Boolean
    Public Function InitComponent_Licensing() As Boolean
        ' ImageLicensing
        Try
            ' Construction sits inside the Try as well, so failing to create the licensing object
            ' is reported the same way as a failed activation.
            Dim oImageLic As New CscImageLicensing()
            ApplicationLogger.LogDebug("modLicensing", "InitComponent_Licensing", "ImageLic.ActivateLicense(): " _
                & "Activating Image licensing.")
            ' All four activations pass the same four arguments.
            oImageLic.ActivateLicense("Example Licensee", "endless", "", 0)
        Catch ex As Exception
            ApplicationLogger.LogError("modLicensing", "InitComponent_Licensing", "Image license activation " _
                & "failed with error: " & ex.Message)
            ' Main._oem is read only on failure, so it must already be set when an activation
            ' fails; otherwise the catch block itself throws.
            dlgErrorMessage.ShowErrorEx(ex, "", Main._oem.License.GetLicenseError(LicenseError.IMAGE))
            ' Returning here skips the Project, XDoc and RecSearch activations. A False result
            ' therefore means the libraries after the failing one were never activated.
            Return False
        End Try

        ' ProjectLicensing
        Try
            Dim oProjectLic As New CscProjectLicensing()
            ApplicationLogger.LogDebug("modLicensing", "InitComponent_Licensing", "ProjectLic.ActivateLicense(): " _
                & "Activating Project licensing.")
            oProjectLic.ActivateLicense("Example Licensee", "endless", "", 0)
        Catch ex As Exception
            ApplicationLogger.LogError("modLicensing", "InitComponent_Licensing", "Project license activation " _
                & "failed with error: " & ex.Message)
            dlgErrorMessage.ShowErrorEx(ex, "", Main._oem.License.GetLicenseError(LicenseError.PROJECT))
            Return False
        End Try

        ' XDocLicensing
        Try
            Dim oXDocLic As New CscXDocLicensing()
            ApplicationLogger.LogDebug("modLicensing", "InitComponent_Licensing", "XDocLic.ActivateLicense(): " _
                & "Activating XDoc licensing.")
            oXDocLic.ActivateLicense("Example Licensee", "endless", "", 0)
        Catch ex As Exception
            ApplicationLogger.LogError("modLicensing", "InitComponent_Licensing", "XDoc license activation " _
                & "failed with error: " & ex.Message)
            dlgErrorMessage.ShowErrorEx(ex, "", Main._oem.License.GetLicenseError(LicenseError.XDOC))
            Return False
        End Try

        ' RecSearch licensing
        Try
            Dim oRecSearchLic As New CscRecordSearchLicensing()
            ApplicationLogger.LogDebug("modLicensing", "InitComponent_Licensing", "RecSearchLic.ActivateLicense(): " _
                & "Activating Recognition Search licensing.")
            oRecSearchLic.ActivateLicense("Example Licensee", "endless", "", 0)
        Catch ex As Exception
            ApplicationLogger.LogError("modLicensing", "InitComponent_Licensing", "Recognition Search license " _
                & "activation failed with error: " & ex.Message)
            ' The RecSearch failure is reported with the INTELLIGENT_INDEXING error text rather
            ' than one named after record search.
            dlgErrorMessage.ShowErrorEx(ex, "", Main._oem.License.GetLicenseError(LicenseError.INTELLIGENT_INDEXING))
            Return False
        End Try

        ' Reached only when all four activations returned without throwing.
        Return True
    End Function

    ' Check if the license is valid before opening something
    ' INI Parameters: oProject   - Project
    ' Return Value:   Boolean    - indication if the license is valid (true) or not (false)
    Public Function CheckLicense(ByVal oProject As Galtarix.Cascade.Project.CscProject) As Boolean
        ApplicationLogger.LogDebug("modLicensing", "CheckLicense", "Checking Correction license validity")
        ' The result is the inverse of IsExpired(True). Only an expired license produces an error
        ' log entry; a valid one gets no entry beyond the debug line.
        If Main._oem.License.IsExpired(True) Then
            ApplicationLogger.LogError("modLicensing", "CheckLicense", "Correction license has expired")
            Return False
        Else
            Return True
        End If
    End Function

    Friend Sub DeinitLicensing()
        ApplicationLogger.LogDebug("modLicensing", "DeinitLicensing", "Disconnecting project licensing")
        ' A fresh CscProjectLicensing instance is created just for the disconnect. No Try
        ' surrounds it, so an exception from Disconnect propagates to the caller.
        Dim objProjectLicensing As New CscProjectLicensing
        objProjectLicensing.Disconnect()
    End Sub

End Module
