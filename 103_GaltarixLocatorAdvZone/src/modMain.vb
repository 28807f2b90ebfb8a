' Holds shared constants and two helpers. One picks the text shown for a cleanup profile. The
' other widens a rectangle on the chosen sides, clamps it to the image and hands it to BDZAdd on
' the first preprocessing object.
Imports Galtarix.Memphis.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.AutoFormsPreProc

Module modMain

    Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.AdvZone"
    Friend Const LOCAL_PROFILE_PREFIX As String = "__LOCAL_PROFILE_"

    ''' <summary>
    ''' Returns NoCleanupMethodsText when the profile's description is empty, and Len also gives 0
    ''' for a Nothing description.
    ''' </summary>
    Friend Function GetCleanupDescription(ByVal CleanupProfile As MpsImageCleanupProfile, ByVal NoCleanupMethodsText As String) As String

        If Len(CleanupProfile.Description) = 0 Then
            GetCleanupDescription = NoCleanupMethodsText
        Else
            GetCleanupDescription = CleanupProfile.Description
        End If

    End Function

    Friend Sub BDZAdd(ByVal AFPPBR As CscAutoFormsPreprocessing, ByVal AFPPSeg As CscAutoFormsPreprocessing, ByVal ImageWidth As Integer, ByVal ImageHeight As Integer, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal ABFLeft As Boolean, ByVal ABFTop As Boolean, ByVal ABFRight As Boolean, ByVal ABFBottom As Boolean)

        Dim ZCLeft As Integer = Left
        Dim ZCRight As Integer = Left + Width - 1
        Dim ZCTop As Integer = Top
        Dim ZCBottom As Integer = Top + Height - 1
        Dim ZCWidth As Integer
        Dim ZCHeight As Integer

        ' Each flagged side grows by a quarter of Width horizontally or half of Height vertically,
        ' clamped to the image bounds; for example, Left 10 and Width 40 give ZCLeft 10 - 10 = 0.
        If ABFLeft Then ZCLeft = Math.Max(0, CInt(ZCLeft - Width / 4))
        If ABFRight Then ZCRight = Math.Min(ImageWidth - 1, CInt(ZCRight + Width / 4))
        If ABFTop Then ZCTop = Math.Max(0, CInt(ZCTop - Height / 2))
        If ABFBottom Then ZCBottom = Math.Min(ImageHeight - 1, CInt(ZCBottom + Height / 2))

        ' Edges are inclusive, hence the +1, so unflagged sides keep the original extent.
        ZCWidth = ZCRight - ZCLeft + 1
        ZCHeight = ZCBottom - ZCTop + 1

        AFPPBR.BDZAdd(AFPPSeg, ZCLeft, ZCTop, ZCWidth, ZCHeight)

    End Sub

End Module
