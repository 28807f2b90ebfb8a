''' <summary>
''' The recognition profile ids that a zone keeps to use the project's default zone profiles (see
''' dlgLocZone.GetRecogProfile): -2 the default zonal OCR profile, -3 the default zonal OMR profile.
''' </summary>
Public NotInheritable Class RecogProfilesConst
    Public Const RECOG_PROFILE_ID_USE_ZRVR_OCR As Integer = -2
    Public Const RECOG_PROFILE_ID_USE_ZRVR_OMR As Integer = -3
End Class
