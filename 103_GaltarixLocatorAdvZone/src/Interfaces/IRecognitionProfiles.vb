' Declares lookups for a recognition profile by its id and for the default page profile.
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.FR

Namespace Interfaces
    Public Interface IRecognitionProfiles
        Function GetRecogProfileById(profileId As Integer) As IMpsRecogProfile
        Function GetDefaultPageProfile() As IMpsPageRecogProfile
    End Interface
End Namespace
