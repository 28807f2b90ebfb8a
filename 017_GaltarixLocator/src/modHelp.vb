' Opens HTML Help (.chm) files for the application and lets the user browse for one when the file
' cannot be opened. The assembly-based ShowHelp overload derives the help file name from the
' executable name through HelpFileName. It then looks for that file in culture subfolders and
' passes the chosen path to the path-based overload. That overload calls the native viewer and
' shows localized messages and a file dialog when the viewer returns zero.
Option Explicit On 
Option Strict On

Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Resources
Imports System.Reflection

Public Module modHelp
    ''' <summary>
    ''' The ANSI entry point of the HTML Help control; a return of zero is treated throughout as
    ''' failure to open the file or topic.
    ''' </summary>
    Private Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As Integer, _
                                        ByVal pszFile As String, ByVal uCommand As Integer, ByVal dwData As IntPtr) As Integer
    Private Const HH_DISPLAY_TOPIC As Long = &H0
    Private Const HH_HELP_CONTEXT As Long = &HF

    ''' <summary>
    ''' Supplies localized message and filter text; the "Cannot find file" and "Invalid help file"
    ''' strings are used as format strings with the file path as argument {0}.
    ''' </summary>
    Dim m_oResMgr As New ResourceManager("Galtarix.Locator.modHelp_lng", GetType(modHelp).Module.Assembly)

    Public Sub ShowHelp(ByVal lhWnd As Integer, ByVal lHelpID As Long, ByVal sMsgBoxTitle As String, ByVal sHelpfile As String)
        Dim lReturn As Integer
        Dim sDir As String = ""
        Dim sDefaultFile As String = sHelpfile
        ' Keeps the text after the last backslash; with no backslash LastIndexOf gives -1, so the
        ' whole string is kept.
        sDefaultFile = sHelpfile.Substring(sDefaultFile.LastIndexOf("\") + 1)
        Dim Dlg As OpenFileDialog
        Dim sMess As String
        Dim Res As DialogResult

        If (sHelpfile.Length > 0) Then
            Try
                ' A help ID of zero means no context, so the file opens at its default topic.
                If lHelpID = 0 Then
                    lReturn = HtmlHelp(lhWnd, sHelpfile + Chr(0), HH_DISPLAY_TOPIC, IntPtr.Zero)
                Else
                    lReturn = HtmlHelp(lhWnd, sHelpfile + Chr(0), HH_HELP_CONTEXT, New IntPtr(lHelpID))
                    ' An unknown context ID makes the viewer return zero, so the default topic is
                    ' tried before reporting failure.
                    If lReturn = 0 Then
                        lReturn = HtmlHelp(lhWnd, sHelpfile + Chr(0), HH_DISPLAY_TOPIC, IntPtr.Zero)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        Else
            ' An empty path counts as a failure, so the user is still offered the chance to browse
            ' for a file.
            lReturn = 0
        End If


        If lReturn = 0 Then
            If (sHelpfile.Length > 0) Then
                sMess = String.Format(m_oResMgr.GetString("Cannot find file"), sHelpfile)
            Else
                sMess = String.Format(m_oResMgr.GetString("Cannot find file"), sDefaultFile)
            End If

            Res = MessageBox.Show(sMess, sMsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Res = DialogResult.Yes Then
                Dlg = New OpenFileDialog
                Dlg.Filter = m_oResMgr.GetString("Help Files") + " (*.chm)|*.chm"
                Dlg.InitialDirectory = sDir
                Dlg.FileName = sHelpfile
                If Dlg.ShowDialog() = DialogResult.OK Then
                    ' A file chosen by the user is opened at its default topic only; the context
                    ' ID is not retried.
                    lReturn = HtmlHelp(lhWnd, Dlg.FileName + Chr(0), HH_DISPLAY_TOPIC, IntPtr.Zero)
                    If lReturn = 0 Then
                        sMess = String.Format(m_oResMgr.GetString("Invalid help file"), Dlg.FileName)
                        MessageBox.Show(sMess, sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
                ' Runs whether the dialog was confirmed or cancelled.
                Dlg.Dispose()

            End If
        End If
    End Sub
    Public Sub ShowHelp(ByVal lhWnd As Integer, ByVal lHelpID As Long, ByVal oExecutingAssembly As Assembly, ByVal sMsgBoxTitle As String)
        Dim strFilePath As String = oExecutingAssembly.Location
        Dim strDir As String = strFilePath.Substring(0, strFilePath.LastIndexOf("\"))
        Dim strAppName As String = strFilePath.Substring(strFilePath.LastIndexOf("\") + 1)


        Dim strHelpFileName As String = HelpFileName(strAppName)

        Dim strCulture As String = Thread.CurrentThread.CurrentCulture.Name
        Dim strBaseCulture As String

        ' For "en-US" the base culture becomes "en"; a neutral name such as "fr" has no hyphen and
        ' stays as it is.
        If strCulture.LastIndexOf("-") > 0 Then
            ' It is ne/ne-NE format
            strBaseCulture = strCulture.Substring(0, strCulture.LastIndexOf("-"))
        Else
            strBaseCulture = strCulture
        End If

        Dim strHelpFileNameFullPath As String

        ' Find help with the full culture
        strHelpFileNameFullPath = strDir + "\" + strCulture + "\" + strHelpFileName
        ' Search order is full culture folder, then base culture folder, then the executable
        ' folder.
        If Not File.Exists(strHelpFileNameFullPath) Then
            ' Find help with the base culture
            strHelpFileNameFullPath = strDir + "\" + strBaseCulture + "\" + strHelpFileName
            If Not File.Exists(strHelpFileNameFullPath) Then
                ' Find the help in the executable directory
                strHelpFileNameFullPath = strDir + "\" + strHelpFileName
                ' If no candidate exists, the executable-folder path is still passed on; the
                ' viewer then returns zero and the user is prompted to browse.
                If Not File.Exists(strHelpFileNameFullPath) Then
                    ' Do nothing.
                End If
            End If
        End If

        ShowHelp(lhWnd, lHelpID, sMsgBoxTitle, strHelpFileNameFullPath)
    End Sub

    ''' <summary>
    ''' Cache for HelpFileName, valid only while the stored app name matches the requested one.
    ''' </summary>
    Private m_HelpFilePath As String
    Private m_HelpAppName As String

    Public Property HelpFileName(ByVal sAppName As String) As String
        Get
            ' For "Locator.exe" the last three characters are replaced, which gives "Locator.chm".
            If m_HelpFilePath Is Nothing OrElse m_HelpFilePath.Length = 0 OrElse m_HelpAppName <> sAppName Then
                ' Replaces the last three characters, e.g. "Locator.exe" becomes
                ' "Locator.chm". The result is cached in the module for the same sAppName.
                m_HelpFilePath = sAppName.Remove(sAppName.Length - 3, 3) + "chm"
                m_HelpAppName = sAppName
            End If
            Return m_HelpFilePath
        End Get
        Set(ByVal Value As String)
            ' Storing the app name with the value makes a later Get with the same name return this
            ' path instead of deriving one.
            m_HelpFilePath = Value
            m_HelpAppName = sAppName
        End Set
    End Property
End Module
