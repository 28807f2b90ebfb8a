' Activates licenses for six Galtarix components (Cascade image, project and XDoc, and Memphis FR,
' page and zone) in one startup function. Each activation creates a component object and calls
' ActivateLicense with the same four arguments. A failure is reported through
' dlgErrorMessage.ShowErrorEx, with a message from GetLicenseError for that component's
' LicenseError value, and the function then returns False.
Imports Galtarix.Cascade.Image
Imports Galtarix.Shared

Public Module modLicensing
    'Licenses
    Public Function InitComponent_Licensing() As Boolean
        ' Each component is activated in its own Try so the message names the component that
        ' failed; the first failure returns False and leaves the later components unactivated.
        Try
            ' The licensing object is a local variable and nothing in this module keeps a
            ' reference to it, so only the effect of the ActivateLicense call is used.
            Dim objCscImageLicensing As New Galtarix.Cascade.Image.CscImageLicensingClass()
            objCscImageLicensing.ActivateLicense("Example Licensee", "endless", "", 0)
        Catch ex As Exception
            ' Each Catch passes its own LicenseError value, so a copied block must have this value
            ' changed or it will report the wrong component.
            dlgErrorMessage.ShowErrorEx(ex, "", Transformation.Licensing.Licensing.GetLicenseError(Transformation.Licensing.LicenseError.License_Image))
            Return False
        End Try
        Try

            Dim objCscProjectLicensing As New Galtarix.Cascade.Project.CscProjectLicensingClass()
            ' All six calls repeat the same licensee and arguments, so a change to them has to be
            ' made in every block.
            objCscProjectLicensing.ActivateLicense("Example Licensee", "endless", "", 0)

        Catch ex As Exception

            dlgErrorMessage.ShowErrorEx(ex, "", Transformation.Licensing.Licensing.GetLicenseError(Transformation.Licensing.LicenseError.License_Project))
            Return False

        End Try
        Try
            Dim objCscXDocLicensing As New Galtarix.Cascade.XDoc.CscXDocLicensingClass()
            objCscXDocLicensing.ActivateLicense("Example Licensee", "endless", "", 0)
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", Transformation.Licensing.Licensing.GetLicenseError(Transformation.Licensing.LicenseError.License_XDoc))
            Return False
        End Try

        Try
            Dim objMpsOCRFRLicensing As New Galtarix.Memphis.FR.MpsOCRFRLicensingClass()
            objMpsOCRFRLicensing.ActivateLicense("Example Licensee", "endless", "", 0)
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", Transformation.Licensing.Licensing.GetLicenseError(Transformation.Licensing.LicenseError.License_FR))
            Return False
        End Try

        Try
            ' Page and zone activation use the recognizing classes themselves rather than separate
            ' licensing classes. VB treats the missing parentheses the same as ().
            Dim objMpsPageLicensing As New Galtarix.Memphis.Forms.MpsPageRecognizingClass
            objMpsPageLicensing.ActivateLicense("Example Licensee", "endless", "", 0)
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", Transformation.Licensing.Licensing.GetLicenseError(Transformation.Licensing.LicenseError.License_PageRecogn))
            Return False
        End Try

        Try
            Dim objMpsZoneRecognizingLicensing As New Galtarix.Memphis.Forms.MpsZoneRecognizingClass
            objMpsZoneRecognizingLicensing.ActivateLicense("Example Licensee", "endless", "", 0)
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", Transformation.Licensing.Licensing.GetLicenseError(Transformation.Licensing.LicenseError.License_ZoneRecogn))
            Return False
        End Try
        ' True only when all six activations succeeded, in the order image, project, XDoc, FR,
        ' page and zone.
        Return True
    End Function

End Module
