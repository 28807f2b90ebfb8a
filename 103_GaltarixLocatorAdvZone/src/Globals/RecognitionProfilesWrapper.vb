' Wraps a recognition profile collection and resolves integer profile IDs, where -1, -2 and -3
' stand for the collection's default page, zonal OCR and zonal OMR profiles. It also builds
' ID/description pairs for display lists. The IRecognitionProfiles members delegate to
' GetRecogProfile, so they share the same sentinel handling. Defaults are described as "<label>
' (name)" and listed profiles as "name (display name)".
Imports Galtarix.Locator.AdvZone.Interfaces
Imports Galtarix.Cascade.Project

Namespace Globals
    Public Class RecognitionProfilesWrapper
        Implements IRecognitionProfiles

        Private Const PROFILE_FORMAT = "{0} ({1})"
        Private Const DEFAULT_FORMAT = "<{0}>"

        ''' <summary>
        ''' This field is set by the constructor, so each instance reads the collection passed to
        ''' its own constructor.
        ''' </summary>
        Private _mpsRecognitionProfiles As IMpsRecogProfiles

        ''' <summary>
        ''' These are Shared, so the localized resource text is wrapped in angle brackets once, when
        ''' the type is first used.
        ''' </summary>
        Private Shared ReadOnly DefaultProfileDescriptionOmr As String = String.Format(DEFAULT_FORMAT, My.Resources.Globals_lng.DefaultOmr)
        Private Shared ReadOnly DefaultProfileDescriptionOcr As String = String.Format(DEFAULT_FORMAT, My.Resources.Globals_lng.DefaultOcr)

        Public Sub New(mpsRecogProfiles As IMpsRecogProfiles)
            _mpsRecognitionProfiles = mpsRecogProfiles
        End Sub

        Public ReadOnly Property RecognitionProfiles As IMpsRecogProfiles
            Get
                Return _mpsRecognitionProfiles
            End Get
        End Property

        ''' <summary>
        ''' Maps the sentinels -2, -3 and -1 to the collection's current default zonal OCR, zonal
        ''' OMR and page profile IDs. Any other value is looked up as a real ID.
        ''' </summary>
        Public Function GetRecogProfile(recogProfileId As Integer) As Memphis.FR.IMpsRecogProfile
            If recogProfileId = -2 Then
                Return _mpsRecognitionProfiles.ItemByID(_mpsRecognitionProfiles.DefaultProfileIdZrOcr)
            ElseIf recogProfileId = -3 Then
                Return _mpsRecognitionProfiles.ItemByID(_mpsRecognitionProfiles.DefaultProfileIdZrOmr)
            ElseIf recogProfileId = -1 Then
                Return _mpsRecognitionProfiles.ItemByID(_mpsRecognitionProfiles.DefaultProfileIdPr)
            Else
                Return _mpsRecognitionProfiles.ItemByID(recogProfileId)
            End If
        End Function

        ''' <summary>
        ''' Returns the sentinel ID together with the localized default label and the current
        ''' default profile's name. Any other defaultType leaves the structure at its defaults: ID 0
        ''' and Description Nothing.
        ''' </summary>
        Public Function GetDefaultZoneRecognitionProfileInfo(defaultType As Memphis.Forms.MpsDefaultRecogProfile) As RecognitionProfilesWrapper.RecognitionProfileInfo
            Dim recognitionProfileInfo As New RecognitionProfilesWrapper.RecognitionProfileInfo
            Select Case defaultType
                Case Memphis.Forms.MpsDefaultRecogProfile.mpsDefaultRecogProfileZonalOcr
                    recognitionProfileInfo.ID = -2
                    recognitionProfileInfo.Description = String.Format(PROFILE_FORMAT, DefaultProfileDescriptionOcr, _mpsRecognitionProfiles.ItemByID(_mpsRecognitionProfiles.DefaultProfileIdZrOcr).Name)
                Case Memphis.Forms.MpsDefaultRecogProfile.mpsDefaultRecogProfileZonalOmr
                    recognitionProfileInfo.ID = -3
                    recognitionProfileInfo.Description = String.Format(PROFILE_FORMAT, DefaultProfileDescriptionOmr, _mpsRecognitionProfiles.ItemByID(_mpsRecognitionProfiles.DefaultProfileIdZrOmr).Name)
            End Select
            Return recognitionProfileInfo
        End Function

        ''' <summary>
        ''' Keeps collection order and includes only profiles matching both type and subtype, so the
        ''' list is empty when none match. No sentinel default entries are added here.
        ''' </summary>
        Public Function GetRecognitionProfilesListByType(recogType As Memphis.FR.MpsRecogType, recogSubType As Memphis.FR.MpsRecogSubtype) As List(Of RecognitionProfilesWrapper.RecognitionProfileInfo)
            Dim profileInfos As New List(Of RecognitionProfilesWrapper.RecognitionProfileInfo)

            For i As Integer = 0 To _mpsRecognitionProfiles.Count - 1
                Dim currentProfile As IMpsRecogProfile = _mpsRecognitionProfiles.Item(i)
                If currentProfile.Type = recogType AndAlso currentProfile.Subtype = recogSubType Then
                    Dim recogProfileInfo As New RecognitionProfilesWrapper.RecognitionProfileInfo
                    recogProfileInfo.ID = currentProfile.ID
                    recogProfileInfo.Description = String.Format(PROFILE_FORMAT, currentProfile.Name, currentProfile.DisplayName)

                    profileInfos.Add(recogProfileInfo)
                End If
            Next

            Return profileInfos
        End Function

        ''' <summary>
        ''' A linear search by real ID among zone-type profiles only. A sentinel ID such as -2 is
        ''' not resolved and yields Nothing, as does an unknown ID.
        ''' </summary>
        Public Function GetZoneRecognitionProfile(zoneRecogProfileId As Integer) As Memphis.FR.IMpsZoneRecogProfile
            For i As Integer = 0 To _mpsRecognitionProfiles.Count - 1 Step 1
                Dim currentRecogProfile As Cascade.Project.IMpsRecogProfile = _mpsRecognitionProfiles.Item(i)
                If currentRecogProfile.Type = Memphis.FR.MpsRecogType.mpsRecogTypeZone AndAlso currentRecogProfile.ID = zoneRecogProfileId Then
                    Return currentRecogProfile
                End If
            Next

            Return Nothing
        End Function

        Public Function GetRecogProfileById(profileId As Integer) As Galtarix.Memphis.FR.IMpsRecogProfile Implements IRecognitionProfiles.GetRecogProfileById
            Return GetRecogProfile(profileId)
        End Function

        Public Function GetDefaultPageProfile() As Galtarix.Memphis.FR.IMpsPageRecogProfile Implements IRecognitionProfiles.GetDefaultPageProfile
            Return GetRecogProfile(-1)
        End Function

        ''' <summary>
        ''' Any subtype other than OCR or OMR yields Nothing.
        ''' </summary>
        Public Function GetDefaultZoneProfile(zoneRecognitionSubType As Memphis.FR.MpsRecogSubtype) As Memphis.FR.IMpsZoneRecogProfile
            Select Case zoneRecognitionSubType
                Case Memphis.FR.MpsRecogSubtype.mpsRecogSubtypeOcr
                    Return GetRecogProfile(-2)
                Case Memphis.FR.MpsRecogSubtype.mpsRecogSubtypeOmr
                    Return GetRecogProfile(-3)
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' ID is either a real profile ID or one of the sentinels -2 and -3 set by
        ''' GetDefaultZoneRecognitionProfileInfo.
        ''' </summary>
        Public Structure RecognitionProfileInfo
            Public ID As Integer
            Public Description As String
        End Structure

    End Class
End Namespace
