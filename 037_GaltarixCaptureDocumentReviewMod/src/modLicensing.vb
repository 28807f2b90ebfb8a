' Activates four component licenses in a fixed order: image, project, XDoc and record search. The
' first one that throws stops the sequence. Its failure is logged, an error dialog shows the
' OEM-supplied message for that component, and the function returns False. The expiry check relies
' entirely on the shared OEM license object. Deinitialization disconnects project licensing
' through a newly created licensing object.
Option Strict Off
Option Explicit On

Imports Galtarix.Capture.Modules
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.RecSearch
Imports Galtarix.Mailroom.Logger
Imports Galtarix.OEM
Imports Galtarix.Shared

Module modLicensing

   ''' <summary>
   ''' All four activation calls share the donor, usage and serial values; only the final key
   ''' argument differs from one component to the next.
   ''' </summary>
   Private Const LicenseDonor As String = "Example Vendor Inc"
   Private Const LicenseUsage As String = "endless"
   Private Const LicenseSerial As String = ""
   Private Const ImageLicenseKey As Integer = 0
   Private Const ProjectLicenseKey As Integer = 0
   Private Const XDocLicenseKey As Integer = 0
   Private Const RecordSearchLicenseKey As Integer = 0

   ''' <summary>
   ''' This function initializes cascade and XDOC licensing
   ''' </summary>
   ''' <returns>True on success false on error</returns>
   Public Function InitComponent_Licensing() As Boolean
      ' Each component has its own Try so the log and dialog name the component that failed. A
      ' failure returns at once, so later components are never activated, while components
      ' activated earlier stay as they are.
      Try
         'Activate License for Image
         Dim license As ICscImageLicensing = New CscImageLicensingClass
          ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(InitComponent_Licensing), "Activating Image licensing.", MethodStartEnd.None)
          license.ActivateLicense(LicenseDonor, LicenseUsage, LicenseSerial, ImageLicenseKey)
      Catch ex As Exception
          ApplicationLogger.LogError(NameOf(modLicensing), NameOf(InitComponent_Licensing), $"Image license activation failed with error: {ex.Message}", MethodStartEnd.None)
          ' The dialog's message text comes from the OEM license object, looked up by the
          ' component's LicenseError value; the empty second argument is passed unchanged for
          ' every component.
          dlgErrorMessage.ShowErrorEx(ex, "", _oem.License.GetLicenseError(LicenseError.Image))
         Return False
      End Try

      Try
         'Activate License for Project
         Dim license As ICscProjectLicensing = New CscProjectLicensingClass
          ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(InitComponent_Licensing), "Activating Project licensing.", MethodStartEnd.None)
          license.ActivateLicense(LicenseDonor, LicenseUsage, LicenseSerial, ProjectLicenseKey)
      Catch ex As Exception
          ApplicationLogger.LogError(NameOf(modLicensing), NameOf(InitComponent_Licensing), $"Project license activation failed with error: {ex.Message}", MethodStartEnd.None)
         dlgErrorMessage.ShowErrorEx(ex, "", _oem.License.GetLicenseError(LicenseError.Script))
         Return False
      End Try

      Try
         'Activate License for XDoc
         Dim license As ICscXDocLicensing = New CscXDocLicensingClass
          ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(InitComponent_Licensing), "Activating XDoc licensing.", MethodStartEnd.None)
          license.ActivateLicense(LicenseDonor, LicenseUsage, LicenseSerial, XDocLicenseKey)
      Catch ex As Exception
          ApplicationLogger.LogError(NameOf(modLicensing), NameOf(InitComponent_Licensing), $"XDoc license activation failed with error: {ex.Message}", MethodStartEnd.None)
         dlgErrorMessage.ShowErrorEx(ex, "", _oem.License.GetLicenseError(LicenseError.XDoc))
         Return False
      End Try

      Try
        'Activate License for Record Search
        Dim license As ICscRecordSearchLicensing = New CscRecordSearchLicensingClass
          ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(InitComponent_Licensing), "Activating Record Search licensing.", MethodStartEnd.None)
          license.ActivateLicense(LicenseDonor, LicenseUsage, LicenseSerial, RecordSearchLicenseKey)
      Catch ex As Exception
          ApplicationLogger.LogError(NameOf(modLicensing), NameOf(InitComponent_Licensing), $"Record Search license activation failed with error: {ex.Message}", MethodStartEnd.None)
         dlgErrorMessage.ShowErrorEx(ex, "", _oem.License.GetLicenseError(LicenseError.Recsearch))
         Return False
      End Try

      ' Reached only when all four ActivateLicense calls completed without throwing.
      Return True
   End Function

   ''' <summary>
   ''' Returns False if the document review license has expired.
   ''' </summary>
   Public Function CheckLicense(oProject As CscProject) As Boolean
      ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(CheckLicense), "Checking for Document review license validity", MethodStartEnd.None)
      ' The expiry decision is left to the OEM license object; a True result from IsExpired is
      ' logged as an error and turned into False for the caller.
      If _oem.License.IsExpired(True) Then
         ApplicationLogger.LogError(NameOf(modLicensing), NameOf(CheckLicense), "Document review license has expired", MethodStartEnd.None)
         Return False
      Else
         Return True
      End If
   End Function

   ''' <summary>
   ''' No licensing object is kept from InitComponent_Licensing, so a new project licensing instance
   ''' is created here and Disconnect is called on it.
   ''' </summary>
   Friend Sub DeinitLicensing()
      ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(DeinitLicensing), "Disconnecting project licensing", MethodStartEnd.None)
      Dim license As ICscProjectLicensing = New CscProjectLicensingClass
      license.Disconnect()
   End Sub

End Module
