Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Forms

Namespace Globals
    ''' <summary>
    ''' This class implements wrapper methods for the Image Cleanup Profiles collection.
    ''' </summary>
    Public Class ImageCleanupProfilesWrapper
        ''' <summary>
        ''' The wrapped collection is shared with callers through ImageCleanupProfiles, so additions
        ''' made here are visible to them.
        ''' </summary>
        Private ReadOnly _mpsImageCleanupProfiles As IMpsImageCleanupProfiles

        Public Sub New(ByVal mpsImageCleanupProfiles As IMpsImageCleanupProfiles)
            _mpsImageCleanupProfiles = mpsImageCleanupProfiles
        End Sub

        Public ReadOnly Property ImageCleanupProfiles As IMpsImageCleanupProfiles
            Get
                Return _mpsImageCleanupProfiles
            End Get
        End Property

        ''' <summary>
        ''' Creates a new ImageCleanupProfile based on the template ImageCleanupProfile and adds it into the Collection
        ''' </summary>
        ''' <returns>Name of the new created ImageCleanupProfile</returns>
        Public Function AddImageCleanupProfile(ByVal templateProfileName As String) As String
            ' check if the profile named templateProfileName exists in Image Cleanup Profile collection
            If _mpsImageCleanupProfiles.ItemExistsByName(templateProfileName) Then
                Dim mpsImageCleanupProfileTemplate = _mpsImageCleanupProfiles.ItemByName(templateProfileName)
                Dim newImageCleanupProfile = New MpsImageCleanupProfile()
                newImageCleanupProfile.DataXML = mpsImageCleanupProfileTemplate.DataXML
                ' The GUID suffix keeps the name distinct from the template and from earlier
                ' copies of the same template.
                newImageCleanupProfile.Name = templateProfileName + "_wizard_" + Guid.NewGuid().ToString()
                newImageCleanupProfile.ID = _mpsImageCleanupProfiles.GetNextId(True)
                _mpsImageCleanupProfiles.Append(newImageCleanupProfile)
                Return newImageCleanupProfile.Name
            End If

            ' Empty string means no profile has the template name; nothing is appended in that
            ' case.
            Return String.Empty
        End Function

        ''' <summary>
        ''' Returns Nothing instead of failing when no profile has that name.
        ''' </summary>
        Public Function GetImageCleanupProfileByName(ByVal name As String) As MpsImageCleanupProfile
            If _mpsImageCleanupProfiles.ItemExistsByName(name) Then
                Return _mpsImageCleanupProfiles.ItemByName(name)
            End If
            Return Nothing
        End Function

        Public Function GetLocalImageCleanupProfileName(autoZoneName As String) As String
            Return autoZoneName & "(Local)"
        End Function

        ''' <summary>
        ''' ZoneClipboard finds a zone's local profile by this exact format, so changing it orphans
        ''' existing profiles. Example: locatorGuid "abc" and zoneId 7 give "ZoneLoc_abc_7_ICP".
        ''' </summary>
        Public Function GetLocalImageCleanupProfileName(locatorGuid As String, zoneId As Integer) As String
            Return "ZoneLoc_" & locatorGuid & "_" & zoneId & "_ICP"
        End Function
    End Class
End Namespace
