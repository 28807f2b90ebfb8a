' Activates the licenses of the image, project, XDoc and color-processing components in that
' order, each by casting its licensing object to the matching interface before calling
' ActivateLicense. The first activation that throws makes the function return False at once, so
' the later components stay unlicensed; True comes back only when all four succeed.
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.ColorProc

Friend Module modLicensing

    Public Function InitComponentLicensing() As Boolean

        ' Each activation has its own Try, so an exception becomes a False result rather than
        ' reaching the caller.
        Try
            Dim imageLicensing As New CscImageLicensing()
            CType(imageLicensing, ICscImageLicensing).ActivateLicense("Galtarix Development GmbH", "endless", "", 0)
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim projectLicensing As New CscProjectLicensing()
            CType(projectLicensing, ICscProjectLicensing).ActivateLicense("Galtarix Development GmbH", "endless", "", 0)
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim xdocLicensing As New CscXDocLicensing()
            CType(xdocLicensing, ICscXDocLicensing).ActivateLicense("Galtarix Development GmbH", "endless", "", 0)
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim colorprocLicensing As New CscColorProcLicensing
            CType(colorprocLicensing, ICscColorProcLicensing).ActivateLicense("Galtarix Development GmbH", "endless", "", 0)
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

End Module
