' Encodes and parses the names of locator-local image cleanup profiles, which take the form
' __LOCAL_PROFILE_<locator GUID>_<zone id>, and exposes the wrapped profile collection. The name
' checks are plain prefix tests.
Imports Galtarix.Memphis.Forms
Imports Galtarix.Cascade.Project

Namespace Globals
    Public Class ImageCleanupProfilesWrapper
        Const LOCAL_PROFILE_PREFIX As String = "__LOCAL_PROFILE_"
        Const LOCAL_PROFILE_FORMAT_GUID As String = "__LOCAL_PROFILE_{0}_"
        Const LOCAL_PROFILE_FORMAT As String = "__LOCAL_PROFILE_{0}_{1}"

        Private _mpsImageCleanupProfiles As Cascade.Project.IMpsImageCleanupProfiles

        Public Sub New(mpsImageCleanupProfiles As Cascade.Project.IMpsImageCleanupProfiles)
            _mpsImageCleanupProfiles = mpsImageCleanupProfiles
        End Sub

        ''' <summary>
        ''' Falls back to the caller's text when the description is Nothing or empty.
        ''' </summary>
        Public Function GetCleanupDescription(cleanupProfile As Memphis.Forms.MpsImageCleanupProfile, noCleanupMethodsText As String) As String
            If String.IsNullOrEmpty(cleanupProfile.Description) Then
                Return noCleanupMethodsText
            Else
                Return cleanupProfile.Description
            End If
        End Function

        Public Function IsImageCleanupProfileLocal(name As String) As Boolean
            Return name.StartsWith(LOCAL_PROFILE_PREFIX)
        End Function

        Public Function IsImageCleanupProfileLocalOfThisLocator(name As String, guid As String) As Boolean
            ' The prefix includes the trailing underscore, so guid "AB" does not match a name
            ' built for locator "ABC".
            Return name.StartsWith(String.Format(LOCAL_PROFILE_FORMAT_GUID, guid))
        End Function

        ''' <summary>
        ''' The name must start with the prefix for this guid, and the rest is returned unparsed:
        ''' "__LOCAL_PROFILE_G_7" with guid "G" gives "7". A name shorter than the prefix throws.
        ''' </summary>
        Public Function GetZoneIdFromImageProfileName(name As String, guid As String) As String
            Return name.Substring(String.Format(LOCAL_PROFILE_FORMAT_GUID, guid).Length)
        End Function

        Public ReadOnly Property ImageCleanupProfiles As Memphis.Forms.MpsImageCleanupProfiles
            Get
                Return _mpsImageCleanupProfiles
            End Get
        End Property

        Public Function GetLocalImageCleanupProfileName(locatorGuid As String, zoneId As Integer) As String
            Return String.Format(LOCAL_PROFILE_FORMAT, locatorGuid, zoneId)
        End Function
    End Class
End Namespace
