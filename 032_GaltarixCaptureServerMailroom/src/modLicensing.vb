' Activates the image, project and XDoc component licenses in that order and reports the outcome
' as a Boolean, with a matching teardown that disconnects project licensing. Each activation sits
' in its own Try block, so the first failure is logged and ends the sequence at once, and the
' later components are never activated. The Boolean lets a caller stop before using the components
' when any activation fails.
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Logger

Module modLicensing
    Public Function InitComponentLicensing() As Boolean

        Dim objImageLic As ICscImageLicensing
        Dim objProjectLic As ICscProjectLicensing
        Dim objXDocLic As ICscXDocLicensing

        Try
            objImageLic = New CscImageLicensingClass()

            ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(InitComponentLicensing), "Activating Image Licensing", MethodStartEnd.None)
            objImageLic.ActivateLicense("Example Licensee", "endless", "", 0)

        Catch ex As Exception

            ApplicationLogger.LogError(NameOf(modLicensing), NameOf(InitComponentLicensing), "Image license activation failed with error: " & ex.Message, MethodStartEnd.None)


            ' Returning here skips project and XDoc activation, and an image activation that
            ' already succeeded is not undone.
            Return False

        End Try

        Try

            objProjectLic = New CscProjectLicensingClass()

            ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(InitComponentLicensing), "Activating Project Licensing", MethodStartEnd.None)
            objProjectLic.ActivateLicense("Example Licensee", "endless", "", 0)

        Catch ex As Exception

            ApplicationLogger.LogError(NameOf(modLicensing), NameOf(InitComponentLicensing), "Project license activation failed with error: " & ex.Message, MethodStartEnd.None)

            Return False

        End Try

        Try

            objXDocLic = New CscXDocLicensingClass()

            ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(InitComponentLicensing), "Activating XDocLic Licensing", MethodStartEnd.None)
            objXDocLic.ActivateLicense("Example Licensee", "endless", "", 0)

        Catch ex As Exception

            ApplicationLogger.LogError(NameOf(modLicensing), NameOf(InitComponentLicensing), "XDoc license activation failed with error: " & ex.Message, MethodStartEnd.None)

            Return False
        End Try

        ' Reached only when all three activations completed without throwing.
        Return True

    End Function

    Friend Sub DeinitLicensing()

        Dim objProjectDeLic As ICscProjectLicensing

        ApplicationLogger.LogDebug(NameOf(modLicensing), NameOf(InitComponentLicensing), "Deinitialize Licensing", MethodStartEnd.None)

        ' A new licensing object is created here instead of reusing one from
        ' InitComponentLicensing, because that method keeps no reference to its objects.
        objProjectDeLic = New CscProjectLicensingClass
        objProjectDeLic.Disconnect()
    End Sub
End Module
