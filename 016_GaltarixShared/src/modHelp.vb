Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.IO
Imports System.Threading

Public Module modHelp

   ''' <summary> 
   ''' Display the topic in the comand string. 
   ''' </summary> 
   Private Const HH_DISPLAY_TOPIC As Long = &H0
   ''' <summary> 
   ''' Display contents based on a context value. 
   ''' </summary> 
   Private Const HH_HELP_CONTEXT As Long = &HF

   ''' <summary> 
   ''' HtmlHelp API used to display CHM files. 
   ''' </summary> 
   '''  
   ''' <param name="hwndCaller">Handle to the control invoking the function</param> 
   ''' <param name="pszFile">Fully qualified path to the CHM file</param> 
   ''' <param name="uCommand">What content should be displayed?</param> 
   ''' <param name="dwData">Context ID as an integer</param> 
   ''' <returns>Integer indicating success or failure</returns> 
   <DllImport("hhctrl.ocx", _
        CharSet:=CharSet.Ansi, _
        SetLastError:=True, _
        ExactSpelling:=True, _
        EntryPoint:="HtmlHelpA")> _
   Private Function HtmlHelp(ByVal hwndCaller As Integer, _
        <MarshalAs(UnmanagedType.VBByRefStr)> _
         ByRef pszFile As String, _
         ByVal uCommand As Integer, _
         ByVal dwData As Integer) As Integer
   End Function

   ''' <summary>
   ''' Shows the help file with the given ID, if possible.
   ''' The help file has to be in the same folder as the EXE calling assembly
   ''' </summary>
   ''' <param name="lhWnd">The window handle which use this method</param>
   ''' <param name="lHelpID">The help file context ID</param>
   ''' <param name="oExecutingAssembly">Reference to the calling assembly</param>
   ''' <param name="sMsgBoxTitle">Title for the error message box if the file is not found</param>
   ''' <param name="sPrivateFolder">Folder with subfolders for language chm files</param>
   ''' <remarks>If the help file could not be found, an interactive searching will start.</remarks>
   Public Sub ShowCHMHelp(ByVal lhWnd As Integer, _
                 ByVal lHelpID As Integer, _
                 ByVal oExecutingAssembly As System.Reflection.Assembly, _
                 ByVal sMsgBoxTitle As String, _
                 ByVal sPrivateFolder As String)

      Dim sHelpFile As String = Nothing
      Dim sPath As String = oExecutingAssembly.Location
      Dim sApplication As String
      Dim sAppPath As String = sPath.Substring(0, sPath.LastIndexOf("\"))
      sApplication = sPath.Substring(sPath.LastIndexOf("\") + 1)
      Dim sHelpFileName As String = HelpFileName(sApplication)
      ' Destination Language + Public and Private Multi Language Folders Search Sequence.
      ' 1.) Look for the help file in the resources subfolder of the main application.
      ' <Specified Language>    -Private Resource Folder
      ' <Main Language>         -Private Resource Folder
      ' <None>                  -Private Resource Folder (Default when help file not found)
      '
      ' MainCulture = Part of the UI Culture up to a Hyphen (en, ja, zh). If the UI Culture is specified as zh-CN, no MainCulture exists.
      ' Both en and en-US use the same resource folder.
      ' zh-CN does not use the same resource folder as zh. It uses the full zh-CN specified.
      Dim sCurrentCulture As String = Thread.CurrentThread.CurrentUICulture.Name
      Dim sMainCulture As String = GetMainCulture(sCurrentCulture)

      If Not AppDomain.CurrentDomain.SetupInformation.ConfigurationFile Is Nothing AndAlso _
         AppDomain.CurrentDomain.SetupInformation.ConfigurationFile.Length > 0 Then

         ' Look for the help file in the private resource folder.
         sHelpFile = sAppPath & "\" & sPrivateFolder & "\" & sCurrentCulture & "\" & sHelpFileName
         If Not File.Exists(sHelpFile) Then
            ' Look for the help file which contains only the language and not the country
            ' derived from the specific culture in the application configuration file.
            sHelpFile = sAppPath & "\" & sPrivateFolder & "\" & sMainCulture & "\" & sHelpFileName
            If Not File.Exists(sHelpFile) Then
               ' Look for the help file in the private resource folder.
               sHelpFile = sAppPath & "\" & sPrivateFolder & "\" & sHelpFileName
               If Not File.Exists(sHelpFile) Then sHelpFile = Nothing
            End If
         End If
      End If

      If sHelpFile Is Nothing Then
         ' 2.) Look for the help file in the resources subfolder of the exe.
         '
         'Folder Search Sequence.
         ' <Specified Language>   
         ' <Main Language>       
         ' <None>                

         'Look for the help file using a fully specified culture.
         sHelpFile = sAppPath & "\" & sCurrentCulture & "\" & sHelpFileName
         If Not File.Exists(sHelpFile) Then
            'Look for the help file using only the main culture.
            sHelpFile = sAppPath & "\" & sMainCulture & "\" & sHelpFileName
            If Not File.Exists(sHelpFile) Then
               ' Look in the main help folder
               sHelpFile = sAppPath & "\" & sHelpFileName
               If Not File.Exists(sHelpFile) Then
                  ' If help file not found, clear global
                  HelpFileName(sApplication) = Nothing
               End If
            End If
         End If
      End If

      ShowCHMHelp(lhWnd, lHelpID, sMsgBoxTitle, sHelpFile)
   End Sub

   ''' <summary>
   ''' Shows the help topic of the given ID from the calling application's help file, looked for as ShowCHMHelp
   ''' does (the name under which the modules and the designer call it).
   ''' </summary>
   Public Sub ShowHelp(ByVal lhWnd As Integer, _
                 ByVal lHelpID As Integer, _
                 ByVal oExecutingAssembly As System.Reflection.Assembly, _
                 ByVal sMsgBoxTitle As String, _
                 ByVal sPrivateFolder As String)
      ShowCHMHelp(lhWnd, lHelpID, oExecutingAssembly, sMsgBoxTitle, sPrivateFolder)
   End Sub

   ''' <summary>
   ''' Shows the help file with the given ID, if possible.
   ''' The help file has to be in the same folder as the EXE calling assembly
   ''' </summary>
   ''' <param name="lhWnd">The window handle which use this method</param>
   ''' <param name="lHelpID">The help file context ID</param>
   ''' <param name="msgBoxTitle">Title for the error message box if the file is not found</param>
   ''' <param name="helpFile">helpFile name</param>
   ''' <remarks>If the help file could not be found, an interactive searching will start.</remarks>
   Public Sub ShowCHMHelp(ByVal lhWnd As Integer, ByVal lHelpID As Integer, ByVal msgBoxTitle As String, ByVal helpFile As String)
      Dim hR As Integer
      Dim sPath As String = ""
      Dim sApplication As String = helpFile
      sApplication = helpFile.Substring(sApplication.LastIndexOf("\") + 1)
      If helpFile.Length > 0 Then
         Try
            If lHelpID = 0 Then
               ' Open the file.
               hR = HtmlHelp(lhWnd, helpFile & Chr(0), HH_DISPLAY_TOPIC, 0)
            Else
               ' Display context ID lHelpID.
               hR = HtmlHelp(lhWnd, helpFile & Chr(0), HH_HELP_CONTEXT, lHelpID)
               'Fix for CI2610737
               'If the hR  > 0 we could go to the context sensitive topic; if not, display the default topic
               If hR = 0 Then
                  hR = HtmlHelp(lhWnd, helpFile & Chr(0), HH_DISPLAY_TOPIC, 0)
               End If
            End If
         Catch ex As Exception
            MessageBox.Show(ex.Message, msgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
         End Try
      Else
         hR = 0
      End If

      If hR = 0 Then
         Dim sMsg As String
         If helpFile.Length > 0 Then
            sMsg = String.Format(Resources.modHelp_lng.Cannot_find_file, helpFile)
         Else
            sMsg = String.Format(Resources.modHelp_lng.Cannot_find_file, sApplication)
         End If
         Dim sResult As DialogResult = MessageBox.Show(sMsg, _
                               msgBoxTitle, _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question)
         If sResult = Windows.Forms.DialogResult.Yes Then
            Using dlgHelpFile As New OpenFileDialog
            With dlgHelpFile
               .Filter = Resources.modHelp_lng.Help_Files & " (*.chm)|*.chm"
               .InitialDirectory = sPath
               .FileName = helpFile
               If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                  hR = HtmlHelp(lhWnd, .FileName & Chr(0), HH_DISPLAY_TOPIC, 0)
                  'Fix for CI2610737
                  'Inform the user that the selected help file cannot be opened
                  If hR = 0 Then
                     MessageBox.Show(String.Format(Resources.modHelp_lng.Invalid_help_file, .FileName), msgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                  End If
               End If
            End With
            End Using
         End If
      End If
   End Sub

   Private _helpFileName As String = String.Empty
   Private _helpAppName As String = String.Empty
   Private Property HelpFileName(ByVal sAppName As String) As String
      Get
         If String.IsNullOrEmpty(_helpFileName) OrElse Not String.Equals(_helpAppName, sAppName) Then
            _helpFileName = sAppName.Remove(sAppName.Length - 3, 3) & "chm"
            _helpAppName = sAppName
         End If
         Return _helpFileName
      End Get
      Set(ByVal Value As String)
         _helpFileName = Value
      End Set
   End Property

   Private Function GetMainCulture(ByVal culture As String) As String
      'Get the main culture e.g. 'en' from 'en-US'. 
      Dim result As String
      If culture.LastIndexOf("-") > 0 Then
         result = culture.Substring(0, culture.LastIndexOf("-"))
      Else
         result = culture
      End If
      Return result
   End Function

   Private Const WEB_HELP_FILE As String = "Help.html"

   ''' <summary>
   ''' Shows the web help of a module at a topic. The help root is read from HKLM (regKey,
   ''' regValueName), else it is the Help folder beside the application. The page is
   ''' root\culture\module\Help.html for the UI culture, then its main culture, then "en". If there is
   ''' none, the user may look for it. The browser opens it with "?cs=topic" for a topic above 0.
   ''' </summary>
   Public Sub ShowWebHelp(ByVal lHelpID As Integer, ByVal sModuleName As String, ByVal sRegKey As String, ByVal sRegValueName As String, ByVal sMsgBoxTitle As String)
      Dim sRootPath As String = Nothing
      Try
         Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sRegKey)
            If key IsNot Nothing Then sRootPath = CStr(key.GetValue(sRegValueName, Nothing))
         End Using
      Catch
         ' An unreadable key counts as no root.
      End Try
      If String.IsNullOrEmpty(sRootPath) Then sRootPath = Path.Combine(Application.StartupPath, "Help")

      Dim sCurrentCulture As String = Thread.CurrentThread.CurrentUICulture.Name
      Dim sHelpFile As String = Nothing
      For Each sCulture As String In New String() {sCurrentCulture, GetMainCulture(sCurrentCulture), "en"}
         sHelpFile = Path.Combine(Path.Combine(Path.Combine(sRootPath, sCulture), sModuleName), WEB_HELP_FILE)
         If File.Exists(sHelpFile) Then Exit For
      Next

      If Not File.Exists(sHelpFile) Then
         If MessageBox.Show(String.Format(Resources.modHelp_lng.Cannot_find_file, sHelpFile), sMsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
         Using dlgHelpFile As New OpenFileDialog
            dlgHelpFile.Filter = Resources.modHelp_lng.Help_Files & " (*.html)|*.html"
            dlgHelpFile.InitialDirectory = sRootPath
            dlgHelpFile.FileName = WEB_HELP_FILE
            If dlgHelpFile.ShowDialog() <> DialogResult.OK Then Return
            sHelpFile = dlgHelpFile.FileName
         End Using
      End If

      Dim sUrl As String = New Uri(sHelpFile).AbsoluteUri
      If lHelpID > 0 Then sUrl &= "?cs=" & lHelpID
      Try
         Process.Start(sUrl)
      Catch
         MessageBox.Show(Resources.modHelp_lng.Cannot_find_browser, sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
      End Try
   End Sub

End Module
