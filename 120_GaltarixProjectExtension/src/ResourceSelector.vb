' Lets the user pick an import resource either on the computer or on the web, keeps its Uri and
' network credentials, and flags problems on the import text box. The browse dialogs and the type
' selector all go through SetUriAndCredentials. That method stores only the values that differ,
' then revalidates with CheckForImportFileErrors and raises ResourceChanged. The selector handler
' is detached while SetUriAndCredentials moves the selector, so a change made in code does not
' reset the resource. CheckFileIntegrity is shared and needs no instance; it samples the start of
' a text file for control characters.
Option Strict On
Option Explicit On

Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Transformation.Help


Public Class ResourceSelector

    Private _uri As Uri
    Private _credentials As Net.NetworkCredential
    ''' <summary>
    ''' When True, Credentials returns the default network credentials instead of _credentials; the
    ''' constructor starts it as True.
    ''' </summary>
    Private _useWindowsAuthentication As Boolean
    ''' <summary>
    ''' Set only through AutoUpdateChecked; it turns on the network-drive check in
    ''' CheckForImportFileErrors.
    ''' </summary>
    Private _autoUpdateChecked As Boolean
    ''' <summary>
    ''' Used as the open file dialog's start folder only while the text box is empty.
    ''' </summary>
    Public InitalDirectory As String = String.Empty
    Public FileFilter As String = String.Empty

    ''' <summary>
    ''' Positions of the computer and web options in ResourceTypeSelector; the browse button, icon
    ''' and tooltip logic all branch on them.
    ''' </summary>
    Const COMPUTER_OPTION_INDEX As Integer = 0
    Const WEB_OPTION_INDEX As Integer = 1

    ''' <summary>
    ''' Revalidates the current Uri and sets or clears the error on importFileTextBox, showing a
    ''' wait cursor while Exists runs and restoring the previous cursor afterwards.
    ''' </summary>
    Public Sub CheckForImportFileErrors()

        If Not Uri Is Nothing Then

            Dim oldCursor As System.Windows.Forms.Cursor = Me.Cursor
            Me.Cursor = Cursors.WaitCursor
            Dim c As Control = importFileTextBox

            If Uri Is Nothing OrElse String.IsNullOrEmpty(Uri.OriginalString) Then
                'The user cleared the type library path and cleared the type library names array so
                'clear errros.
                ep1.SetError(c, String.Empty)
            ElseIf Not Exists(Uri, Credentials) Then
                'The file does not exist so set error.
                ep1.SetError(c, ctlDictionaryOptions_lng.ImportFileNotFound)
            Else

                ' An existing local file is still rejected when auto update is on and its path
                ' lies on a network drive; UNC paths pass this check.
                If _autoUpdateChecked AndAlso Uri.IsFile AndAlso CheckForNetworkDriveProblem(Uri.OriginalString) Then
                    ep1.SetError(c, ctlDictionaryOptions_lng.NetworkFilepath)
                Else
                    'If the file exists then clear any errors that were set previously.
                    ep1.SetError(c, String.Empty)
                End If
            End If
            Me.Cursor = oldCursor

        Else
            'No resource is set, so clear any errors that were set previously.
            ep1.SetError(importFileTextBox, String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for a drive-letter path whose drive type is Network; UNC paths and any
    ''' path DriveInfo rejects return False instead of throwing. For example, Z:\data\list.txt on a
    ''' mapped share gives True, while C:\list.txt on a fixed disk gives False.
    ''' </summary>
    Private Shared Function CheckForNetworkDriveProblem(filename As String) As Boolean

        If filename.StartsWith("\\") Then
            Return False
        End If

        Dim drive As DriveInfo
        Try
            drive = New DriveInfo(filename)
        Catch ex As Exception
            Return False
        End Try
        Return drive.DriveType = DriveType.Network
    End Function

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Uri() As Uri
        Get
            Return Me._uri
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Credentials() As Net.NetworkCredential
        Get
            ' With Windows authentication on, the stored user name and password are kept but not
            ' returned here.
            If _useWindowsAuthentication Then
                Return Net.CredentialCache.DefaultNetworkCredentials
            Else
                Return Me._credentials
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing only when no credential is stored, even if Windows authentication is on;
    ''' otherwise it copies the name, password and flag.
    ''' </summary>
    Public ReadOnly Property CscCredentials() As CscNetworkCredential
        Get
            If _credentials Is Nothing Then Return Nothing

            Dim c As New CscNetworkCredentialClass
            c.UserName = _credentials.UserName
            c.Password = _credentials.Password
            c.UseWindowsAuthentication = _useWindowsAuthentication
            Return c

        End Get
    End Property
    ''' <summary>
    ''' Each of the three values is compared with the current one: the Uri by OriginalString, the
    ''' credential by user name and password. The error check and ResourceChanged run once, and only
    ''' if at least one value differed.
    ''' </summary>
    Public Sub SetUriAndCredentials(u As Uri, cred As Net.NetworkCredential, useWindowsAuthentication As Boolean)
        Dim hasChanged As Boolean = False
        If Not IsEqual(u, Me._uri) Then


            ' Detached so that setting CheckedIndex below does not run
            ' ResourceTypeSelector_ValueChanged, which would reset the Uri and re-enter this
            ' method.
            RemoveHandler ResourceTypeSelector.ValueChanged, AddressOf Me.ResourceTypeSelector_ValueChanged


            If u.IsWeb Then
                ResourceTypeSelector.CheckedIndex = WEB_OPTION_INDEX
                BrowseButtonImportTextFile.Appearance.Image = My.Resources.Globe16
            ElseIf Not u Is Nothing Then
                ResourceTypeSelector.CheckedIndex = COMPUTER_OPTION_INDEX
                BrowseButtonImportTextFile.Appearance.Image = My.Resources.FolderDirectoryOpen_256_16
            End If
            Me._uri = u


            AddHandler ResourceTypeSelector.ValueChanged, AddressOf Me.ResourceTypeSelector_ValueChanged


            ' The text box shows OriginalString, the same text IsEqual compares and
            ' ShowOpenFileDialog checks against.
            Me.importFileTextBox.Text = If(Me._uri Is Nothing, String.Empty, Me._uri.OriginalString)
            hasChanged = True
        End If
        If Not IsEqual(cred, Me._credentials) Then
            Me._credentials = cred
            hasChanged = True
        End If

        If Not useWindowsAuthentication = _useWindowsAuthentication Then
            _useWindowsAuthentication = useWindowsAuthentication
            hasChanged = True
        End If

        If hasChanged Then
            CheckForImportFileErrors()
            RaiseResourceChangedEvent()
        End If

    End Sub

    Public WriteOnly Property AutoUpdateChecked As Boolean
        Set(value As Boolean)
            Me._autoUpdateChecked = value
        End Set
    End Property


    ''' <summary>
    ''' Switching the type clears the Uri and resets to an empty credential with Windows
    ''' authentication on. The icon and tooltip then follow the newly checked option.
    ''' </summary>
    Private Sub ResourceTypeSelector_ValueChanged(sender As Object, e As System.EventArgs) Handles ResourceTypeSelector.ValueChanged

        Me.SetUriAndCredentials(Nothing, New Net.NetworkCredential, True)


        Dim s As String = String.Empty
        If ResourceTypeSelector.CheckedIndex = COMPUTER_OPTION_INDEX Then
            BrowseButtonImportTextFile.Appearance.Image = My.Resources.FolderDirectoryOpen_256_16
            s = ctlDictionaryOptions_lng.BrowseTooltipFilesystem
        ElseIf ResourceTypeSelector.CheckedIndex = WEB_OPTION_INDEX Then
            BrowseButtonImportTextFile.Appearance.Image = My.Resources.Globe16
            s = ctlDictionaryOptions_lng.BrowseTooltipWeb
        End If
        ' If neither option is checked, s stays empty and the tooltip is cleared.
        ToolTip1.SetToolTip(BrowseButtonImportTextFile, s)


    End Sub

    ''' <summary>
    ''' From this starting state (no Uri, empty credential, Windows authentication on), switching
    ''' the type before anything is chosen compares equal on all three values and raises no
    ''' ResourceChanged.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _credentials = New Net.NetworkCredential
        _useWindowsAuthentication = True
    End Sub

    Public Event ResourceChanged As EventHandler

    Private Sub RaiseResourceChangedEvent()
        RaiseEvent ResourceChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' With neither option checked, the button does nothing.
    ''' </summary>
    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButtonImportTextFile.Click

        If ResourceTypeSelector.CheckedIndex = COMPUTER_OPTION_INDEX Then

            ShowOpenFileDialog()

        ElseIf ResourceTypeSelector.CheckedIndex = WEB_OPTION_INDEX Then

            ShowWebResourceDialog()

        End If


    End Sub

    Public Shared Function CheckFileIntegrity(uriToTest As Uri, credentialsToTest As Net.NetworkCredential) As Boolean
        ' Converts with the ToCscNetworkCredential extension and delegates to the overload below.
        Return CheckFileIntegrity(uriToTest, credentialsToTest.ToCscNetworkCredential)
    End Function 'CheckFileIntegrity

    ''' <summary>
    ''' Returns False for an empty Uri, for any character other than tab below space in the first 20
    ''' lines, or if reading throws. Any scheme other than file is first copied to a local temp file
    ''' with the chosen credentials.
    ''' </summary>
    Public Shared Function CheckFileIntegrity(uriToTest As Uri, credentialsToTest As CscNetworkCredential) As Boolean

        If uriToTest Is Nothing OrElse String.IsNullOrEmpty(uriToTest.OriginalString) Then
            Return False
        End If

        Dim fileToTest As String = String.Empty
        ' Only the file scheme yields a LocalPath; for other schemes fileToTest stays empty and
        ' triggers the download below.
        If uriToTest.Scheme = Uri.UriSchemeFile Then
            fileToTest = uriToTest.LocalPath
        End If


        If String.IsNullOrEmpty(fileToTest) Then
            'download to local file
            Dim cred As Net.NetworkCredential
            If Not credentialsToTest Is Nothing AndAlso credentialsToTest.UseWindowsAuthentication Then
                cred = Net.CredentialCache.DefaultNetworkCredentials
            Else
                cred = credentialsToTest.ToNetworkCredential
            End If
            fileToTest = GetLocalTempCopyOf(uriToTest, cred)
        End If


        Dim reader As CscTextReader = New CscTextReaderClass
        ' Open runs before the Try, so a failure to open reaches the caller instead of returning
        ' False.
        reader.Open(fileToTest)
        Dim status As Boolean = True
        Try

            Dim lineNumber As Integer = 0
            Dim inputLine As String
            ' A 5-line file ends when ReadNextLine returns Nothing; a longer file stops after 20
            ' lines, so later control characters go unseen.
            Do While lineNumber < 20 'only go as far as the 20th line
                inputLine = reader.ReadNextLine
                If inputLine Is Nothing Then
                    Exit Do
                End If

                For Each ch As Char In inputLine
                    ' ChrW(Keys.Space) is the space character, code 32, so tab passes but a NUL or
                    ' other control character sets status False.
                    If ch <> vbTab AndAlso ch < ChrW(Keys.Space) Then
                        status = False
                        Exit Do
                    End If
                Next

                lineNumber += 1
            Loop

        Catch ex As Exception

            status = False

        Finally

            ' Runs whether the scan succeeded, failed or threw.
            reader.Close()

        End Try
        Return status
    End Function 'CheckFileIntegrity


    'show the web resource Dialog,set the uri and credentials
    Private Sub ShowWebResourceDialog()

        Dim wrd As New WebResourceDialog
        wrd.Uri = Me.Uri
        ' Credentials hands the dialog the default network credentials when Windows authentication
        ' is on.
        wrd.Credentials = Me.Credentials
        wrd.UseWindowsAuthentication = _useWindowsAuthentication

        If wrd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SetUriAndCredentials(wrd.Uri, wrd.Credentials, wrd.UseWindowsAuthentication)
        End If
        ' Disposed whether or not OK was chosen; only OK applies the dialog's values.
        wrd.Dispose()

    End Sub

    Private Sub ShowOpenFileDialog()

        With OpenFileDialog1

            .CheckFileExists = True

            ' When the text box has a path, FileName preselects it instead.
            If Me.importFileTextBox.TextLength = 0 Then
                .InitialDirectory = Me.InitalDirectory
            End If

            .FileName = Me.importFileTextBox.Text

            .Filter = Me.FileFilter
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            ' A newly picked file becomes a file Uri with the existing credentials and Windows
            ' authentication forced on; picking the path already shown changes nothing.
            If Me.importFileTextBox.Text <> .FileName Then
                SetUriAndCredentials(If(String.IsNullOrEmpty(.FileName), Nothing, New Uri(.FileName)), Me._credentials, True)
            End If


        End With
    End Sub
    Private Shared Function IsEqual(uri1 As Uri, uri2 As Uri) As Boolean
        If uri1 Is Nothing And uri2 Is Nothing Then
            Return True
        ElseIf Not uri1 Is Nothing And uri2 Is Nothing Then
            Return False
        ElseIf uri1 Is Nothing And Not uri2 Is Nothing Then
            Return False
        Else
            Return uri1.OriginalString = uri2.OriginalString
        End If
    End Function

    Private Shared Function IsEqual(cred1 As Net.NetworkCredential, cred2 As Net.NetworkCredential) As Boolean
        If cred1 Is Nothing And cred2 Is Nothing Then
            Return True
        ElseIf Not cred1 Is Nothing And cred2 Is Nothing Then
            Return False
        ElseIf cred1 Is Nothing And Not cred2 Is Nothing Then
            Return False
        Else
            ' Domain is not compared, so credentials differing only by domain count as equal.
            Return cred1.UserName = cred2.UserName And cred1.Password = cred2.Password
        End If
    End Function

End Class
