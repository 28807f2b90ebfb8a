Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension

' The cleanup and the recognition profile pages (ctlImageCleanupProfiles, ctlProfiles, as the designer's project
' settings show them): each works on a copy of the project's profiles; a profile copied there, and confirmed in its
' settings dialog (for a FineReader page profile: FineReader's page profile settings, 115), is the project's after OK,
' and after the project is saved and opened again.
Public Class ProfileTests

    Public Sub New()
        Host.Start()
    End Sub

    ''' <summary>Copies the profile of the ID on the page (selected in its list) and confirms the copy's settings dialog
    ''' after acting on it.</summary>
    Private Shared Function CopyProfile(Of T As {Control, IProjectSettingsTabViewModel, New})(ByVal project As CscProject, ByVal id As Integer, ByVal onSettings As Action(Of Form)) As Form
        Dim settingsDialog As Form = Nothing
        Dim result As DialogResult = Host.OnPage(Of T)(project,
            Function(page, settings)
                Dim list As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid = Host.Find(Of Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)(page, "ProfileList")
                list.ListIndex = Enumerable.Range(0, list.ListCount).Single(Function(row) list.ItemData(row) = id)
                Host.Later(page, Sub() Host.Find(Of Button)(page, "btnCopy").PerformClick())
                Return True
            End Function,
            Function(page, settings)
                settingsDialog = Host.TopFormOtherThan(settings)
                If settingsDialog Is Nothing Then Return False
                Host.Screenshot(GetType(T).Name)
                onSettings(settingsDialog)
                DirectCast(settingsDialog.AcceptButton, IButtonControl).PerformClick()
                Return True
            End Function,
            Function(page, settings)
                If Host.TopFormOtherThan(settings) IsNot Nothing Then Return False
                settings.DialogResult = DialogResult.OK
                Return True
            End Function)
        Assert.Equal(DialogResult.OK, result)
        Return settingsDialog
    End Function

    <Fact>
    Public Sub CleanupProfilesPage_ProfileCopied_IsKept()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice)
        Dim profile As Galtarix.Memphis.Forms.IMpsImageCleanupProfile = New Galtarix.Memphis.Forms.MpsImageCleanupProfileClass()
        profile.ID = 1
        profile.Name = "Despeckle"
        DirectCast(project.ImageCleanupProfiles, Galtarix.Memphis.Forms.MpsImageCleanupProfiles).Append(profile)

        Dim settingsDialog As Form = CopyProfile(Of ctlImageCleanupProfiles)(project, 1, Sub(dialog) Return)

        Assert.IsType(Of Galtarix.IPP.dlgIPPProfile)(settingsDialog)
        Dim profiles = DirectCast(Host.Reopened(project).ImageCleanupProfiles, Galtarix.Memphis.Forms.MpsImageCleanupProfiles)
        Assert.Equal(2, profiles.Count)
        Assert.EndsWith("Despeckle", profiles.Item(1).Name)
        Assert.NotEqual("Despeckle", profiles.Item(1).Name)
        Assert.NotEqual(profiles.Item(0).ID, profiles.Item(1).ID)
    End Sub

    <Fact>
    Public Sub RecognitionProfilesPage_PageProfileCopied_KeepsItsFineReaderSetting()
        Dim invoice As CscClass = Nothing
        Dim project As CscProject = Host.ProjectWithFields(invoice)

        Dim settingsDialog As Form = CopyProfile(Of ctlProfiles)(project, 0,
            Sub(dialog) Host.Find(Of CheckBox)(dialog, "chkRemoveNoise").Checked = True)

        Assert.IsType(Of Galtarix.Recognizer.View.PageRecogProfileSettingsDialogStarter)(settingsDialog)
        Dim kept = DirectCast(Host.Reopened(project).RecogProfiles, Galtarix.Memphis.Forms.MpsRecogProfiles)
        Assert.Equal(4, kept.Count)
        Dim copy = DirectCast(kept.Item(3), Galtarix.Memphis.FR.MpsPageRecogProfileFR)
        Assert.Equal(3, copy.ID)
        Assert.Contains("FineReader", copy.Name)
        Assert.NotEqual("FineReader", copy.Name)
        Assert.True(copy.RemoveNoise)
        Assert.False(DirectCast(kept.Item(0), Galtarix.Memphis.FR.MpsPageRecogProfileFR).RemoveNoise)
    End Sub

End Class
