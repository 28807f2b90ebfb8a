Imports Galtarix.Memphis.FR

''' <summary>
''' Edits a page recognition profile: its settings in a property grid. OK keeps the changes (Modified, Profile).
''' </summary>
Public Class dlgPageRecogProfile
    Inherits System.Windows.Forms.Form

    Private ReadOnly Grid As New PropertyGrid With {.Dock = DockStyle.Fill}
    Private ReadOnly ButtonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
    Private ReadOnly btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    Private m_Profile As Object
    Private m_bModified As Boolean

    Public Sub New()
        Size = New Size(460, 520)
        StartPosition = FormStartPosition.CenterParent
        Text = "Page Recognition Profile"
        ButtonPanel.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(Grid)
        Controls.Add(ButtonPanel)
        AcceptButton = btnOK
        CancelButton = btnCancel
        AddHandler Grid.PropertyValueChanged, Sub(sender, e) m_bModified = True
    End Sub

    ''' <summary>The profile to edit; the registry and the project's profiles are those it belongs to.</summary>
    Public Sub Init(ByVal oRegistry As Object, ByVal oProfile As IMpsPageRecogProfile, ByVal bAllowEdit As Boolean, ByVal oProfiles As Object)
        m_Profile = oProfile
        Grid.SelectedObject = oProfile
        Grid.Enabled = bAllowEdit
    End Sub

    ''' <summary>Whether the profile was changed and OK pressed.</summary>
    Public ReadOnly Property Modified() As Boolean
        Get
            Return m_bModified AndAlso DialogResult = DialogResult.OK
        End Get
    End Property

    Public ReadOnly Property Profile() As Object
        Get
            Return m_Profile
        End Get
    End Property

End Class
